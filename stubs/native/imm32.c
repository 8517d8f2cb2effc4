/* Stand-in for the Windows input-method API (imm32.dll) that frmmain.ChangeControlIme calls.
   On this machine no input method is open, so the program never toggles full-width mode. */
#include <stdint.h>

void *ImmGetContext(void *hwnd) { (void)hwnd; return 0; }
int ImmGetOpenStatus(void *himc) { (void)himc; return 0; }
int ImmGetConversionStatus(void *himc, int32_t *conversion, int32_t *sentence)
{
    (void)himc;
    if (conversion) *conversion = 0;
    if (sentence) *sentence = 0;
    return 0;
}
int ImmSimulateHotKey(void *hwnd, int hotkey) { (void)hwnd; (void)hotkey; return 0; }
