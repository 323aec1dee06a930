/* Stand-in for the screen device (gdi32.dll / User32.dll) under Mono: LMTabCtl.dll.config maps both
 * names here. Only what the plug-in calls: the screen DC handle, its release, and the vertical
 * resolution of a 96 dots per inch screen. */
#define LOGPIXELSY 90

int GetDC(void *hwnd) { (void)hwnd; return 1; }

int ReleaseDC(void *hwnd, void *hdc) { (void)hwnd; (void)hdc; return 1; }

int GetDeviceCaps(void *hdc, int index) { (void)hdc; return index == LOGPIXELSY ? 96 : 0; }
