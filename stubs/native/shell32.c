/* Stand-in for the Windows shell32.dll (not to be had here): known folders and the appbar register. */
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <stdio.h>

typedef struct { uint32_t Data1; uint16_t Data2, Data3; uint8_t Data4[8]; } GUID;
typedef struct { int32_t left, top, right, bottom; } RECT;
typedef struct { uint32_t cbSize; void *hWnd; uint32_t uCallbackMessage, uEdge; RECT rc; intptr_t lParam; } APPBARDATA;

/* the known folders that the program asks for, as folders under the user's home */
static const struct { uint32_t id; const char *name; } folders[] = {
    {0xFDD39AD0, "Documents"}, {0x33E28130, "Pictures"}, {0x4BD8D571, "Music"},
    {0x18989B1D, "Videos"}, {0x374DE290, "Downloads"}, {0x1AC14E77, "System32"}};

int SHGetKnownFolderPath(const GUID *rfid, int flags, int token, uint16_t **path)
{
    const char *home = getenv("HOME");
    *path = NULL;
    if (!home) return (int)0x80004005;
    for (size_t i = 0; i < sizeof folders / sizeof folders[0]; i++) {
        if (folders[i].id != rfid->Data1) continue;
        size_t n = strlen(home) + strlen(folders[i].name) + 2, k = 0;
        char *s = malloc(n);
        uint16_t *w = malloc(n * sizeof(uint16_t));
        snprintf(s, n, "%s/%s", home, folders[i].name);
        /* UTF-8 to UTF-16, for the plane that paths use */
        for (const unsigned char *p = (const unsigned char *)s; *p; k++) {
            if (*p < 0x80) w[k] = *p++;
            else if ((*p & 0xE0) == 0xC0 && p[1]) { w[k] = ((p[0] & 0x1F) << 6) | (p[1] & 0x3F); p += 2; }
            else if (p[1] && p[2]) { w[k] = ((p[0] & 0x0F) << 12) | ((p[1] & 0x3F) << 6) | (p[2] & 0x3F); p += 3; }
            else break;
        }
        w[k] = 0;
        free(s);
        *path = w;
        return 0;
    }
    return (int)0x80070002;
}

/* the registered appbars; every position asked for is granted */
static void *bars[16];

uintptr_t SHAppBarMessage(uint32_t msg, APPBARDATA *data)
{
    int i, found = -1, empty = -1;
    for (i = 0; i < 16; i++) {
        if (bars[i] == data->hWnd && found < 0) found = i;
        if (!bars[i] && empty < 0) empty = i;
    }
    switch (msg) {
    case 0: /* ABM_NEW */
        if (found >= 0 || empty < 0) return 0;
        bars[empty] = data->hWnd;
        return 1;
    case 1: /* ABM_REMOVE */
        if (found >= 0) bars[found] = NULL;
        return 1;
    case 2: /* ABM_QUERYPOS */
    case 3: /* ABM_SETPOS */
        return found >= 0;
    }
    return 0;
}
