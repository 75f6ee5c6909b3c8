/*
 * Stand-in for the Windows Tifftek2.DLL (the Victor-style TIFF and imaging library that
 * 008's and 006's victor.vb call through `Declare ... Lib`), written in C over libtiff and
 * libgdiplus so Mono can load it as libtifftek2.so through a <dllmap>. It holds only the
 * functions the parts call, with the behaviour their callers rely on.
 *
 * An image is a DIB-like buffer: rows bottom-up, each row buffwidth bytes (rounded to 4),
 * 1, 8 or 24 bits per pixel (24-bit pixels are B, G, R). palette points to 256 RGBQUADs (1-bit:
 * 0 black, 1 white; 8-bit: a grey ramp until a call sets another). bmh points to a block that
 * starts with the BITMAPINFOHEADER. hBitmap is a libgdiplus GpBitmap holding the same pixels
 * top-down (24-bit images as 32bpp RGB, as libgdiplus keeps them), refreshed after every call
 * here that changes the image, so Mono's Bitmap.FromHbitmap (which clones it) sees the current
 * picture the right way up.
 *
 * Compression codes: the low four bits pick it (0 none, 1 LZW, 2 PackBits, 3 and 5 CCITT G3,
 * 4 CCITT G4, 6 JPEG); bit 32 asks for FillOrder 2. A compression that cannot take the image's
 * bit depth returns BAD_CMP (-9). The resolution written by the saves is the one last set by
 * tiffsetxyresolution or last read by loadtifpagebyindex.
 */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <tiffio.h>

/* error codes as victor.vb names them */
#define NO_ERROR 0
#define BAD_RANGE -1
#define BAD_DSK -3
#define BAD_OPN -4
#define BAD_TIFF -6
#define BAD_BPS -8
#define BAD_CMP -9
#define BAD_MEM -14
#define BAD_BPP -26
#define BAD_IBUF -42
#define TIFF_NOPAGE -51

/* the few libgdiplus entry points used (its headers are not installed) */
typedef int GpStatus;
typedef struct { uint32_t Flags; uint32_t Count; uint32_t Entries[256]; } ColorPalette;
GpStatus GdipCreateBitmapFromScan0(int width, int height, int stride, int format, unsigned char *scan0, void **bitmap);
GpStatus GdipDisposeImage(void *image);
GpStatus GdipSetImagePalette(void *image, const ColorPalette *palette);
GpStatus GdipBitmapSetResolution(void *bitmap, float xdpi, float ydpi);
typedef struct { uint32_t GdiplusVersion; void *DebugEventCallback; int SuppressBackgroundThread, SuppressExternalCodecs; } GdiplusStartupInput;
GpStatus GdiplusStartup(uintptr_t *token, const GdiplusStartupInput *input, void *output);
#define GdiplusNotInitialized 18
#define PixelFormat1bppIndexed 0x00030101
#define PixelFormat8bppIndexed 0x00030803
#define PixelFormat32bppRGB 0x00022009

typedef struct { uint8_t b, g, r, reserved; } RGBQUAD;

#pragma pack(push, 2)
typedef struct {
    int32_t biSize, biWidth, biHeight;
    int16_t biPlanes, biBitCount;
    int32_t biCompression, biSizeImage, biXPelsPerMeter, biYPelsPerMeter, biClrUsed, biClrImportant;
} BITMAPINFOHEADER;
#pragma pack(pop)

/* the imgdes of both victor.vb modules with its address fields as IntPtr */
typedef struct {
    unsigned char *ibuff;
    int32_t stx, sty, endx, endy;
    int32_t buffwidth;
    RGBQUAD *palette;
    int32_t colors;
    int32_t imgtype;
    BITMAPINFOHEADER *bmh;
    void *hBitmap;
} imgdes;

typedef struct {
    int32_t ByteOrder, width, length, BitsPSample, comp, SamplesPPixel, PhotoInt, PlanarCfg, vbitcount;
} TiffData;

typedef struct {
    int32_t ByteOrder, width, length, BitsPSample, comp, SamplesPPixel, PhotoInt, PlanarCfg, vbitcount;
    int32_t xres, yres, resunit, fillorder, rowsperstrip, orientation, IFDofs;
} TiffDataEx;

/* what bmh points to: the header first, then the palette and the top-down copy for hBitmap */
typedef struct {
    BITMAPINFOHEADER bih;
    RGBQUAD pal[256];
    unsigned char *topdown;
} vicblock;

static int res_x, res_y, res_unit = 2;

