/* Stand-in for Windows' gdi32.dll, which Linux lacks: only the calls frmCurColor makes.
   GetPixel reads the real pixel of the screen (the root window of $DISPLAY), whatever device
   context it is given, and returns it as Windows' COLORREF 0x00BBGGRR.
   The zoom box's drawing calls draw nothing: they hand out placeholder handles and report success. */
#include <X11/Xlib.h>
#include <X11/Xutil.h>

/* One colour channel of an X pixel, scaled to 0-255 by its visual's mask. */
static unsigned int Channel(unsigned long pixel, unsigned long mask)
{
    unsigned long max = mask;
    if (!mask) return 0;
    while (!(mask & 1)) { mask >>= 1; max >>= 1; pixel >>= 1; }
    return (unsigned int)((pixel & mask) * 255 / max);
}

unsigned int GetPixel(void *dc, int x, int y)
{
    static Display *display;
    Visual *visual;
    XImage *image;
    unsigned long pixel;
    if (!display) display = XOpenDisplay(NULL);
    if (!display || x < 0 || y < 0 || x >= DisplayWidth(display, DefaultScreen(display)) || y >= DisplayHeight(display, DefaultScreen(display)))
        return 0xFFFFFFFF; /* CLR_INVALID */
    image = XGetImage(display, DefaultRootWindow(display), x, y, 1, 1, AllPlanes, ZPixmap);
    if (!image) return 0xFFFFFFFF;
    pixel = XGetPixel(image, 0, 0);
    XDestroyImage(image);
    visual = DefaultVisual(display, DefaultScreen(display));
    return Channel(pixel, visual->red_mask) | Channel(pixel, visual->green_mask) << 8 | Channel(pixel, visual->blue_mask) << 16;
}

int StretchBlt(void *dest, int x, int y, int w, int h, void *src, int sx, int sy, int sw, int sh, unsigned int rop)
{
    return 1;
}

int PatBlt(void *dc, int x, int y, int w, int h, unsigned int rop)
{
    return 1;
}

void *CreateCompatibleDC(void *dc)
{
    return (void *)1;
}

void *CreateCompatibleBitmap(void *dc, int w, int h)
{
    return (void *)1;
}

void *SelectObject(void *dc, void *object)
{
    return (void *)1;
}

void *CreatePatternBrush(void *bitmap)
{
    return (void *)1;
}

int DeleteDC(void *dc)
{
    return 1;
}

int DeleteObject(void *object)
{
    return 1;
}

int SetPixelV(int dc, int x, int y, int color)
{
    return 1;
}
