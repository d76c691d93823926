/*
 * Stand-in for a Susie image plug-in (a Windows DLL named *.spi), which can't be had here:
 * built into spi/ppm.spi beside OzMkTN.exe, it reads binary PPM ("P6", .ppm) into a
 * 24-bit bottom-up DIB. Memory it hands out is malloc'd, which the kernel32 stand-in's
 * LocalLock and LocalFree take.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

static const char *info[] = { "00IN", "PPM plug-in (OzMkTN stand-in)", "*.ppm", "Portable Pixmap" };

int GetPluginInfo(int infono, char *buf, int buflen)
{
    if (infono < 0 || infono >= 4 || buflen <= 0) return 0;
    strncpy(buf, info[infono], buflen - 1);
    buf[buflen - 1] = '\0';
    return (int)strlen(buf);
}

int IsSupported(const char *filename, const unsigned char *dw)
{
    return dw[0] == 'P' && dw[1] == '6';
}

/* One number of the header, after white space and # comments. */
static int number(FILE *f)
{
    int c, n = 0;
    while ((c = fgetc(f)) != EOF) {
        if (c == '#') while ((c = fgetc(f)) != EOF && c != '\n') ;
        else if (c != ' ' && c != '\t' && c != '\r' && c != '\n') break;
    }
    if (c < '0' || c > '9') return -1;
    for (; c >= '0' && c <= '9'; c = fgetc(f)) n = n * 10 + (c - '0');
    return n; /* the one white space character after the number is consumed */
}

static void put16(unsigned char *p, int v) { p[0] = v; p[1] = v >> 8; }
static void put32(unsigned char *p, int v) { put16(p, v); put16(p + 2, v >> 16); }

int GetPicture(const char *buf, int len, unsigned int flag, void **pHBInfo, void **pHBm, void *progress, int lData)
{
    if ((flag & 7) != 0) return -1; /* only a file name is implemented */
    FILE *f = fopen(buf, "rb");
    if (f == NULL) return 6;
    fseek(f, len, SEEK_SET);
    int w, h, max;
    if (fgetc(f) != 'P' || fgetc(f) != '6' || (w = number(f)) <= 0 || (h = number(f)) <= 0
        || (max = number(f)) <= 0 || max > 255) { fclose(f); return 2; }
    int stride = (w * 3 + 3) & ~3;
    unsigned char *bih = calloc(1, 40), *bits = calloc((size_t)stride, h), *row = malloc((size_t)w * 3);
    if (bih == NULL || bits == NULL || row == NULL) { free(bih); free(bits); free(row); fclose(f); return 4; }
    for (int y = 0; y < h; y++) {
        if (fread(row, 3, w, f) != (size_t)w) { free(bih); free(bits); free(row); fclose(f); return 3; }
        unsigned char *out = bits + (size_t)(h - 1 - y) * stride;
        for (int x = 0; x < w; x++) {
            out[x * 3] = row[x * 3 + 2] * 255 / max;
            out[x * 3 + 1] = row[x * 3 + 1] * 255 / max;
            out[x * 3 + 2] = row[x * 3] * 255 / max;
        }
    }
    free(row);
    fclose(f);
    put32(bih, 40); put32(bih + 4, w); put32(bih + 8, h); put16(bih + 12, 1); put16(bih + 14, 24);
    put32(bih + 20, stride * h);
    *pHBInfo = bih;
    *pHBm = bits;
    return 0;
}
