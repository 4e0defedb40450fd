/*
 * Stand-in for the few Windows API functions (user32, kernel32) that the program declares and calls,
 * written for this project so that the code runs on Linux under mono and X11:
 *   Sleep                          - waits the given milliseconds
 *   BringWindowToTop, SetForegroundWindow
 *                                  - raise another program's top-level window and give it the focus
 *   GetWindowPlacement, SetWindowPlacement
 *                                  - report whether the window is minimized (unmapped) / restore it
 * A window handle is the X11 window id that mono's WinForms gives as Control.Handle.
 * The dllmap entries in FkCommon.dll.config (and in an exe's config where the exe declares them) send the
 * calls here.
 */
#include <X11/Xlib.h>
#include <X11/Xatom.h>
#include <stdint.h>
#include <string.h>
#include <unistd.h>

typedef struct { int32_t x, y; } POINT;
typedef struct { int32_t left, top, right, bottom; } RECT;
typedef struct {
    uint32_t length, flags, showCmd;
    POINT ptMinPosition, ptMaxPosition;
    RECT rcNormalPosition;
} WINDOWPLACEMENT;

#define SW_SHOWNORMAL 1
#define SW_SHOWMINIMIZED 2
#define SW_SHOWMAXIMIZED 3
#define SW_RESTORE 9

void Sleep(uint32_t ms) { usleep((useconds_t)ms * 1000); }

/* the window's ancestor that is a child of the root window (the one a window manager stacks) */
static Window top_level(Display *d, Window w)
{
    Window root, parent, *children;
    unsigned int n;
    for (;;) {
        if (!XQueryTree(d, w, &root, &parent, &children, &n)) return w;
        if (children) XFree(children);
        if (parent == root || parent == 0) return w;
        w = parent;
    }
}

static int raise_window(void *hwnd, int focus)
{
    Display *d = XOpenDisplay(NULL);
    if (!d || !hwnd) { if (d) XCloseDisplay(d); return 0; }
    Window w = top_level(d, (Window)(uintptr_t)hwnd);
    XEvent ev;
    memset(&ev, 0, sizeof ev);
    ev.xclient.type = ClientMessage;
    ev.xclient.window = w;
    ev.xclient.message_type = XInternAtom(d, "_NET_ACTIVE_WINDOW", False);
    ev.xclient.format = 32;
    ev.xclient.data.l[0] = 2;
    XSendEvent(d, DefaultRootWindow(d), False, SubstructureRedirectMask | SubstructureNotifyMask, &ev);
    XMapRaised(d, w);
    if (focus) {
        XWindowAttributes a;
        if (XGetWindowAttributes(d, w, &a) && a.map_state == IsViewable)
            XSetInputFocus(d, w, RevertToParent, CurrentTime);
    }
    XSync(d, False);
    XCloseDisplay(d);
    return 1;
}

int BringWindowToTop(void *hwnd) { return raise_window(hwnd, 0); }
int SetForegroundWindow(void *hwnd) { return raise_window(hwnd, 1); }

int GetWindowPlacement(void *hwnd, WINDOWPLACEMENT *wp)
{
    Display *d = XOpenDisplay(NULL);
    if (!d || !hwnd || !wp) { if (d) XCloseDisplay(d); return 0; }
    Window w = top_level(d, (Window)(uintptr_t)hwnd), child;
    XWindowAttributes a;
    int ok = XGetWindowAttributes(d, w, &a), x = 0, y = 0;
    if (ok) XTranslateCoordinates(d, w, DefaultRootWindow(d), 0, 0, &x, &y, &child);
    XCloseDisplay(d);
    if (!ok) return 0;
    memset(wp, 0, sizeof *wp);
    wp->length = sizeof *wp;
    wp->showCmd = a.map_state == IsViewable ? SW_SHOWNORMAL : SW_SHOWMINIMIZED;
    wp->rcNormalPosition.left = x;
    wp->rcNormalPosition.top = y;
    wp->rcNormalPosition.right = x + a.width;
    wp->rcNormalPosition.bottom = y + a.height;
    return 1;
}

int SetWindowPlacement(void *hwnd, const WINDOWPLACEMENT *wp)
{
    if (!wp) return 0;
    if (wp->showCmd == SW_SHOWNORMAL || wp->showCmd == SW_RESTORE || wp->showCmd == SW_SHOWMAXIMIZED)
        return raise_window(hwnd, 0);
    return 1;
}
