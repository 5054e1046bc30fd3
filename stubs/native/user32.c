/* Stand-in for the Windows user32.dll (not to be had here): registered window message numbers. */
#include <stdint.h>
#include <stdlib.h>

static uint16_t *names[256];
static int count;

static int same(const uint16_t *a, const uint16_t *b)
{
    while (*a && *a == *b) { a++; b++; }
    return *a == *b;
}

/* the same name always gets the same number, from 0xC000 up */
unsigned int RegisterWindowMessageW(const uint16_t *name)
{
    int i, n = 0;
    for (i = 0; i < count; i++)
        if (same(names[i], name)) return 0xC000 + i;
    if (count == 256) return 0;
    while (name[n]) n++;
    names[count] = malloc((n + 1) * sizeof(uint16_t));
    for (i = 0; i <= n; i++) names[count][i] = name[i];
    return 0xC000 + count++;
}
