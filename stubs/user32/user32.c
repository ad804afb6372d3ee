/*
 * Stand-in for Windows' user32.dll, which Mono does not have. It holds only the two functions that
 * SqlTextBox and SystemInfoTreeView call, in the forms they declare them. It cannot reach Mono's
 * controls: it answers neutrally and never reads or writes through lParam (the program passes
 * that pointer truncated to 32 bits). Built as libUser32.so / libuser32.so and found by Mono
 * through LD_LIBRARY_PATH.
 */
#include <stdint.h>

int LockWindowUpdate(void *hWnd)
{
	(void)hWnd;
	return 1;
}

intptr_t SendMessage(void *hWnd, uint32_t msg, uint32_t wParam, intptr_t lParam)
{
	(void)hWnd; (void)msg; (void)wParam; (void)lParam;
	return 0;
}