static int width_of(const imgdes *im) { return im->bmh ? im->bmh->biWidth : 0; }
static int height_of(const imgdes *im) { return im->bmh ? im->bmh->biHeight : 0; }
static int bits_of(const imgdes *im) { return im->bmh ? im->bmh->biBitCount : 0; }
static int valid(const imgdes *im) { return im && im->ibuff && im->bmh && im->buffwidth > 0; }
static unsigned char *row_of(const imgdes *im, int y) /* y counted from the top */
{
    return im->ibuff + (size_t)(height_of(im) - 1 - y) * im->buffwidth;
}

static int is_grey(const imgdes *im)
{
    for (int i = 0; i < 256; i++)
        if (im->palette[i].r != i || im->palette[i].g != i || im->palette[i].b != i) return 0;
    return 1;
}

static void set_type(imgdes *im)
{
    int bits = bits_of(im);
    im->colors = bits == 1 ? 2 : bits == 8 ? 256 : 0;
    im->imgtype = bits == 24 ? 512 : bits == 8 && is_grey(im) ? 256 : 0;
}

/* copies the pixels (and palette) top-down into the GpBitmap behind hBitmap */
static void refresh(imgdes *im)
{
    if (!valid(im) || !im->hBitmap) return;
    vicblock *blk = (vicblock *)im->bmh;
    int h = height_of(im), w = width_of(im);
    for (int y = 0; y < h; y++) {
        const unsigned char *p = row_of(im, y);
        if (bits_of(im) == 24) {
            unsigned char *q = blk->topdown + (size_t)y * w * 4;
            for (int x = 0; x < w; x++, p += 3, q += 4) {
                q[0] = p[0]; q[1] = p[1]; q[2] = p[2]; q[3] = 0xFF;
            }
        } else
            memcpy(blk->topdown + (size_t)y * im->buffwidth, p, im->buffwidth);
    }
    if (bits_of(im) <= 8) {
        ColorPalette cp;
        cp.Flags = 0;
        cp.Count = bits_of(im) == 1 ? 2 : 256;
        for (uint32_t i = 0; i < cp.Count; i++)
            cp.Entries[i] = 0xFF000000u | (uint32_t)im->palette[i].r << 16 | (uint32_t)im->palette[i].g << 8 | im->palette[i].b;
        GdipSetImagePalette(im->hBitmap, &cp);
    }
}

static void quiet(void)
{
    TIFFSetErrorHandler(NULL);
    TIFFSetWarningHandler(NULL);
}

int allocimage(imgdes *image, int wid, int leng, int bpp)
{
    if (!image) return BAD_IBUF;
    if (wid <= 0 || leng <= 0) return BAD_RANGE;
    if (bpp != 1 && bpp != 8 && bpp != 24) return BAD_BPP;
    int bw = (int)(((int64_t)wid * bpp + 31) / 32 * 4);
    vicblock *blk = calloc(1, sizeof(vicblock));
    unsigned char *buf = calloc((size_t)bw, (size_t)leng);
    int topstride = bpp == 24 ? wid * 4 : bw;
    unsigned char *top = calloc((size_t)topstride, (size_t)leng);
    void *gp = NULL;
    int fmt = bpp == 1 ? PixelFormat1bppIndexed : bpp == 8 ? PixelFormat8bppIndexed : PixelFormat32bppRGB;
    GpStatus st = blk && buf && top ? GdipCreateBitmapFromScan0(wid, leng, topstride, fmt, top, &gp) : -1;
    if (st == GdiplusNotInitialized) {
        /* the stand-in was called before System.Drawing started GDI+ */
        uintptr_t token;
        GdiplusStartupInput in = {1, NULL, 0, 0};
        GdiplusStartup(&token, &in, NULL);
        st = GdipCreateBitmapFromScan0(wid, leng, topstride, fmt, top, &gp);
    }
    if (st != 0) {
        free(blk); free(buf); free(top);
        return BAD_MEM;
    }
    blk->bih.biSize = sizeof(BITMAPINFOHEADER);
    blk->bih.biWidth = wid;
    blk->bih.biHeight = leng;
    blk->bih.biPlanes = 1;
    blk->bih.biBitCount = (int16_t)bpp;
    blk->bih.biSizeImage = bw * leng;
    blk->bih.biClrUsed = bpp == 1 ? 2 : bpp == 8 ? 256 : 0;
    for (int i = 0; i < 256; i++) {
        uint8_t v = bpp == 1 ? (i ? 255 : 0) : (uint8_t)i;
        blk->pal[i].r = blk->pal[i].g = blk->pal[i].b = v;
    }
    blk->topdown = top;
    image->ibuff = buf;
    image->stx = 0;
    image->sty = 0;
    image->endx = wid - 1;
    image->endy = leng - 1;
    image->buffwidth = bw;
    image->palette = blk->pal;
    image->bmh = &blk->bih;
    image->hBitmap = gp;
    set_type(image);
    refresh(image);
    return NO_ERROR;
}

