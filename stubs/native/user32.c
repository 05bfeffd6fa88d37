/* Stand-in for user32.dll's window enumeration (Windows only, not here): the top-level windows
   are the X server's (the root window's children, and their children under a window manager) and a window's
   text is its title (_NET_WM_NAME, else WM_NAME). libX11 is opened at run time, so building
   this needs no X headers; with no X display there are no windows. */
#include <dlfcn.h>
#include <string.h>

typedef unsigned long XID; /* an X Window or Atom */
typedef int (*WNDENUMPROC)(void *hWnd, void *lParam);

static void *x11, *dpy;
static XID (*pXDefaultRootWindow)(void *);
static int (*pXQueryTree)(void *, XID, XID *, XID *, XID **, unsigned int *);
static XID (*pXInternAtom)(void *, const char *, int);
static int (*pXGetWindowProperty)(void *, XID, XID, long, long, int, XID, XID *, int *,
                                  unsigned long *, unsigned long *, unsigned char **);
static int (*pXFree)(void *);

static void *display(void)
{
    if (x11 == NULL && (x11 = dlopen("libX11.so.6", RTLD_NOW)) != NULL) {
        void *(*pXOpenDisplay)(const char *) = (void *(*)(const char *))dlsym(x11, "XOpenDisplay");
        *(void **)&pXDefaultRootWindow = dlsym(x11, "XDefaultRootWindow");
        *(void **)&pXQueryTree = dlsym(x11, "XQueryTree");
        *(void **)&pXInternAtom = dlsym(x11, "XInternAtom");
        *(void **)&pXGetWindowProperty = dlsym(x11, "XGetWindowProperty");
        *(void **)&pXFree = dlsym(x11, "XFree");
        dpy = pXOpenDisplay(NULL);
    }
    return dpy;
}

/* Calls lpEnumFunc for each top-level window, topmost first, until it answers 0. Under a window
   manager that reparents, a program's window is a child of the manager's frame: the frames'
   children are listed after each frame. */
static int enum_children(XID w, int depth, WNDENUMPROC lpEnumFunc, void *lParam)
{
    XID root, parent, *children = NULL;
    unsigned int n, i;
    int go = 1;
    if (!pXQueryTree(dpy, w, &root, &parent, &children, &n))
        return 1;
    for (i = n; go && i > 0; i--) {
        go = lpEnumFunc((void *)children[i - 1], lParam);
        if (go && depth > 0)
            go = enum_children(children[i - 1], depth - 1, lpEnumFunc, lParam);
    }
    if (children != NULL)
        pXFree(children);
    return go;
}

int EnumWindows(WNDENUMPROC lpEnumFunc, void *lParam)
{
    if (display() == NULL)
        return 0;
    enum_children(pXDefaultRootWindow(dpy), 1, lpEnumFunc, lParam);
    return 1;
}

/* Copies the window's title (UTF-8) into lpString, at most nMaxCount - 1 bytes; returns its length. */
int GetWindowTextA(void *hWnd, char *lpString, int nMaxCount)
{
    XID names[2], type;
    int format, i, len = 0;
    unsigned long count, after;
    unsigned char *text;
    if (nMaxCount <= 0 || display() == NULL)
        return 0;
    names[0] = pXInternAtom(dpy, "_NET_WM_NAME", 0);
    names[1] = 39; /* WM_NAME */
    for (i = 0; i < 2 && len == 0; i++) {
        text = NULL;
        if (pXGetWindowProperty(dpy, (XID)hWnd, names[i], 0, nMaxCount, 0, 0 /* any type */, &type,
                                &format, &count, &after, &text) == 0 && text != NULL && format == 8) {
            len = count < (unsigned long)nMaxCount ? (int)count : nMaxCount - 1;
            memcpy(lpString, text, len);
        }
        if (text != NULL)
            pXFree(text);
    }
    lpString[len] = '\0';
    return len;
}
