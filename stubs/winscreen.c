/* Stand-in for the Windows screen calls of user32 and gdi32: draws on the X display in DISPLAY.
   A DC is the id of the X drawable; a zero hWnd is the whole screen (the root window). */
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <stdint.h>

static Display *d;

static int ignore(Display *x, XErrorEvent *e) { return 0; }

intptr_t GetDC(intptr_t hWnd) {
    if (!d) { d = XOpenDisplay(0); XSetErrorHandler(ignore); }
    return hWnd ? hWnd : (intptr_t)DefaultRootWindow(d);
}

int ReleaseDC(intptr_t hWnd, intptr_t hdc) { XSync(d, 0); return 1; }

/* COLORREF 0x00BBGGRR and the X pixel 0xRRGGBB are the same bytes in turned order. */
static int turn(unsigned long c) { return (c & 0xff) << 16 | (c & 0xff00) | (c >> 16 & 0xff); }

int SetPixel(intptr_t hdc, int x, int y, int crColor) {
    GC gc = DefaultGC(d, DefaultScreen(d));
    XSetForeground(d, gc, turn(crColor));
    XDrawPoint(d, hdc, gc, x, y);
    return crColor;
}

int GetPixel(intptr_t hdc, int x, int y) {
    XImage *image = XGetImage(d, hdc, x, y, 1, 1, AllPlanes, ZPixmap);
    if (!image) return -1; /* off the drawable: X refuses the read */
    int c = turn(XGetPixel(image, 0, 0));
    XDestroyImage(image);
    return c;
}