void freeimage(imgdes *image)
{
    if (!image) return;
    if (image->hBitmap) GdipDisposeImage(image->hBitmap);
    if (image->bmh) free(((vicblock *)image->bmh)->topdown);
    free(image->bmh);
    free(image->ibuff);
    memset(image, 0, sizeof(imgdes));
}

int zeroimage(int level, imgdes *image)
{
    if (!valid(image)) return BAD_IBUF;
    int v = bits_of(image) == 1 ? (level ? 0xFF : 0) : (level & 0xFF);
    memset(image->ibuff, v, (size_t)image->buffwidth * height_of(image));
    refresh(image);
    return NO_ERROR;
}

/* src and res must have the same size and depth (they may be the same image) */
static int same_shape(const imgdes *a, const imgdes *b)
{
    if (!valid(a) || !valid(b)) return BAD_IBUF;
    if (bits_of(a) != bits_of(b)) return BAD_BPP;
    if (width_of(a) != width_of(b) || height_of(a) != height_of(b)) return BAD_RANGE;
    return NO_ERROR;
}

int flipimage(imgdes *srcimg, imgdes *resimg)
{
    int rc = same_shape(srcimg, resimg);
    if (rc) return rc;
    int h = height_of(srcimg), bw = srcimg->buffwidth;
    unsigned char *tmp = malloc((size_t)bw);
    if (!tmp) return BAD_MEM;
    for (int y = 0; y < (h + 1) / 2; y++) {
        unsigned char *a = srcimg->ibuff + (size_t)y * bw, *b = srcimg->ibuff + (size_t)(h - 1 - y) * bw;
        memcpy(tmp, a, bw);
        memmove(resimg->ibuff + (size_t)y * bw, b, bw);
        memcpy(resimg->ibuff + (size_t)(h - 1 - y) * bw, tmp, bw);
    }
    free(tmp);
    if (resimg->palette != srcimg->palette) memcpy(resimg->palette, srcimg->palette, 256 * sizeof(RGBQUAD));
    set_type(resimg);
    refresh(resimg);
    return NO_ERROR;
}

int negative(imgdes *srcimg, imgdes *resimg)
{
    int rc = same_shape(srcimg, resimg);
    if (rc) return rc;
    size_t n = (size_t)srcimg->buffwidth * height_of(srcimg);
    for (size_t i = 0; i < n; i++) resimg->ibuff[i] = (unsigned char)~srcimg->ibuff[i];
    if (resimg->palette != srcimg->palette) memcpy(resimg->palette, srcimg->palette, 256 * sizeof(RGBQUAD));
    set_type(resimg);
    refresh(resimg);
    return NO_ERROR;
}

int copyimage(imgdes *srcimg, imgdes *resimg)
{
    if (!valid(srcimg) || !valid(resimg)) return BAD_IBUF;
    if (bits_of(srcimg) != bits_of(resimg)) return BAD_BPP;
    int h = height_of(srcimg) < height_of(resimg) ? height_of(srcimg) : height_of(resimg);
    int bw = srcimg->buffwidth < resimg->buffwidth ? srcimg->buffwidth : resimg->buffwidth;
    for (int y = 0; y < h; y++) memmove(row_of(resimg, y), row_of(srcimg, y), bw);
    memmove(resimg->palette, srcimg->palette, 256 * sizeof(RGBQUAD));
    set_type(resimg);
    refresh(resimg);
    return NO_ERROR;
}

/* ---- convertrgbtopal: median cut over a 5-5-5 colour histogram ---- */

typedef struct { int bin; long count; long sr, sg, sb; } colbin;
static int cut_axis;

static int comp_of(const colbin *c, int axis) { return (c->bin >> (10 - 5 * axis)) & 31; }
static int by_axis(const void *a, const void *b)
{
    return comp_of(a, cut_axis) - comp_of(b, cut_axis);
}

