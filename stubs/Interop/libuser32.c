/* Stand-in for user32's GetScrollInfo and SetScrollInfo, which are Windows DLL functions: it
   keeps the scroll information that SetScrollInfo gives it for each window and bar, and returns
   it from GetScrollInfo. It scrolls nothing on the screen. */
#include <stdlib.h>

typedef struct { int cbSize, fMask, nMin, nMax, nPage, nPos, nTrackPos; } SCROLLINFO;

enum { SIF_RANGE = 1, SIF_PAGE = 2, SIF_POS = 4 };

struct bar { void *hwnd; int n; SCROLLINFO info; struct bar *next; };

static struct bar *bars;

static struct bar *find(void *hwnd, int n)
{
    for (struct bar *b = bars; b; b = b->next)
        if (b->hwnd == hwnd && b->n == n)
            return b;
    return NULL;
}

static void copy(SCROLLINFO *to, const SCROLLINFO *from, int mask)
{
    if (mask & SIF_RANGE) { to->nMin = from->nMin; to->nMax = from->nMax; }
    if (mask & SIF_PAGE) to->nPage = from->nPage;
    if (mask & SIF_POS) to->nPos = from->nPos;
}

int GetScrollInfo(void *hwnd, int n, SCROLLINFO *info)
{
    struct bar *b = find(hwnd, n);
    if (!b)
        return 0;
    copy(info, &b->info, info->fMask);
    return 1;
}

int SetScrollInfo(void *hwnd, int n, const SCROLLINFO *info, int redraw)
{
    struct bar *b = find(hwnd, n);
    if (!b) {
        b = calloc(1, sizeof *b);
        b->hwnd = hwnd;
        b->n = n;
        b->next = bars;
        bars = b;
    }
    copy(&b->info, info, info->fMask);
    return b->info.nPos;
}
