/* Stand-in for the Windows user32.dll under Mono/X11 (loaded as libuser32.so beside the program).
 * SendMessage: only WM_SETREDRAW (0x0B) is sent by the suite (GENNECTXHelper.ControlHelper and the
 * viewers' NativeMethods). Mono's Windows Forms draws through X11 and has no native window procedure
 * to hold back, so the message is accepted and 0 (the documented result of WM_SETREDRAW) returned. */
#include <stdint.h>

intptr_t SendMessage(void *hWnd, int msg, intptr_t wParam, intptr_t lParam)
{
    (void)hWnd; (void)msg; (void)wParam; (void)lParam;
    return 0;
}