int convertrgbtopal(int palcolors, imgdes *srcimg, imgdes *resimg)
{
    if (!valid(srcimg) || !valid(resimg)) return BAD_IBUF;
    if (bits_of(srcimg) != 24 || bits_of(resimg) != 8) return BAD_BPP;
    if (palcolors < 2 || palcolors > 256) return BAD_RANGE;
    int w = width_of(srcimg) < width_of(resimg) ? width_of(srcimg) : width_of(resimg);
    int h = height_of(srcimg) < height_of(resimg) ? height_of(srcimg) : height_of(resimg);
    colbin *bins = calloc(32768, sizeof(colbin));
    int *lut = malloc(32768 * sizeof(int));
    if (!bins || !lut) { free(bins); free(lut); return BAD_MEM; }
    for (int y = 0; y < h; y++) {
        const unsigned char *p = row_of(srcimg, y);
        for (int x = 0; x < w; x++, p += 3) {
            int k = (p[2] >> 3) << 10 | (p[1] >> 3) << 5 | p[0] >> 3;
            bins[k].count++;
            bins[k].sr += p[2]; bins[k].sg += p[1]; bins[k].sb += p[0];
        }
    }
    int n = 0;
    for (int k = 0; k < 32768; k++)
        if (bins[k].count) { bins[k].bin = k; bins[n++] = bins[k]; }
    /* boxes are ranges of bins[]; split the most populous splittable box at its median */
    int start[256], len[256], boxes = 1;
    start[0] = 0; len[0] = n;
    while (boxes < palcolors) {
        int best = -1; long bestcount = 0;
        for (int b = 0; b < boxes; b++) {
            if (len[b] < 2) continue;
            long c = 0;
            for (int i = 0; i < len[b]; i++) c += bins[start[b] + i].count;
            if (c > bestcount) { bestcount = c; best = b; }
        }
        if (best < 0) break;
        int lo[3] = {31, 31, 31}, hi[3] = {0, 0, 0};
        for (int i = 0; i < len[best]; i++)
            for (int a = 0; a < 3; a++) {
                int v = comp_of(&bins[start[best] + i], a);
                if (v < lo[a]) lo[a] = v;
                if (v > hi[a]) hi[a] = v;
            }
        cut_axis = 0;
        for (int a = 1; a < 3; a++)
            if (hi[a] - lo[a] > hi[cut_axis] - lo[cut_axis]) cut_axis = a;
        qsort(bins + start[best], len[best], sizeof(colbin), by_axis);
        long half = 0; int cut = 1;
        for (int i = 0; i < len[best] - 1; i++) {
            half += bins[start[best] + i].count;
            cut = i + 1;
            if (half * 2 >= bestcount) break;
        }
        start[boxes] = start[best] + cut; len[boxes] = len[best] - cut;
        len[best] = cut;
        boxes++;
    }
    RGBQUAD pal[256];
    memset(pal, 0, sizeof(pal));
    for (int b = 0; b < boxes && n > 0; b++) {
        long c = 0, r = 0, g = 0, bl = 0;
        for (int i = 0; i < len[b]; i++) {
            colbin *e = &bins[start[b] + i];
            c += e->count; r += e->sr; g += e->sg; bl += e->sb;
        }
        pal[b].r = (uint8_t)(r / c); pal[b].g = (uint8_t)(g / c); pal[b].b = (uint8_t)(bl / c);
    }
    for (int i = 0; i < n; i++) {
        long ar = bins[i].sr / bins[i].count, ag = bins[i].sg / bins[i].count, ab = bins[i].sb / bins[i].count;
        long bestd = -1; int besti = 0;
        for (int b = 0; b < boxes; b++) {
            long dr = ar - pal[b].r, dg = ag - pal[b].g, db = ab - pal[b].b;
            long d = dr * dr + dg * dg + db * db;
            if (bestd < 0 || d < bestd) { bestd = d; besti = b; }
        }
        lut[bins[i].bin] = besti;
    }
    for (int y = 0; y < h; y++) {
        const unsigned char *p = row_of(srcimg, y);
        unsigned char *q = row_of(resimg, y);
        for (int x = 0; x < w; x++, p += 3)
            q[x] = (unsigned char)lut[(p[2] >> 3) << 10 | (p[1] >> 3) << 5 | p[0] >> 3];
    }
    memcpy(resimg->palette, pal, sizeof(pal));
    free(bins);
    free(lut);
    set_type(resimg);
    refresh(resimg);
    return NO_ERROR;
}

