/*
 * Stand-in for Windows' user32.dll, which Mono can't have: only SendMessage, which
 * UAC_Image.AddShieldToButton calls to put the UAC shield on a button. There is no UAC here
 * and no native button to draw it on, so the message is not handled and 0 is returned.
 * Built to libuser32.so beside the exe, where Mono looks for "user32.dll".
 */
#include <stdint.h>

intptr_t SendMessage(void *hWnd, uint32_t msg, uint32_t wParam, uint32_t lParam)
{
    return 0;
}
