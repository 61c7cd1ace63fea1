/* Stand-in for the Windows user32.dll, which cannot be had here: only FindWindowA, the one
   member the watcher declares. Mono loads it as libuser32.so from the folder of the .exe.
   It looks through the X windows of the display for one whose title (WM_NAME) is the given
   name and returns its id, or 0 when there is none or no display. The class name is ignored. */
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <string.h>

static Window find_titled(Display *dpy, Window w, const char *title)
{
    char *name = NULL;
    Window root, parent, *children = NULL, found = 0;
    unsigned int n, i;
    if (XFetchName(dpy, w, &name) && name) {
        int same = strcmp(name, title) == 0;
        XFree(name);
        if (same) return w;
    }
    if (!XQueryTree(dpy, w, &root, &parent, &children, &n)) return 0;
    for (i = 0; i < n && !found; i++) found = find_titled(dpy, children[i], title);
    if (children) XFree(children);
    return found;
}

int FindWindowA(const char *lpClassName, const char *lpWindowName)
{
    Display *dpy;
    Window w;
    (void)lpClassName;
    if (!lpWindowName || !(dpy = XOpenDisplay(NULL))) return 0;
    w = find_titled(dpy, DefaultRootWindow(dpy), lpWindowName);
    XCloseDisplay(dpy);
    return (int)w;
}