/* mode 0 thresholds at mid-grey; other modes scatter the error (Floyd-Steinberg) */
int convert8bitto1bit(int mode, imgdes *srcimg, imgdes *resimg)
{
    if (!valid(srcimg) || !valid(resimg)) return BAD_IBUF;
    if (bits_of(srcimg) != 8 || bits_of(resimg) != 1) return BAD_BPP;
    int w = width_of(srcimg) < width_of(resimg) ? width_of(srcimg) : width_of(resimg);
    int h = height_of(srcimg) < height_of(resimg) ? height_of(srcimg) : height_of(resimg);
    int lum[256];
    for (int i = 0; i < 256; i++)
        lum[i] = (299 * srcimg->palette[i].r + 587 * srcimg->palette[i].g + 114 * srcimg->palette[i].b) / 1000;
    int *err = calloc((size_t)(w + 2) * 2, sizeof(int));
    if (!err) return BAD_MEM;
    int *cur = err + 1, *next = err + w + 3;
    for (int y = 0; y < h; y++) {
        const unsigned char *p = row_of(srcimg, y);
        unsigned char *q = row_of(resimg, y);
        memset(q, 0, resimg->buffwidth);
        for (int x = 0; x < w; x++) {
            int v = lum[p[x]] + (mode ? cur[x] / 16 : 0);
            int white = v >= 128;
            if (white) q[x >> 3] |= (unsigned char)(0x80 >> (x & 7));
            if (mode) {
                int e = v - (white ? 255 : 0);
                cur[x + 1] += e * 7;
                next[x - 1] += e * 3;
                next[x] += e * 5;
                next[x + 1] += e;
            }
        }
        int *t = cur; cur = next; next = t;
        memset(next - 1, 0, (size_t)(w + 2) * sizeof(int));
    }
    free(err);
    for (int i = 0; i < 256; i++) {
        uint8_t v = i ? 255 : 0;
        resimg->palette[i].r = resimg->palette[i].g = resimg->palette[i].b = v;
    }
    set_type(resimg);
    refresh(resimg);
    return NO_ERROR;
}

/* ---- TIFF files ---- */

static TIFF *open_page(const char *filename, int pageIndex, int *rc)
{
    quiet();
    FILE *f = filename ? fopen(filename, "rb") : NULL;
    if (!f) { *rc = BAD_OPN; return NULL; }
    fclose(f);
    TIFF *tif = TIFFOpen(filename, "r");
    if (!tif) { *rc = BAD_TIFF; return NULL; }
    if (pageIndex < 0 || !TIFFSetDirectory(tif, (tdir_t)pageIndex)) {
        TIFFClose(tif);
        *rc = TIFF_NOPAGE;
        return NULL;
    }
    *rc = NO_ERROR;
    return tif;
}

/* the depth the page loads at: 1 for bilevel, 8 for grey or palette, 24 for the rest */
static int page_bits(TIFF *tif)
{
    uint16_t bps = 1, spp = 1, photo = PHOTOMETRIC_MINISWHITE;
    TIFFGetFieldDefaulted(tif, TIFFTAG_BITSPERSAMPLE, &bps);
    TIFFGetFieldDefaulted(tif, TIFFTAG_SAMPLESPERPIXEL, &spp);
    TIFFGetField(tif, TIFFTAG_PHOTOMETRIC, &photo);
    if (spp == 1 && (photo == PHOTOMETRIC_MINISWHITE || photo == PHOTOMETRIC_MINISBLACK))
        return bps == 1 ? 1 : 8;
    if (spp == 1 && photo == PHOTOMETRIC_PALETTE && bps <= 8 && !TIFFIsTiled(tif)) return 8;
    return 24;
}

static void read_info(TIFF *tif, TiffDataEx *t)
{
    uint32_t w = 0, h = 0, rps = 0;
    uint16_t bps = 1, spp = 1, comp = 1, photo = 0, planar = 1, fill = 1, orient = 1, unit = 2;
    float xr = 0, yr = 0;
    TIFFGetField(tif, TIFFTAG_IMAGEWIDTH, &w);
    TIFFGetField(tif, TIFFTAG_IMAGELENGTH, &h);
    TIFFGetFieldDefaulted(tif, TIFFTAG_BITSPERSAMPLE, &bps);
    TIFFGetFieldDefaulted(tif, TIFFTAG_SAMPLESPERPIXEL, &spp);
    TIFFGetFieldDefaulted(tif, TIFFTAG_COMPRESSION, &comp);
    TIFFGetField(tif, TIFFTAG_PHOTOMETRIC, &photo);
    TIFFGetFieldDefaulted(tif, TIFFTAG_PLANARCONFIG, &planar);
    TIFFGetFieldDefaulted(tif, TIFFTAG_FILLORDER, &fill);
    TIFFGetFieldDefaulted(tif, TIFFTAG_ORIENTATION, &orient);
    TIFFGetFieldDefaulted(tif, TIFFTAG_ROWSPERSTRIP, &rps);
    TIFFGetFieldDefaulted(tif, TIFFTAG_RESOLUTIONUNIT, &unit);
    TIFFGetField(tif, TIFFTAG_XRESOLUTION, &xr);
    TIFFGetField(tif, TIFFTAG_YRESOLUTION, &yr);
    memset(t, 0, sizeof(*t));
    t->ByteOrder = TIFFIsBigEndian(tif) ? 0x4D4D : 0x4949;
    t->width = (int32_t)w;
    t->length = (int32_t)h;
    t->BitsPSample = bps;
    t->comp = comp;
    t->SamplesPPixel = spp;
    t->PhotoInt = photo;
    t->PlanarCfg = planar;
    t->vbitcount = page_bits(tif);
    t->xres = (int32_t)(xr + 0.5f);
    t->yres = (int32_t)(yr + 0.5f);
    t->resunit = unit;
    t->fillorder = fill;
    t->rowsperstrip = (int32_t)(rps > 0x7FFFFFFF ? h : rps);
    t->orientation = orient;
    t->IFDofs = (int32_t)TIFFCurrentDirOffset(tif);
}

