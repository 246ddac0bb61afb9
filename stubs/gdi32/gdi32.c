/* Stand-in for the Windows gdi32.dll under Mono (libgdi32.so; Mono's own config sends "gdi32.dll"
 * to libgdiplus, which has no GetDeviceCaps, so Brilavel.SmartSite.Lib.dll.config maps it here).
 * GetDeviceCaps answers LOGPIXELSX (88) / LOGPIXELSY (90), the pixels per inch of the device
 * context. Under Mono a Graphics' HDC (Graphics.GetHdc) is the libgdiplus graphics itself, so its
 * resolution is asked from libgdiplus; without it the screen's 96 DPI is answered. */
#include <dlfcn.h>
#include <stddef.h>

#define LOGPIXELSX 88
#define LOGPIXELSY 90

typedef int (*GetDpiFn)(void *graphics, float *dpi);

int GetDeviceCaps(void *hdc, int index)
{
    static void *gdiplus;
    GetDpiFn fn;
    float dpi = 96.0f;
    if (index != LOGPIXELSX && index != LOGPIXELSY) return 0;
    if (!gdiplus) gdiplus = dlopen("libgdiplus.so.0", RTLD_LAZY);
    fn = gdiplus ? (GetDpiFn)dlsym(gdiplus, index == LOGPIXELSX ? "GdipGetDpiX" : "GdipGetDpiY") : NULL;
    if (hdc && fn && fn(hdc, &dpi) != 0) dpi = 96.0f;
    return (int)(dpi + 0.5f);
}
