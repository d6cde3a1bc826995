/* Stand-in for Windows' user32: GetCursorPos, which frmMain declares from Lib "user32" for the
 * tray menu (niNotifier_MouseClick). It reads the pointer's position on the X display.
 * Built into libuser32.so: gcc -shared -fPIC -o stubs/libuser32.so stubs/user32.c -lX11 */
#include <X11/Xlib.h>

typedef struct {
    int x;
    int y;
} POINT;

long GetCursorPos(POINT *point)
{
    Display *display = XOpenDisplay(NULL);
    Window root, child;
    int windowX, windowY;
    unsigned int mask;
    Bool found;

    if (display == NULL)
        return 0;
    found = XQueryPointer(display, DefaultRootWindow(display), &root, &child,
                          &point->x, &point->y, &windowX, &windowY, &mask);
    XCloseDisplay(display);
    return found;
}