int tiffgetpageinfo(const char *filename, int *totalpages, int *pagearray, int arrayelems)
{
    int rc;
    TIFF *tif = open_page(filename, 0, &rc);
    if (!tif) return rc == TIFF_NOPAGE ? BAD_TIFF : rc;
    int n = TIFFNumberOfDirectories(tif);
    TIFFClose(tif);
    if (totalpages) *totalpages = n;
    for (int i = 0; pagearray && i < arrayelems && i < n; i++) pagearray[i] = i;
    return NO_ERROR;
}

int tiffinfopagebyindexex(const char *filename, TiffDataEx *tinfo, int pageIndex)
{
    int rc;
    TIFF *tif = open_page(filename, pageIndex, &rc);
    if (!tif) return rc;
    TiffDataEx t;
    read_info(tif, &t);
    TIFFClose(tif);
    if (tinfo) *tinfo = t;
    return NO_ERROR;
}

int tiffinfopagebyindex(const char *filename, TiffData *tdat, int pageIndex)
{
    TiffDataEx t;
    int rc = tiffinfopagebyindexex(filename, &t, pageIndex);
    if (rc == NO_ERROR && tdat) memcpy(tdat, &t, sizeof(TiffData));
    return rc;
}

void tiffsetxyresolution(int xres, int yres, int resunit)
{
    res_x = xres;
    res_y = yres;
    res_unit = resunit;
}

/* loads page pageIndex into resimg, which must hold the page's depth (allocimage with the
   page's vbitcount); a larger or smaller image takes the overlapping part */
int loadtifpagebyindex(const char *filename, imgdes *resimg, int pageIndex)
{
    int rc;
    if (!valid(resimg)) return BAD_IBUF;
    TIFF *tif = open_page(filename, pageIndex, &rc);
    if (!tif) return rc;
    TiffDataEx t;
    read_info(tif, &t);
    int bits = t.vbitcount;
    if (bits != bits_of(resimg)) { TIFFClose(tif); return BAD_BPS; }
    int w = t.width < width_of(resimg) ? t.width : width_of(resimg);
    int h = t.length < height_of(resimg) ? t.length : height_of(resimg);
    rc = NO_ERROR;
    if (bits == 24 || TIFFIsTiled(tif) || (bits == 8 && t.PhotoInt != PHOTOMETRIC_PALETTE && t.BitsPSample != 8)) {
        /* libtiff's RGBA reader decodes every colour model, depth, layout and orientation */
        uint32_t *rgba = _TIFFmalloc((tmsize_t)t.width * t.length * 4);
        if (!rgba) rc = BAD_MEM;
        else if (!TIFFReadRGBAImageOriented(tif, t.width, t.length, rgba, ORIENTATION_TOPLEFT, 0)) rc = BAD_TIFF;
        else
            for (int y = 0; y < h; y++) {
                unsigned char *q = row_of(resimg, y);
                const uint32_t *p = rgba + (size_t)y * t.width;
                for (int x = 0; x < w; x++) {
                    if (bits == 24) {
                        q[3 * x] = TIFFGetB(p[x]); q[3 * x + 1] = TIFFGetG(p[x]); q[3 * x + 2] = TIFFGetR(p[x]);
                    } else if (bits == 8) q[x] = TIFFGetR(p[x]);
                    else if (TIFFGetR(p[x]) >= 128) q[x >> 3] |= (unsigned char)(0x80 >> (x & 7));
                    else q[x >> 3] &= (unsigned char)~(0x80 >> (x & 7));
                }
            }
        if (rgba) _TIFFfree(rgba);
        if (bits <= 8 && rc == NO_ERROR)
            for (int i = 0; i < 256; i++) {
                uint8_t v = bits == 1 ? (i ? 255 : 0) : (uint8_t)i;
                resimg->palette[i].r = resimg->palette[i].g = resimg->palette[i].b = v;
            }
    } else {
        /* 1-bit and 8-bit (or smaller palette) pages are read row by row */
        unsigned char *line = _TIFFmalloc(TIFFScanlineSize(tif));
        int bps = t.BitsPSample;
        if (!line) rc = BAD_MEM;
        for (int y = 0; y < h && rc == NO_ERROR; y++) {
            if (TIFFReadScanline(tif, line, (uint32_t)y, 0) < 0) { rc = BAD_TIFF; break; }
            unsigned char *q = row_of(resimg, y);
            if (bits == 1) {
                int n = (w + 7) / 8;
                for (int i = 0; i < n; i++)
                    q[i] = t.PhotoInt == PHOTOMETRIC_MINISWHITE ? (unsigned char)~line[i] : line[i];
            } else
                for (int x = 0; x < w; x++) {
                    int v = (line[(x * bps) >> 3] >> (8 - bps - ((x * bps) & 7))) & ((1 << bps) - 1);
                    q[x] = (unsigned char)(t.PhotoInt == PHOTOMETRIC_MINISWHITE ? 255 - v : v);
                }
        }
        if (line) _TIFFfree(line);
        if (rc == NO_ERROR && bits == 1)
            for (int i = 0; i < 256; i++) resimg->palette[i].r = resimg->palette[i].g = resimg->palette[i].b = i ? 255 : 0;
        if (rc == NO_ERROR && bits == 8) {
            uint16_t *r, *g, *b;
            if (t.PhotoInt == PHOTOMETRIC_PALETTE && TIFFGetField(tif, TIFFTAG_COLORMAP, &r, &g, &b)) {
                int n = 1 << bps, wide = 0;
                for (int i = 0; i < n; i++) if (r[i] > 255 || g[i] > 255 || b[i] > 255) wide = 1;
                memset(resimg->palette, 0, 256 * sizeof(RGBQUAD));
                for (int i = 0; i < n; i++) {
                    resimg->palette[i].r = (uint8_t)(wide ? r[i] >> 8 : r[i]);
                    resimg->palette[i].g = (uint8_t)(wide ? g[i] >> 8 : g[i]);
                    resimg->palette[i].b = (uint8_t)(wide ? b[i] >> 8 : b[i]);
                }
            } else
                for (int i = 0; i < 256; i++) resimg->palette[i].r = resimg->palette[i].g = resimg->palette[i].b = (uint8_t)i;
        }
    }
    TIFFClose(tif);
    if (rc == NO_ERROR) {
        res_x = t.xres;
        res_y = t.yres;
        res_unit = t.resunit;
        /* the bitmap behind hBitmap carries the page's resolution in dots per inch */
        float f = t.resunit == RESUNIT_CENTIMETER ? 2.54f : 1.0f;
        if (t.xres > 0 && t.yres > 0 && t.resunit != RESUNIT_NONE)
            GdipBitmapSetResolution(resimg->hBitmap, t.xres * f, t.yres * f);
    }
    set_type(resimg);
    refresh(resimg);
    return rc;
}

