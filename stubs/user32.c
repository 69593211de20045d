/* Stand-in for Windows' user32, which Mono can't map: the entry points that the program's Declare
 * lines name (Text.vb, Mod_ListView.vb, ModVariabili.vb), with their signatures and plain results:
 * no key is down and every call succeeds. The build compiles it to libuser32.so beside the program. */
#include <stdint.h>

int16_t GetKeyState(int32_t nVirtKey) { (void)nVirtKey; return 0; }
int64_t CreateCaret(int32_t hWnd, int32_t hBitmap, int32_t nWidth, int32_t nHeight) { (void)hWnd; (void)hBitmap; (void)nWidth; (void)nHeight; return 1; }
int64_t ShowCaret(int32_t hWnd) { (void)hWnd; return 1; }
int64_t HideCaret(int32_t hWnd) { (void)hWnd; return 1; }
void keybd_event(uint8_t bVk, uint8_t bScan, int32_t dwFlags, int32_t dwExtraInfo) { (void)bVk; (void)bScan; (void)dwFlags; (void)dwExtraInfo; }
int32_t SendMessageA(void *hWnd, int32_t wMsg, int32_t wParam, int32_t lParam) { (void)hWnd; (void)wMsg; (void)wParam; (void)lParam; return 1; }
int32_t OpenIcon(int32_t hWnd) { (void)hWnd; return 1; }
int32_t SetForegroundWindow(int32_t hWnd) { (void)hWnd; return 1; }
