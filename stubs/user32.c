/* Stand-in for the one User32 call the program makes (variabili_public.GetSystemMetrics):
   answers SM_CXSCREEN (0) and SM_CYSCREEN (1) with the size of the X display's default screen.
   Mono maps the Declare to this library through the dllmap in src/App.config. */
#include <X11/Xlib.h>

int GetSystemMetrics(int n)
{
    Display *d = XOpenDisplay(NULL);
    int v = 0;
    if (d == NULL) return 0;
    if (n == 0) v = DisplayWidth(d, DefaultScreen(d));
    if (n == 1) v = DisplayHeight(d, DefaultScreen(d));
    XCloseDisplay(d);
    return v;
}
