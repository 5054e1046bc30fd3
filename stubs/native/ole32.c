/* Stand-in for the Windows ole32.dll (not to be had here): frees what shell32's stand-in hands out. */
#include <stdlib.h>

void CoTaskMemFree(void *pv) { free(pv); }