/* writes srcimg as the current directory of tif */
static int write_page(TIFF *tif, imgdes *im, int cmp)
{
    int bits = bits_of(im), w = width_of(im), h = height_of(im);
    int kind = cmp & 15, grey = bits == 8 && is_grey(im);
    uint16_t comp;
    switch (kind) {
    case 0: comp = COMPRESSION_NONE; break;
    case 1: comp = COMPRESSION_LZW; break;
    case 2: comp = COMPRESSION_PACKBITS; break;
    case 3: case 5: comp = COMPRESSION_CCITTFAX3; break;
    case 4: comp = COMPRESSION_CCITTFAX4; break;
    case 6: comp = COMPRESSION_JPEG; break;
    default: return BAD_CMP;
    }
    if ((comp == COMPRESSION_CCITTFAX3 || comp == COMPRESSION_CCITTFAX4) && bits != 1) return BAD_CMP;
    if (comp == COMPRESSION_JPEG && !(bits == 24 || grey)) return BAD_CMP;
    /* 1-bit pages are written min-is-white, so a set bit is black whatever the palette */
    int invert = bits == 1 && (im->palette[0].r + im->palette[0].g + im->palette[0].b) < (im->palette[1].r + im->palette[1].g + im->palette[1].b);
    TIFFSetField(tif, TIFFTAG_IMAGEWIDTH, (uint32_t)w);
    TIFFSetField(tif, TIFFTAG_IMAGELENGTH, (uint32_t)h);
    TIFFSetField(tif, TIFFTAG_BITSPERSAMPLE, (uint16_t)(bits == 24 ? 8 : bits));
    TIFFSetField(tif, TIFFTAG_SAMPLESPERPIXEL, (uint16_t)(bits == 24 ? 3 : 1));
    TIFFSetField(tif, TIFFTAG_PLANARCONFIG, PLANARCONFIG_CONTIG);
    TIFFSetField(tif, TIFFTAG_ORIENTATION, ORIENTATION_TOPLEFT);
    TIFFSetField(tif, TIFFTAG_SUBFILETYPE, FILETYPE_PAGE);
    TIFFSetField(tif, TIFFTAG_COMPRESSION, comp);
    if (cmp & 32) TIFFSetField(tif, TIFFTAG_FILLORDER, FILLORDER_LSB2MSB);
    if (bits == 1) TIFFSetField(tif, TIFFTAG_PHOTOMETRIC, PHOTOMETRIC_MINISWHITE);
    else if (bits == 24) TIFFSetField(tif, TIFFTAG_PHOTOMETRIC, PHOTOMETRIC_RGB);
    else if (grey) TIFFSetField(tif, TIFFTAG_PHOTOMETRIC, PHOTOMETRIC_MINISBLACK);
    else {
        uint16_t r[256], g[256], b[256];
        for (int i = 0; i < 256; i++) {
            r[i] = (uint16_t)(im->palette[i].r * 257);
            g[i] = (uint16_t)(im->palette[i].g * 257);
            b[i] = (uint16_t)(im->palette[i].b * 257);
        }
        TIFFSetField(tif, TIFFTAG_PHOTOMETRIC, PHOTOMETRIC_PALETTE);
        TIFFSetField(tif, TIFFTAG_COLORMAP, r, g, b);
    }
    if (comp == COMPRESSION_JPEG) {
        TIFFSetField(tif, TIFFTAG_JPEGQUALITY, 75);
        TIFFSetField(tif, TIFFTAG_ROWSPERSTRIP, (uint32_t)((h + 15) / 16 * 16));
    } else if (comp == COMPRESSION_CCITTFAX3 || comp == COMPRESSION_CCITTFAX4) {
        TIFFSetField(tif, TIFFTAG_ROWSPERSTRIP, (uint32_t)h);
    } else
        TIFFSetField(tif, TIFFTAG_ROWSPERSTRIP, TIFFDefaultStripSize(tif, 0));
    if (res_x > 0 && res_y > 0) {
        TIFFSetField(tif, TIFFTAG_XRESOLUTION, (float)res_x);
        TIFFSetField(tif, TIFFTAG_YRESOLUTION, (float)res_y);
        TIFFSetField(tif, TIFFTAG_RESOLUTIONUNIT, (uint16_t)(res_unit >= 1 && res_unit <= 3 ? res_unit : RESUNIT_INCH));
    }
    TIFFSetField(tif, TIFFTAG_SOFTWARE, "Tifftek2 stand-in");
    size_t rowbytes = bits == 24 ? (size_t)w * 3 : bits == 8 ? (size_t)w : (size_t)(w + 7) / 8;
    unsigned char *line = malloc(rowbytes + 4);
    if (!line) return BAD_MEM;
    int rc = NO_ERROR;
    for (int y = 0; y < h; y++) {
        const unsigned char *p = row_of(im, y);
        if (bits == 24)
            for (int x = 0; x < w; x++) {
                line[3 * x] = p[3 * x + 2]; line[3 * x + 1] = p[3 * x + 1]; line[3 * x + 2] = p[3 * x];
            }
        else if (invert)
            for (size_t i = 0; i < rowbytes; i++) line[i] = (unsigned char)~p[i];
        else memcpy(line, p, rowbytes);
        if (bits == 1 && (w & 7)) line[rowbytes - 1] &= (unsigned char)(0xFF00 >> (w & 7));
        if (TIFFWriteScanline(tif, line, (uint32_t)y, 0) < 0) { rc = BAD_DSK; break; }
    }
    free(line);
    if (rc == NO_ERROR && !TIFFWriteDirectory(tif)) rc = BAD_DSK;
    return rc;
}

/* page -1 starts a new file; any other page adds one at the end, creating the file if missing */
int savetifpage(const char *filename, imgdes *srcimg, int cmp, int page)
{
    if (!valid(srcimg)) return BAD_IBUF;
    if (!filename) return BAD_OPN;
    quiet();
    /* a compression the image cannot take fails before any file is touched */
    int kind = cmp & 15, bits = bits_of(srcimg);
    if (kind > 6 || ((kind >= 3 && kind <= 5) && bits != 1) || (kind == 6 && !(bits == 24 || (bits == 8 && is_grey(srcimg)))))
        return BAD_CMP;
    const char *mode = "w";
    if (page != -1) {
        FILE *f = fopen(filename, "rb");
        if (f) {
            fseek(f, 0, SEEK_END);
            if (ftell(f) > 0) mode = "a";
            fclose(f);
        }
    }
    TIFF *tif = TIFFOpen(filename, mode);
    if (!tif) return BAD_OPN;
    int rc = write_page(tif, srcimg, cmp);
    TIFFClose(tif);
    return rc;
}

int savetif(const char *filename, imgdes *srcimg, int cmp)
{
    return savetifpage(filename, srcimg, cmp, -1);
}
