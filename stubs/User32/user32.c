/* Stand-in for the calls the COM add-in (016: connect.vb, and clsDVIPC built in lib/DVSBIPC) makes to USER32.DLL,
   the Windows window manager; Mono maps "user32" to this library through the <dllmap> of the add-in's .config
   files. The windows of this machine are the X windows of the display DISPLAY names (libX11, loaded when first
   asked): GetForegroundWindow gives the window that has the input focus (the host's), 0 when none has it;
   FindWindowA looks for a window shown with that title (and, when given, that class) and gives 0 when no
   process here shows one; SendMessage delivers nothing, as no window here takes Windows messages (WM_COPYDATA):
   it answers 0, not delivered. */
#include <dlfcn.h>
#include <stdint.h>
#include <string.h>

typedef unsigned long XWindow;
typedef struct { char *res_name, *res_class; } XClassHint;
typedef int (*XErrorHandler)(void *, void *);

static void *x11;
static void *display;
static void *(*pXOpenDisplay)(const char *);
static XWindow (*pXDefaultRootWindow)(void *);
static int (*pXGetInputFocus)(void *, XWindow *, int *);
static int (*pXQueryTree)(void *, XWindow, XWindow *, XWindow *, XWindow **, unsigned int *);
static int (*pXFetchName)(void *, XWindow, char **);
static int (*pXGetClassHint)(void *, XWindow, XClassHint *);
static int (*pXFree)(void *);
static int (*pXSync)(void *, int);
static XErrorHandler (*pXSetErrorHandler)(XErrorHandler);

/* The display, opened once; NULL when there is none. */
static void *Display(void)
{
    if (display) return display;
    if (!x11 && !(x11 = dlopen("libX11.so.6", RTLD_LAZY))) return NULL;
    pXOpenDisplay = dlsym(x11, "XOpenDisplay");
    pXDefaultRootWindow = dlsym(x11, "XDefaultRootWindow");
    pXGetInputFocus = dlsym(x11, "XGetInputFocus");
    pXQueryTree = dlsym(x11, "XQueryTree");
    pXFetchName = dlsym(x11, "XFetchName");
    pXGetClassHint = dlsym(x11, "XGetClassHint");
    pXFree = dlsym(x11, "XFree");
    pXSync = dlsym(x11, "XSync");
    pXSetErrorHandler = dlsym(x11, "XSetErrorHandler");
    display = pXOpenDisplay(NULL);
    return display;
}

/* A window that goes while it is looked at raises an X error: ignored here (Xlib's default ends the process). */
static int IgnoreError(void *d, void *e) { (void)d; (void)e; return 0; }

int GetForegroundWindow(void)
{
    XWindow focus = 0;
    int revert;
    if (!Display()) return 0;
    pXGetInputFocus(display, &focus, &revert);
    return focus > 1 ? (int)focus : 0; /* None (0) and PointerRoot (1) are no window */
}

static XWindow Find(XWindow w, const char *cls, const char *title)
{
    char *name = NULL;
    XClassHint hint = { NULL, NULL };
    XWindow root, parent, *children = NULL, found = 0;
    unsigned int n = 0;
    int match = 1;
    if (title) match = pXFetchName(display, w, &name) && name && strcmp(name, title) == 0;
    if (name) pXFree(name);
    if (match && cls) {
        match = pXGetClassHint(display, w, &hint) && hint.res_class && strcmp(hint.res_class, cls) == 0;
        if (hint.res_name) pXFree(hint.res_name);
        if (hint.res_class) pXFree(hint.res_class);
    }
    if (match && (title || cls)) return w;
    if (!pXQueryTree(display, w, &root, &parent, &children, &n)) return 0;
    for (unsigned int i = 0; i < n && !found; i++) found = Find(children[i], cls, title);
    if (children) pXFree(children);
    return found;
}

intptr_t FindWindowA(const char *lpClassName, const char *lpWindowName)
{
    XWindow found;
    XErrorHandler old;
    if (!Display()) return 0;
    old = pXSetErrorHandler(IgnoreError);
    found = Find(pXDefaultRootWindow(display), lpClassName, lpWindowName);
    pXSync(display, 0);
    pXSetErrorHandler(old);
    return (intptr_t)found;
}

int SendMessageA(intptr_t hWnd, int Msg, intptr_t wParam, void *lParam)
{
    (void)hWnd; (void)Msg; (void)wParam; (void)lParam;
    return 0;
}
