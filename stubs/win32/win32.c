/* Stand-in for the nine gdi32.dll and user32.dll calls that Form1 makes to grab the screen.
 * The desktop's DC reads the X display's root window; an HBITMAP is a libgdiplus bitmap,
 * which Image.FromHbitmap takes under Mono. Mapped in by HGravaTela.exe.config (dllmap). */
#include <stdlib.h>
#include <X11/Xlib.h>
#include <X11/Xutil.h>

typedef struct { int x, y, width, height; } GpRect;
typedef struct { unsigned width, height; int stride, format; void *scan0; void *reserved; } GpBitmapData;
int GdipCreateBitmapFromScan0(int width, int height, int stride, int format, void *scan0, void **bitmap);
int GdipBitmapLockBits(void *bitmap, const GpRect *rect, unsigned flags, int format, GpBitmapData *data);
int GdipBitmapUnlockBits(void *bitmap, GpBitmapData *data);
int GdipGetImageWidth(void *image, unsigned *width);
int GdipGetImageHeight(void *image, unsigned *height);
int GdipDisposeImage(void *image);

#define FORMAT_32BPP_RGB 0x22009
#define LOCK_WRITE 2

typedef struct { int screen; void *bitmap; } DC;
static Display *display;

void *GetDesktopWindow(void) {
    if (!display) display = XOpenDisplay(NULL);
    return display ? (void *)DefaultRootWindow(display) : NULL;
}

void *GetWindowDC(void *window) {
    DC *dc = calloc(1, sizeof(DC));
    dc->screen = window != NULL;
    return dc;
}

int ReleaseDC(void *window, DC *dc) { free(dc); return 1; }
void *CreateCompatibleDC(DC *dc) { return calloc(1, sizeof(DC)); }
void *DeleteDC(DC *dc) { free(dc); return (void *)1; }
void *DeleteObject(void *bitmap) { return (void *)(long)(GdipDisposeImage(bitmap) == 0); }

void *CreateCompatibleBitmap(DC *dc, int width, int height) {
    void *bitmap = NULL;
    GdipCreateBitmapFromScan0(width, height, 0, FORMAT_32BPP_RGB, NULL, &bitmap);
    return bitmap;
}

void *SelectObject(DC *dc, void *bitmap) {
    void *old = dc->bitmap;
    dc->bitmap = bitmap;
    return old;
}

/* Copies the screen's (xSrc, ySrc) onward into the destination rectangle, clipped to the
 * bitmap; what lies off the screen is black. */
int BitBlt(DC *dest, int xDest, int yDest, int width, int height, DC *src, int xSrc, int ySrc, unsigned rop) {
    unsigned bw, bh;
    int rw, rh, x0, y0, x1, y1, sx0, sy0, sx1, sy1, x, y;
    GpBitmapData data;
    GpRect rect;
    if (!dest->bitmap || !src->screen || !display) return 0;
    rw = DisplayWidth(display, DefaultScreen(display));
    rh = DisplayHeight(display, DefaultScreen(display));
    GdipGetImageWidth(dest->bitmap, &bw);
    GdipGetImageHeight(dest->bitmap, &bh);
    x0 = xDest < 0 ? 0 : xDest;  y0 = yDest < 0 ? 0 : yDest;
    x1 = xDest + width > (int)bw ? (int)bw : xDest + width;
    y1 = yDest + height > (int)bh ? (int)bh : yDest + height;
    if (x1 <= x0 || y1 <= y0) return 1;
    rect.x = x0; rect.y = y0; rect.width = x1 - x0; rect.height = y1 - y0;
    if (GdipBitmapLockBits(dest->bitmap, &rect, LOCK_WRITE, FORMAT_32BPP_RGB, &data) != 0) return 0;
    for (y = 0; y < rect.height; y++)
        for (x = 0; x < rect.width; x++)
            ((unsigned *)((char *)data.scan0 + y * data.stride))[x] = 0xFF000000;
    /* The part of the source that lies on the screen. */
    sx0 = xSrc + x0 - xDest;  sy0 = ySrc + y0 - yDest;
    sx1 = sx0 + rect.width;   sy1 = sy0 + rect.height;
    if (sx0 < 0) sx0 = 0;
    if (sy0 < 0) sy0 = 0;
    if (sx1 > rw) sx1 = rw;
    if (sy1 > rh) sy1 = rh;
    if (sx1 > sx0 && sy1 > sy0) {
        XImage *image = XGetImage(display, DefaultRootWindow(display), sx0, sy0, sx1 - sx0, sy1 - sy0, AllPlanes, ZPixmap);
        if (image) {
            int dx = sx0 - (xSrc + x0 - xDest), dy = sy0 - (ySrc + y0 - yDest);
            for (y = 0; y < sy1 - sy0; y++) {
                unsigned *row = (unsigned *)((char *)data.scan0 + (y + dy) * data.stride) + dx;
                for (x = 0; x < sx1 - sx0; x++)
                    row[x] = 0xFF000000 | (XGetPixel(image, x, y) & 0xFFFFFF);
            }
            XDestroyImage(image);
        }
    }
    GdipBitmapUnlockBits(dest->bitmap, &data);
    return 1;
}
