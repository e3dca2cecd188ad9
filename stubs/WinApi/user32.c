/* Stands in for the Windows user32.dll under Mono: only the window calls that FK01 makes, through Xlib. The HWND
   that a program stores is the X window id of its form's client window; each call acts on the top-level window that
   holds it (the root's child), and on the window of it that the window manager keeps the state of (WM_STATE; the
   top-level itself where there is no window manager). */
#include <X11/Xlib.h>
#include <X11/Xutil.h>

typedef struct {
    Display *d;
    XErrorHandler old;
    Window top, client;
    long state;
} Win;

/* A window that is gone (its program has ended) only makes the call fail. */
static int ignore(Display *d, XErrorEvent *e)
{
    (void)d;
    (void)e;
    return 0;
}

static void done(Win *x)
{
    XSync(x->d, False);
    XSetErrorHandler(x->old);
    XCloseDisplay(x->d);
}

/* Finds the windows of hwnd; 0 when there is no display or no such window. */
static int find(Win *x, unsigned long hwnd)
{
    Window root, parent, *kids;
    unsigned int n;
    Atom wm_state, type;
    int format;
    unsigned long items, after;
    unsigned char *data;
    if (!(x->d = XOpenDisplay(NULL)))
        return 0;
    x->old = XSetErrorHandler(ignore);
    wm_state = XInternAtom(x->d, "WM_STATE", False);
    x->client = 0;
    x->state = -1;
    for (x->top = hwnd; XQueryTree(x->d, x->top, &root, &parent, &kids, &n); x->top = parent) {
        if (kids)
            XFree(kids);
        if (!x->client && XGetWindowProperty(x->d, x->top, wm_state, 0, 1, False, wm_state, &type, &format, &items,
                                             &after, &data) == Success && data) {
            if (items) {
                x->client = x->top;
                x->state = *(long *)data;
            }
            XFree(data);
        }
        if (parent == root) {
            if (!x->client)
                x->client = x->top;
            return 1;
        }
    }
    done(x);
    return 0;
}

static int viewable(Win *x)
{
    XWindowAttributes a;
    return XGetWindowAttributes(x->d, x->client, &a) && a.map_state == IsViewable;
}

/* Iconified: so its WM_STATE says, or, with no window manager, not shown. */
int IsIconic(unsigned long hwnd)
{
    Win x;
    int r;
    if (!find(&x, hwnd))
        return 0;
    r = x.state >= 0 ? x.state == IconicState : !viewable(&x);
    done(&x);
    return r;
}

/* Restores the window (FK01 asks for nothing else): maps it, which takes it out of the icon, and raises it.
   Returns whether it was shown before. */
int ShowWindow(unsigned long hwnd, int cmd)
{
    Win x;
    int r;
    (void)cmd;
    if (!find(&x, hwnd))
        return 0;
    r = viewable(&x);
    XMapRaised(x.d, x.client);
    done(&x);
    return r;
}

/* Raises the window above the others and gives it the input focus. */
int SetForegroundWindow(unsigned long hwnd)
{
    Win x;
    int r;
    if (!find(&x, hwnd))
        return 0;
    XRaiseWindow(x.d, x.top);
    if ((r = viewable(&x)))
        XSetInputFocus(x.d, x.client, RevertToParent, CurrentTime);
    done(&x);
    return r;
}
