/* Stand-in for the handheld's system library coredll.dll, with only the calls the client
 * declares. Windows are the top-level windows of the X display; cursors are plain handles. */
#include <stdint.h>
#include <stdlib.h>
#include <X11/Xlib.h>
#include <X11/Xutil.h>

static int ignore_errors(Display *display, XErrorEvent *error)
{
    (void)display;
    (void)error;
    return 0;
}

/* The caption comes as ANSI characters with no terminator, so a window matches when its whole
 * title stands at the start of the caption and no more text follows it there; the longest such
 * title wins. */
int32_t FindWindow(const char *className, const char *windowName)
{
    Display *display;
    Window root, parent, *children = NULL, found = 0;
    unsigned int count, i;
    size_t longest = 0;
    (void)className;

    if (windowName == NULL || (display = XOpenDisplay(NULL)) == NULL)
        return 0;
    if (XQueryTree(display, DefaultRootWindow(display), &root, &parent, &children, &count)) {
        for (i = 0; i < count; i++) {
            char *title = NULL;
            size_t length = 0;
            if (XFetchName(display, children[i], &title) && title != NULL) {
                while (title[length] != '\0' && title[length] == windowName[length])
                    length++;
                if (title[length] == '\0' && (windowName[length] < ' ' || windowName[length] > '~') &&
                    length > longest) {
                    longest = length;
                    found = children[i];
                }
                XFree(title);
            }
        }
        if (children != NULL)
            XFree(children);
    }
    XCloseDisplay(display);
    return (int32_t)found;
}

int32_t SetForegroundWindow(int32_t hwnd)
{
    Display *display;
    int (*previous)(Display *, XErrorEvent *);

    if (hwnd == 0 || (display = XOpenDisplay(NULL)) == NULL)
        return 0;
    previous = XSetErrorHandler(ignore_errors);
    XMapRaised(display, (Window)hwnd);
    XSetInputFocus(display, (Window)hwnd, RevertToParent, CurrentTime);
    XSync(display, False);
    XSetErrorHandler(previous);
    XCloseDisplay(display);
    return 1;
}

static int32_t current_cursor;

int32_t LoadCursor(int32_t instance, int32_t cursorId)
{
    (void)instance;
    return cursorId;
}

int32_t SetCursor(int32_t cursor)
{
    int32_t previous = current_cursor;
    current_cursor = cursor;
    return previous;
}
