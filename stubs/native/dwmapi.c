/* Stand-in for the Windows dwmapi.dll (not to be had here): desktop composition is off. */
int DwmIsCompositionEnabled(int *enabled) { *enabled = 0; return 0; }
int DwmEnableBlurBehindWindow(void *hwnd, const void *blur) { return 0; }
int DwmExtendFrameIntoClientArea(void *hwnd, const void *margins) { return 0; }
