/* Stand-in for the native 2D barcode encoder UB2DEncoder.dll that src/modUBCare2DBarcode.vb declares; built to
 * libUB2DEncoder.so. It writes a monochrome BMP in its own plain layout: a square matrix of modules holding a
 * 32-bit big-endian byte count followed by the data bytes, one bit per module, row-major, most significant bit
 * first, dark = 1, padded with light modules, inside a light quiet zone of QUIET modules.
 * Return codes: 1 success, 0 data over MAX_DATA bytes, 100 image not made; UB2DSetOption 1, 100 undefined option
 * type, 200 value out of range (option 0 = pixels per module, 1 to 10). */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define MAX_DATA 32768
#define QUIET 4
#define DEFAULT_FILE "UB2DBarcode.bmp"

static int module_px = 2;

static void put16(unsigned char *p, unsigned v) { p[0] = v & 255; p[1] = (v >> 8) & 255; }
static void put32(unsigned char *p, unsigned long v) { put16(p, v & 65535); put16(p + 2, (v >> 16) & 65535); }

static int bit_at(const unsigned char *data, unsigned long len, unsigned long i)
{
    if (i < 32) return (len >> (31 - i)) & 1;
    i -= 32;
    if (i >= len * 8) return 0;
    return (data[i / 8] >> (7 - i % 8)) & 1;
}

static int write_bmp(const char *text, const char *path, const char *file)
{
    const unsigned char *data = (const unsigned char *)(text ? text : "");
    unsigned long len = strlen((const char *)data), bits = 32 + len * 8, n = 1;
    if (len > MAX_DATA) return 0;
    while (n * n < bits) n++;

    unsigned long side = (n + 2 * QUIET) * module_px, stride = (side + 31) / 32 * 4, size = stride * side;
    unsigned char *img = calloc(1, 62 + size);
    if (!img) return 100;
    img[0] = 'B'; img[1] = 'M';
    put32(img + 2, 62 + size); put32(img + 10, 62);
    put32(img + 14, 40); put32(img + 18, side); put32(img + 22, side);
    put16(img + 26, 1); put16(img + 28, 1); put32(img + 34, size);
    put32(img + 38, 2835); put32(img + 42, 2835); put32(img + 46, 2);
    memset(img + 54, 255, 3);                        /* palette 0 white, 1 black */
    for (unsigned long y = 0; y < side; y++) {
        unsigned char *row = img + 62 + (side - 1 - y) * stride;   /* rows are stored bottom-up */
        for (unsigned long x = 0; x < side; x++) {
            long mx = (long)(x / module_px) - QUIET, my = (long)(y / module_px) - QUIET;
            if (mx >= 0 && my >= 0 && mx < (long)n && my < (long)n && bit_at(data, len, my * n + mx))
                row[x / 8] |= 0x80 >> (x % 8);
        }
    }

    size_t plen = path ? strlen(path) : 0, flen = file ? strlen(file) : 0;
    char *name = malloc(plen + flen + 1);
    if (!name) { free(img); return 100; }
    memcpy(name, path ? path : "", plen);
    memcpy(name + plen, file ? file : "", flen + 1);
    for (char *p = name; *p; p++) if (*p == '\\') *p = '/';

    int rc = 100;
    FILE *f = flen ? fopen(name, "wb") : NULL;
    if (f) {
        if (fwrite(img, 1, 62 + size, f) == 62 + size) rc = 1;
        if (fclose(f) != 0) rc = 100;
    }
    free(name);
    free(img);
    return rc;
}

int UB2DSetOption(int optionType, int value)
{
    if (optionType != 0) return 100;
    if (value < 1 || value > 10) return 200;
    module_px = value;
    return 1;
}

int UB2DBarCodeCreate(const char *strData) { return write_bmp(strData, "", DEFAULT_FILE); }

int UB2DBarCodeCreateInPath(const char *strData, const char *strPath, const char *strFilenm)
{
    return write_bmp(strData, strPath, strFilenm);
}

int UB2DBarCodeCreateLight(const char *strData) { return write_bmp(strData, "", DEFAULT_FILE); }

int UB2DBarCodeCreateLightInPath(const char *strData, const char *strPath, const char *strFilenm)
{
    return write_bmp(strData, strPath, strFilenm);
}
