/* Stand-in for Windows CE's system library coredll: only the functions the program calls, each printing one line on stderr. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>


int GetUserDefaultLangID(void)
{
    const char *lang = getenv("LC_ALL");
    if (!lang || !*lang) lang = getenv("LANG");
    int id = (lang && strncmp(lang, "de", 2) == 0) ? 0x0407 : 0x0409;
    fprintf(stderr, "coredll: GetUserDefaultLangID() = 0x%04X\n", id);
    return id;
}

int MessageBeep(int type)
{
    fprintf(stderr, "coredll: MessageBeep(%d)\n", type);
    return 1;
}

int CreateProcessW(const char *app, const char *cmd, int a3, int a4, int a5, int a6, int a7, int a8, int a9, int a10)
{
    fprintf(stderr, "coredll: CreateProcessW(\"%s\", \"%s\")\n", app ? app : "", cmd ? cmd : "");
    return 1;
}

void mouse_event(int flags, int dx, int dy, int data, int extra)
{
    fprintf(stderr, "coredll: mouse_event(%d, %d, %d, %d, %d)\n", flags, dx, dy, data, extra);
}

int FindWindowW(const char *cls, const char *name)
{
    fprintf(stderr, "coredll: FindWindowW(\"%s\", \"%s\") = 0\n", cls ? cls : "", name ? name : "");
    return 0;
}

int SetWindowPos(int hwnd, int after, int x, int y, int cx, int cy, int flags)
{
    fprintf(stderr, "coredll: SetWindowPos(%d, %d, %d, %d, %d, %d, %d)\n", hwnd, after, x, y, cx, cy, flags);
    return 1;
}

int BitBlt(void *hdc, int x, int y, int w, int h, void *src, int sx, int sy, int rop)
{
    fprintf(stderr, "coredll: BitBlt(%d, %d, %d, %d, %d, %d, 0x%X)\n", x, y, w, h, sx, sy, rop);
    return 1;
}
