/* Stand-in for the native point-cloud writer RWCXCSWrapper.dll that 012's RWCXWrapper P/Invokes
 * (034's CloudScanner writes scan points through it). The original writes the vendor's cloud
 * format; this one writes the same points as text, one "x y z r g b i" line per point, into the
 * file the writer is created with. */
#define _GNU_SOURCE
#include <locale.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>

typedef struct { float x, y, z; uint8_t r, g, b, i; } Point;
typedef struct { Point *items; size_t count, capacity; } PointList;
typedef struct { FILE *file; } CloudWriter;

/* The file name comes as a UTF-16 string (CharSet.Unicode); it is turned into UTF-8. */
static char *utf16_to_utf8(const uint16_t *s)
{
    size_t n = 0, o = 0;
    while (s[n]) n++;
    char *out = malloc(n * 3 + 1);
    if (!out) return NULL;
    for (size_t k = 0; k < n; k++) {
        uint32_t c = s[k];
        if (c >= 0xD800 && c < 0xDC00 && k + 1 < n && s[k + 1] >= 0xDC00 && s[k + 1] < 0xE000) {
            c = 0x10000 + ((c - 0xD800) << 10) + (s[k + 1] - 0xDC00);
            k++;
        }
        if (c < 0x80) out[o++] = (char)c;
        else if (c < 0x800) { out[o++] = 0xC0 | (c >> 6); out[o++] = 0x80 | (c & 0x3F); }
        else if (c < 0x10000) { out[o++] = 0xE0 | (c >> 12); out[o++] = 0x80 | ((c >> 6) & 0x3F); out[o++] = 0x80 | (c & 0x3F); }
        else { out = realloc(out, o + 5 + (n - k) * 3); out[o++] = 0xF0 | (c >> 18); out[o++] = 0x80 | ((c >> 12) & 0x3F); out[o++] = 0x80 | ((c >> 6) & 0x3F); out[o++] = 0x80 | (c & 0x3F); }
    }
    out[o] = '\0';
    return out;
}

void *CSharp_new_RWCXCloudWriter(const uint16_t *fileName)
{
    if (!fileName) return NULL;
    char *path = utf16_to_utf8(fileName);
    if (!path) return NULL;
    FILE *f = fopen(path, "w");
    free(path);
    if (!f) return NULL;
    CloudWriter *w = malloc(sizeof(CloudWriter));
    if (!w) { fclose(f); return NULL; }
    w->file = f;
    return w;
}

void CSharp_delete_RWCXCloudWriter(void *cloudWriter)
{
    CloudWriter *w = cloudWriter;
    if (!w) return;
    if (w->file) fclose(w->file);
    free(w);
}

int32_t CSharp_RWCXCloudWriter_AddPointToCloud(void *cloudWriter, void *pointList)
{
    CloudWriter *w = cloudWriter;
    PointList *l = pointList;
    if (!w || !w->file || !l) return 0;
    /* The numbers get a decimal point whatever the process locale (Mono sets it from LANG). */
    locale_t c_numeric = newlocale(LC_NUMERIC_MASK, "C", (locale_t)0), previous = uselocale(c_numeric);
    int ok = 1;
    for (size_t k = 0; ok && k < l->count; k++) {
        Point *p = &l->items[k];
        ok = fprintf(w->file, "%.6f %.6f %.6f %u %u %u %u\n", p->x, p->y, p->z, p->r, p->g, p->b, p->i) >= 0;
    }
    uselocale(previous);
    freelocale(c_numeric);
    return ok && fflush(w->file) == 0;
}

void *CSharp_new_PointList(void)
{
    return calloc(1, sizeof(PointList));
}

void CSharp_delete_PointList(void *pointList)
{
    PointList *l = pointList;
    if (!l) return;
    free(l->items);
    free(l);
}

void CSharp_PointList_AddPoint(void *pointList, float x, float y, float z, uint8_t r, uint8_t g, uint8_t b, uint8_t i)
{
    PointList *l = pointList;
    if (!l) return;
    if (l->count == l->capacity) {
        size_t cap = l->capacity ? l->capacity * 2 : 256;
        Point *items = realloc(l->items, cap * sizeof(Point));
        if (!items) return;
        l->items = items;
        l->capacity = cap;
    }
    Point p = { x, y, z, r, g, b, i };
    l->items[l->count++] = p;
}
