/* Stand-in for the Windows library user32 on X11: the five functions that Form1 declares,
   done on this display's top-level windows. Built to libuser32.so beside Firefly.exe.
   Mono gives a form's Handle as the inner window of its top-level X window, so a top-level
   window is handed out as its first child where it has one, and taken back from either. */
#include <stdlib.h>
#include <string.h>
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <X11/Xatom.h>

#define GW_HWNDFIRST 0
#define GW_HWNDNEXT 2
#define GW_OWNER 4
#define GWL_STYLE (-16)
#define WS_VISIBLE 0x10000000
#define WS_DISABLED 0x08000000
#define WM_CLOSE 0x10

static Display *display;

/* A window that vanished between two calls raises an X error: it is ignored, not fatal. */
static int IgnoreError(Display *d, XErrorEvent *e) { return 0; }

static Display *Open(void)
{
    if (!display) {
        display = XOpenDisplay(NULL);
        XSetErrorHandler(IgnoreError);
    }
    return display;
}

/* The top-level window that hwnd is, or is the inner window of. */
static Window Outer(int hwnd)
{
    Window window = (Window)hwnd, root, parent, *children = NULL;
    unsigned int n;
    while (XQueryTree(display, window, &root, &parent, &children, &n)) {
        if (children) XFree(children);
        if (parent == root || parent == 0) break;
        window = parent;
    }
    return window;
}

/* The handle of a top-level window: its first child, else itself. */
static int Inner(Window window)
{
    Window root, parent, *children = NULL;
    unsigned int n = 0;
    int result = (int)window;
    if (XQueryTree(display, window, &root, &parent, &children, &n) && n > 0) result = (int)children[0];
    if (children) XFree(children);
    return result;
}

int GetWindow(int hwnd, short wCmd)
{
    Window root, parent, *children = NULL, owner = 0;
    unsigned int n = 0, i;
    int result = 0;
    if (!Open()) return 0;
    if (wCmd == GW_OWNER) {
        if (XGetTransientForHint(display, Outer(hwnd), &owner)) return Inner(owner);
        return 0;
    }
    if (!XQueryTree(display, DefaultRootWindow(display), &root, &parent, &children, &n)) return 0;
    if (wCmd == GW_HWNDFIRST && n > 0) result = Inner(children[0]);
    if (wCmd == GW_HWNDNEXT) {
        Window self = Outer(hwnd);
        for (i = 0; i + 1 < n; i++)
            if (children[i] == self) { result = Inner(children[i + 1]); break; }
    }
    if (children) XFree(children);
    return result;
}

static char *Title(int hwnd)
{
    char *name = NULL, *copy = NULL;
    if (!Open() || !XFetchName(display, Outer(hwnd), &name) || !name) return NULL;
    copy = strdup(name);
    XFree(name);
    return copy;
}

int GetWindowTextLengthA(int hwnd)
{
    char *name = Title(hwnd);
    int length = name ? (int)strlen(name) : 0;
    free(name);
    return length;
}

int GetWindowTextA(int hwnd, char *lpString, int cch)
{
    char *name = Title(hwnd);
    int length = 0;
    if (cch <= 0) { free(name); return 0; }
    if (name) {
        length = (int)strlen(name);
        if (length > cch - 1) length = cch - 1;
        memcpy(lpString, name, length);
    }
    lpString[length] = 0;
    free(name);
    return length;
}

int GetWindowLongA(int hwnd, int nIndex)
{
    XWindowAttributes attributes;
    XWMHints *hints;
    int style = 0;
    if (nIndex != GWL_STYLE || !Open()) return 0;
    if (XGetWindowAttributes(display, Outer(hwnd), &attributes) && attributes.map_state == IsViewable)
        style |= WS_VISIBLE;
    hints = XGetWMHints(display, Outer(hwnd));
    if (hints) {
        if ((hints->flags & InputHint) && !hints->input) style |= WS_DISABLED;
        XFree(hints);
    }
    return style;
}

/* WM_CLOSE is sent as a window manager sends it: a WM_DELETE_WINDOW client message. */
int PostMessageA(int hwnd, int wMsg, int wParam, int lParam)
{
    XEvent event;
    if (!Open()) return 0;
    if (wMsg != WM_CLOSE) return 1;
    memset(&event, 0, sizeof(event));
    event.xclient.type = ClientMessage;
    event.xclient.window = Outer(hwnd);
    event.xclient.message_type = XInternAtom(display, "WM_PROTOCOLS", False);
    event.xclient.format = 32;
    event.xclient.data.l[0] = XInternAtom(display, "WM_DELETE_WINDOW", False);
    event.xclient.data.l[1] = CurrentTime;
    XSendEvent(display, event.xclient.window, False, NoEventMask, &event);
    XFlush(display);
    return 1;
}
