/*
 * Stand-in for the fingerprint module and its SDK library (the ZAZ* calls that BioAuthReg's
 * Declares load as "zazsdk"). Neither the module nor its library is on this machine: this
 * library keeps the module's state in memory (settings, template library, notepad, lamps) and
 * does the work on the images it is given. It is not the vendor's code.
 *
 * Settings, from the environment:
 *   ZAZ_LINK    where the module answers, read at each ZAZOpenDeviceEx: usb (mode 0, default),
 *               usb2 (mode 2), serial (mode 1, any port; it answers only at its own baud code,
 *               6 = 57600 at first), none.
 *   ZAZ_SENSOR  folder whose BMP files are touches of a finger, taken one a capture in name
 *               order and deleted (default: sensor, in the current directory).
 *
 * Build: gcc -O2 -shared -fPIC -o libzazsdk.so zazsdk.c -lX11
 */
#include <dirent.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <X11/Xlib.h>
#include <X11/Xutil.h>

#define IMG_W 256
#define IMG_H 288
#define IMG_SIZE (IMG_W * IMG_H)
#define LIB_SIZE 300
#define ROW_WORDS (IMG_W / 64)
#define BLOCK 16            /* block side for the contrast test */
#define MEAN_R 8            /* radius of the local mean that splits ridges from valleys */
#define SHIFT 8             /* largest offset, in pixels, tried when two templates are aligned */
#define MIN_OVERLAP (IMG_SIZE / 8)
#define PASS_SCORE 50

enum {
    ERR_OK = 0,
    ERR_COMM = 1,
    ERR_NO_FINGER = 2,
    ERR_FEATURES = 6,
    ERR_NOT_FOUND = 9,
    ERR_MERGE = 10,
    ERR_ADDRESS = 11,
    ERR_EMPTY = 12,
    ERR_PASSWORD = 19,
    ERR_PARAM = 26,
    ERR_FILE = 30,
    ERR_DEVICE = 31,
    ERR_DISPLAY = 32
};

/* A feature template: the ridge map of the image (1 where a pixel is darker than its
   neighbourhood) and the mask of pixels where that map can be trusted. */
typedef struct {
    int used;
    uint64_t ridge[IMG_H][ROW_WORDS];
    uint64_t mask[IMG_H][ROW_WORDS];
} tmpl_t;

enum { LINK_NONE, LINK_USB, LINK_USB2, LINK_SERIAL };

static int link_kind, open_handle, open_mode, open_baud, next_handle = 1;
static int module_baud = 6, packet_exp = 2, secur_level = 3;
static int finger_on;       /* the last capture took a touch: the finger lifts before the next */
static unsigned char image[IMG_SIZE];
static tmpl_t buffers[2], library[LIB_SIZE];
static unsigned char notepad[16][32];
static int lamp_red, lamp_green, buzzer;
static uint64_t shifted_ridge[2 * SHIFT + 1][IMG_H][ROW_WORDS];
static uint64_t shifted_mask[2 * SHIFT + 1][IMG_H][ROW_WORDS];

static int linked(int h)
{
    if (h == 0 || h != open_handle)
        return 0;
    switch (link_kind) {
    case LINK_USB: return open_mode == 0;
    case LINK_USB2: return open_mode == 2;
    case LINK_SERIAL: return open_mode == 1 && open_baud == module_baud;
    default: return 0;
    }
}

static tmpl_t *buffer(int id)
{
    return id == 1 || id == 2 ? &buffers[id - 1] : NULL;
}

int ZAZOpenDeviceEx(int *hHandle, int nDeviceType, int iCom, int iBaud, int nPackageSize, int iDevNum)
{
    const char *link = getenv("ZAZ_LINK");
    (void)iCom; (void)nPackageSize; (void)iDevNum;
    if (!link || !*link || !strcasecmp(link, "usb"))
        link_kind = LINK_USB;
    else if (!strcasecmp(link, "usb2"))
        link_kind = LINK_USB2;
    else if (!strcasecmp(link, "serial"))
        link_kind = LINK_SERIAL;
    else
        link_kind = LINK_NONE;
    if ((link_kind == LINK_USB && nDeviceType != 0) || (link_kind == LINK_USB2 && nDeviceType != 2)
        || (link_kind == LINK_SERIAL && nDeviceType != 1) || link_kind == LINK_NONE)
        return ERR_DEVICE;
    open_handle = next_handle++;
    open_mode = nDeviceType;
    open_baud = iBaud;
    hHandle[0] = open_handle;
    return ERR_OK;
}

int ZAZCloseDeviceEx(int hHandle)
{
    if (hHandle == 0 || hHandle != open_handle)
        return ERR_COMM;
    open_handle = 0;
    return ERR_OK;
}

int ZAZVfyPwd(int hHandle, int nAddr, const unsigned char *pPassword)
{
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    return pPassword[0] || pPassword[1] || pPassword[2] || pPassword[3] ? ERR_PASSWORD : ERR_OK;
}

char *ZAZErr2Str(int nErrCode)
{
    const char *s;
    char other[40];
    switch (nErrCode) {
    case ERR_OK: s = "Success"; break;
    case ERR_COMM: s = "Communication error: the module does not answer"; break;
    case ERR_NO_FINGER: s = "No finger on the sensor"; break;
    case ERR_FEATURES: s = "Too few features in the image"; break;
    case ERR_NOT_FOUND: s = "No matching finger found"; break;
    case ERR_MERGE: s = "The two fingerprints do not match: merge failed"; break;
    case ERR_ADDRESS: s = "Address is past the fingerprint library"; break;
    case ERR_EMPTY: s = "No template there"; break;
    case ERR_PASSWORD: s = "Wrong password"; break;
    case ERR_PARAM: s = "Value out of range"; break;
    case ERR_FILE: s = "File missing or not in the right format"; break;
    case ERR_DEVICE: s = "No module at this link"; break;
    case ERR_DISPLAY: s = "Cannot draw the image"; break;
    default:
        snprintf(other, sizeof other, "Unknown error %d", nErrCode);
        s = other;
    }
    return strdup(s);   /* the caller's marshaller frees it */
}

int ZAZReadInfPage(int hHandle, int nAddr, unsigned char *pInf)
{
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    memset(pInf, 0, 512);
    pInf[4] = LIB_SIZE >> 8; pInf[5] = LIB_SIZE & 0xFF;
    pInf[7] = secur_level;
    memset(pInf + 8, 0xFF, 4);
    pInf[13] = packet_exp;
    pInf[15] = module_baud;
    memcpy(pInf + 28, "STAND-IN", 8);
    memcpy(pInf + 36, "V1.00   ", 8);
    memcpy(pInf + 44, "VIRTUAL", 7);
    return ERR_OK;
}

int ZAZReadIndexTable(int hHandle, int nAddr, int nPage, unsigned char *pIndex)
{
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    if (nPage < 0 || nPage > 1)
        return ERR_PARAM;
    memset(pIndex, 0, 32);
    for (int i = 0; i < 256; i++) {
        int slot = nPage * 256 + i;
        if (slot < LIB_SIZE && library[slot].used)
            pIndex[i / 8] |= 1 << (i % 8);
    }
    return ERR_OK;
}

/* ---- BMP files: 8-bit grayscale, 256 x 288; 8-bit paletted, 24 and 32-bit files are read ---- */

static unsigned rd16(const unsigned char *p) { return p[0] | p[1] << 8; }
static uint32_t rd32(const unsigned char *p) { return p[0] | p[1] << 8 | p[2] << 16 | (uint32_t)p[3] << 24; }
static void wr16(unsigned char *p, unsigned v) { p[0] = v; p[1] = v >> 8; }
static void wr32(unsigned char *p, uint32_t v) { wr16(p, v & 0xFFFF); wr16(p + 2, v >> 16); }

static int read_bmp(const char *path, unsigned char *out)
{
    FILE *f = fopen(path, "rb");
    unsigned char *d;
    long n;
    int ok = 0;
    if (!f)
        return ERR_FILE;
    fseek(f, 0, SEEK_END);
    n = ftell(f);
    rewind(f);
    d = malloc(n > 0 ? n : 1);
    if (d && n >= 54 && fread(d, 1, n, f) == (size_t)n && d[0] == 'B' && d[1] == 'M') {
        uint32_t off = rd32(d + 10), hsize = rd32(d + 14);
        int32_t w = (int32_t)rd32(d + 18), h = (int32_t)rd32(d + 22);
        unsigned bpp = rd16(d + 28), comp = rd32(d + 30);
        int rows = h < 0 ? -h : h;
        long stride = ((long)w * bpp + 31) / 32 * 4;
        ok = w == IMG_W && rows == IMG_H && (bpp == 8 || bpp == 24 || bpp == 32) && comp == 0
            && hsize >= 40 && hsize < off && off + stride * rows <= n
            && (bpp != 8 || 14 + hsize + 1024 <= off || 14 + hsize + 4 * rd32(d + 46) <= off);
        for (int y = 0; ok && y < IMG_H; y++) {
            const unsigned char *row = d + off + stride * (h < 0 ? y : IMG_H - 1 - y);
            for (int x = 0; x < IMG_W; x++) {
                const unsigned char *bgr = bpp == 8 ? d + 14 + hsize + 4 * row[x] : row + x * (bpp / 8);
                out[y * IMG_W + x] = (bgr[2] * 299 + bgr[1] * 587 + bgr[0] * 114) / 1000;
            }
        }
    }
    free(d);
    fclose(f);
    return ok ? ERR_OK : ERR_FILE;
}

int ZAZImgData2BMP(const unsigned char *pImageData, const char *pFileName)
{
    unsigned char head[14 + 40 + 1024] = {0};
    FILE *f = fopen(pFileName, "wb");
    int ok;
    if (!f)
        return ERR_FILE;
    head[0] = 'B'; head[1] = 'M';
    wr32(head + 2, sizeof head + IMG_SIZE);
    wr32(head + 10, sizeof head);
    wr32(head + 14, 40);
    wr32(head + 18, IMG_W);
    wr32(head + 22, IMG_H);
    wr16(head + 26, 1);
    wr16(head + 28, 8);
    wr32(head + 34, IMG_SIZE);
    wr32(head + 46, 256);
    for (int i = 0; i < 256; i++)
        memset(head + 54 + 4 * i, i, 3);
    ok = fwrite(head, sizeof head, 1, f) == 1;
    for (int y = IMG_H - 1; ok && y >= 0; y--)   /* BMP rows run bottom to top */
        ok = fwrite(pImageData + y * IMG_W, IMG_W, 1, f) == 1;
    return fclose(f) == 0 && ok ? ERR_OK : ERR_FILE;
}

int ZAZGetImgDataFromBMP(int hHandle, const char *pFileName, unsigned char *pImageData, int *iImageLength)
{
    int err = read_bmp(pFileName, pImageData);
    (void)hHandle;
    if (err == ERR_OK)
        *iImageLength = IMG_SIZE;
    return err;
}

/* ---- The sensor ---- */

int ZAZGetImage(int hHandle, int nAddr)
{
    const char *dir = getenv("ZAZ_SENSOR");
    char first[1024] = "", path[2048];
    struct dirent *e;
    DIR *d;
    int err;
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    if (finger_on) {
        finger_on = 0;
        return ERR_NO_FINGER;
    }
    if (!dir || !*dir)
        dir = "sensor";
    d = opendir(dir);
    if (!d)
        return ERR_NO_FINGER;
    while ((e = readdir(d))) {
        size_t n = strlen(e->d_name);
        if (n > 4 && n < sizeof first && !strcasecmp(e->d_name + n - 4, ".bmp")
            && (!*first || strcmp(e->d_name, first) < 0))
            strcpy(first, e->d_name);
    }
    closedir(d);
    if (!*first)
        return ERR_NO_FINGER;
    snprintf(path, sizeof path, "%s/%s", dir, first);
    err = read_bmp(path, image);
    remove(path);
    finger_on = err == ERR_OK;
    return err;
}

int ZAZUpImage(int hHandle, int nAddr, unsigned char *pImageData, int *iImageLength)
{
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    memcpy(pImageData, image, IMG_SIZE);
    *iImageLength = IMG_SIZE;
    return ERR_OK;
}

int ZAZDownImage(int hHandle, int nAddr, const unsigned char *pImageData, int iLength)
{
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    if (iLength != IMG_SIZE)
        return ERR_PARAM;
    memcpy(image, pImageData, IMG_SIZE);
    return ERR_OK;
}

static int ignore_x_error(Display *dpy, XErrorEvent *e)
{
    (void)dpy; (void)e;
    return 0;
}

/* Draws the image, scaled to the window, into the X window that Mono's Control.Handle names. */
int ZAZShowFingerData(void *hWnd, const unsigned char *pImageData)
{
    Display *dpy = XOpenDisplay(NULL);
    XWindowAttributes wa;
    int (*old)(Display *, XErrorEvent *);
    int ok;
    if (!dpy)
        return ERR_DISPLAY;
    old = XSetErrorHandler(ignore_x_error);
    ok = hWnd && XGetWindowAttributes(dpy, (Window)hWnd, &wa) && (wa.depth == 24 || wa.depth == 32)
        && wa.width > 0 && wa.height > 0;
    if (ok) {
        uint32_t *px = malloc((size_t)wa.width * wa.height * 4);
        XImage *xi;
        GC gc;
        for (int y = 0; y < wa.height; y++)
            for (int x = 0; x < wa.width; x++) {
                uint32_t g = pImageData[(y * IMG_H / wa.height) * IMG_W + x * IMG_W / wa.width];
                px[y * wa.width + x] = g << 16 | g << 8 | g;
            }
        xi = XCreateImage(dpy, wa.visual, wa.depth, ZPixmap, 0, (char *)px, wa.width, wa.height, 32, 0);
        gc = XCreateGC(dpy, (Window)hWnd, 0, NULL);
        XPutImage(dpy, (Window)hWnd, gc, xi, 0, 0, 0, 0, wa.width, wa.height);
        XFreeGC(dpy, gc);
        XDestroyImage(xi);
    }
    XSync(dpy, False);
    XSetErrorHandler(old);
    XCloseDisplay(dpy);
    return ok ? ERR_OK : ERR_DISPLAY;
}

/* ---- Templates ---- */

static void set_bit(uint64_t *row, int x) { row[x / 64] |= (uint64_t)1 << (x % 64); }

/* Ridges are split from valleys by the mean of the pixel's neighbourhood. A pixel counts only in
   a 16 x 16 block with contrast, and only when it stands clearly off that mean. */
static int gen_template(const unsigned char *img, tmpl_t *t)
{
    static uint32_t sum[IMG_H + 1][IMG_W + 1];
    int valid = 0;
    memset(t, 0, sizeof *t);
    for (int y = 0; y < IMG_H; y++)
        for (int x = 0; x < IMG_W; x++)
            sum[y + 1][x + 1] = img[y * IMG_W + x] + sum[y][x + 1] + sum[y + 1][x] - sum[y][x];
    for (int by = 0; by < IMG_H; by += BLOCK)
        for (int bx = 0; bx < IMG_W; bx += BLOCK) {
            double s = 0, s2 = 0, sd;
            for (int y = by; y < by + BLOCK; y++)
                for (int x = bx; x < bx + BLOCK; x++) {
                    s += img[y * IMG_W + x];
                    s2 += img[y * IMG_W + x] * img[y * IMG_W + x];
                }
            s /= BLOCK * BLOCK;
            sd = s2 / (BLOCK * BLOCK) - s * s;
            if (sd < 15 * 15)
                continue;
            valid++;
            sd = __builtin_sqrt(sd);
            for (int y = by; y < by + BLOCK; y++)
                for (int x = bx; x < bx + BLOCK; x++) {
                    int y0 = y < MEAN_R ? 0 : y - MEAN_R, y1 = y + MEAN_R + 1 > IMG_H ? IMG_H : y + MEAN_R + 1;
                    int x0 = x < MEAN_R ? 0 : x - MEAN_R, x1 = x + MEAN_R + 1 > IMG_W ? IMG_W : x + MEAN_R + 1;
                    double mean = (double)(sum[y1][x1] - sum[y0][x1] - sum[y1][x0] + sum[y0][x0])
                        / ((y1 - y0) * (x1 - x0));
                    double v = img[y * IMG_W + x] - mean;
                    if (v < 0)
                        set_bit(t->ridge[y], x);
                    if (v > sd / 3 || v < -sd / 3)
                        set_bit(t->mask[y], x);
                }
        }
    if (valid * 4 < (IMG_W / BLOCK) * (IMG_H / BLOCK))
        return ERR_FEATURES;
    t->used = 1;
    return ERR_OK;
}

/* out bit x = in bit x + dx, zero outside the row */
static void shift_row(const uint64_t *in, int dx, uint64_t *out)
{
    for (int w = 0; w < ROW_WORDS; w++) {
        int bit = w * 64 + dx, iw = bit >= 0 ? bit / 64 : -((63 - bit) / 64), ib = bit - iw * 64;
        uint64_t lo = iw >= 0 && iw < ROW_WORDS ? in[iw] : 0;
        uint64_t hi = iw + 1 >= 0 && iw + 1 < ROW_WORDS ? in[iw + 1] : 0;
        out[w] = ib ? lo >> ib | hi << (64 - ib) : lo;
    }
}

/* Keeps the probe shifted by each horizontal offset, for score() */
static void prepare(const tmpl_t *probe)
{
    for (int dx = -SHIFT; dx <= SHIFT; dx++)
        for (int y = 0; y < IMG_H; y++) {
            shift_row(probe->ridge[y], dx, shifted_ridge[dx + SHIFT][y]);
            shift_row(probe->mask[y], dx, shifted_mask[dx + SHIFT][y]);
        }
}

/* Score 0-100 of t against the prepared probe at the best offset: how far the ridge maps agree
   beyond chance where both can be trusted. */
static int score(const tmpl_t *t, int *best_dx, int *best_dy)
{
    int best = 0;
    *best_dx = *best_dy = 0;
    for (int dy = -SHIFT; dy <= SHIFT; dy++)
        for (int dx = -SHIFT; dx <= SHIFT; dx++) {
            long agree = 0, total = 0;
            for (int y = dy < 0 ? -dy : 0; y < IMG_H && y + dy < IMG_H; y++)
                for (int w = 0; w < ROW_WORDS; w++) {
                    uint64_t m = t->mask[y][w] & shifted_mask[dx + SHIFT][y + dy][w];
                    total += __builtin_popcountll(m);
                    agree += __builtin_popcountll(~(t->ridge[y][w] ^ shifted_ridge[dx + SHIFT][y + dy][w]) & m);
                }
            if (total >= MIN_OVERLAP && (2 * agree - total) * 100 / total > best) {
                best = (2 * agree - total) * 100 / total;
                *best_dx = dx;
                *best_dy = dy;
            }
        }
    return best;
}

int ZAZGenChar(int hHandle, int nAddr, int iBufferID)
{
    tmpl_t *t = buffer(iBufferID);
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    if (!t)
        return ERR_PARAM;
    return gen_template(image, t);
}

int ZAZMatch(int hHandle, int nAddr, int *iScore)
{
    int dx, dy;
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    if (!buffers[0].used || !buffers[1].used)
        return ERR_EMPTY;
    prepare(&buffers[1]);
    *iScore = score(&buffers[0], &dx, &dy);
    return ERR_OK;
}

/* Merges buffer 2 into buffer 1: pixels where the two aligned touches disagree are dropped. */
int ZAZRegModule(int hHandle, int nAddr)
{
    int dx, dy;
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    if (!buffers[0].used || !buffers[1].used)
        return ERR_EMPTY;
    prepare(&buffers[1]);
    if (score(&buffers[0], &dx, &dy) <= PASS_SCORE)
        return ERR_MERGE;
    for (int y = 0; y < IMG_H; y++)
        for (int w = 0; w < ROW_WORDS; w++) {
            uint64_t m2 = 0, r2 = 0;
            if (y + dy >= 0 && y + dy < IMG_H) {
                m2 = shifted_mask[dx + SHIFT][y + dy][w];
                r2 = shifted_ridge[dx + SHIFT][y + dy][w];
            }
            buffers[0].mask[y][w] &= ~(m2 & (buffers[0].ridge[y][w] ^ r2));
        }
    return ERR_OK;
}

int ZAZStoreChar(int hHandle, int nAddr, int iBufferID, int iPageID)
{
    tmpl_t *t = buffer(iBufferID);
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    if (!t)
        return ERR_PARAM;
    if (iPageID < 0 || iPageID >= LIB_SIZE)
        return ERR_ADDRESS;
    if (!t->used)
        return ERR_EMPTY;
    library[iPageID] = *t;
    return ERR_OK;
}

int ZAZLoadChar(int hHandle, int nAddr, int iBufferID, int iPageID)
{
    tmpl_t *t = buffer(iBufferID);
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    if (!t)
        return ERR_PARAM;
    if (iPageID < 0 || iPageID >= LIB_SIZE)
        return ERR_ADDRESS;
    if (!library[iPageID].used)
        return ERR_EMPTY;
    *t = library[iPageID];
    return ERR_OK;
}

int ZAZHighSpeedSearch(int hHandle, int nAddr, int iBufferID, int iStartPage, int iPageNum, int *iMbAddress, int *iScore)
{
    tmpl_t *t = buffer(iBufferID);
    int best = -1, best_score = 0, dx, dy;
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    if (!t || iPageNum < 0)
        return ERR_PARAM;
    if (iStartPage < 0 || iStartPage >= LIB_SIZE)
        return ERR_ADDRESS;
    if (!t->used)
        return ERR_EMPTY;
    prepare(t);
    for (int i = iStartPage; i < LIB_SIZE && i - iStartPage < iPageNum; i++) {
        int s = library[i].used ? score(&library[i], &dx, &dy) : 0;
        if (s > best_score) {
            best_score = s;
            best = i;
        }
    }
    if (best < 0 || best_score <= PASS_SCORE)
        return ERR_NOT_FOUND;
    *iMbAddress = best;
    *iScore = best_score;
    return ERR_OK;
}

int ZAZDelChar(int hHandle, int nAddr, int iStartPageID, int nDelPageNum)
{
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    if (iStartPageID < 0 || nDelPageNum < 1 || iStartPageID + nDelPageNum > LIB_SIZE)
        return ERR_ADDRESS;
    for (int i = iStartPageID; i < iStartPageID + nDelPageNum; i++)
        library[i].used = 0;
    return ERR_OK;
}

int ZAZEmpty(int hHandle, int nAddr)
{
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    for (int i = 0; i < LIB_SIZE; i++)
        library[i].used = 0;
    return ERR_OK;
}

int ZAZTemplateNum(int hHandle, int nAddr, int *iMbNum)
{
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    *iMbNum = 0;
    for (int i = 0; i < LIB_SIZE; i++)
        *iMbNum += library[i].used;
    return ERR_OK;
}

/* A template file is the ridge map and the mask, as they are kept in memory. */
int ZAZUpChar2File(int hHandle, int nAddr, int iBufferID, const char *pFileName)
{
    tmpl_t *t = buffer(iBufferID);
    FILE *f;
    int ok;
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    if (!t)
        return ERR_PARAM;
    if (!t->used)
        return ERR_EMPTY;
    f = fopen(pFileName, "wb");
    if (!f)
        return ERR_FILE;
    ok = fwrite(t->ridge, sizeof t->ridge, 1, f) == 1 && fwrite(t->mask, sizeof t->mask, 1, f) == 1;
    return fclose(f) == 0 && ok ? ERR_OK : ERR_FILE;
}

int ZAZDownCharFromFile(int hHandle, int nAddr, int iBufferID, const char *pFileName)
{
    tmpl_t *t = buffer(iBufferID), in;
    FILE *f;
    int ok;
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    if (!t)
        return ERR_PARAM;
    f = fopen(pFileName, "rb");
    if (!f)
        return ERR_FILE;
    ok = fread(in.ridge, sizeof in.ridge, 1, f) == 1 && fread(in.mask, sizeof in.mask, 1, f) == 1;
    fclose(f);
    if (!ok)
        return ERR_FILE;
    in.used = 1;
    *t = in;
    return ERR_OK;
}

int ZAZSetledsound(int hHandle, int nAddr, int nCode1, int nCode2, int nCode3, int nCode4, int nCode5)
{
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    fprintf(stderr, "zazsdk stand-in: no lamp here; ZAZSetledsound was told %02X %02X %02X %02X %02X\n",
            nCode1, nCode2, nCode3, nCode4, nCode5);
    return ERR_OK;
}

/* ---- Settings, notepad, random data, lamps and buzzer ---- */

static int set_setting(int hHandle, int value, int lowest, int highest, int *setting)
{
    if (!linked(hHandle))
        return ERR_COMM;
    if (value < lowest || value > highest)
        return ERR_PARAM;
    *setting = value;
    return ERR_OK;
}

/* The reply still goes out at the old rate; after it the module answers only at the new code. */
int ZAZSetBaud(int hHandle, int nAddr, int nBaudNum)
{
    (void)nAddr;
    return set_setting(hHandle, nBaudNum, 1, 12, &module_baud);
}

int ZAZSetPacketSize(int hHandle, int nAddr, int nSize)
{
    (void)nAddr;
    return set_setting(hHandle, nSize, 0, 3, &packet_exp);
}

int ZAZSetSecurLevel(int hHandle, int nAddr, int nLevel)
{
    (void)nAddr;
    return set_setting(hHandle, nLevel, 1, 5, &secur_level);
}

int ZAZReadNotepad(int hHandle, int nAddr, int nPage, unsigned char *pContent)
{
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    if (nPage < 0 || nPage > 15)
        return ERR_PARAM;
    memcpy(pContent, notepad[nPage], 32);
    return ERR_OK;
}

int ZAZWriteNotepad(int hHandle, int nAddr, int nPage, const unsigned char *pContent)
{
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    if (nPage < 0 || nPage > 15)
        return ERR_PARAM;
    memcpy(notepad[nPage], pContent, 32);
    return ERR_OK;
}

int ZAZGetRandomData(int hHandle, int nAddr, unsigned char *pRandom)
{
    FILE *f;
    int ok;
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    f = fopen("/dev/urandom", "rb");
    ok = f && fread(pRandom, 4, 1, f) == 1;
    if (f)
        fclose(f);
    return ok ? ERR_OK : ERR_COMM;
}

/* Line 4 is the red lamp and line 3 the green one (0 lights it, 1 puts it out), line 5 the
   buzzer (1 on, 0 off). */
int ZAZDoUserDefine(int hHandle, int nAddr, int nLine, int nValue)
{
    int *state, on;
    const char *name;
    (void)nAddr;
    if (!linked(hHandle))
        return ERR_COMM;
    if (nValue != 0 && nValue != 1)
        return ERR_PARAM;
    switch (nLine) {
    case 3: state = &lamp_green; name = "green lamp"; on = !nValue; break;
    case 4: state = &lamp_red; name = "red lamp"; on = !nValue; break;
    case 5: state = &buzzer; name = "buzzer"; on = nValue; break;
    default: return ERR_PARAM;
    }
    if (*state != on)
        fprintf(stderr, "zazsdk stand-in: %s %s\n", name, on ? "on" : "off");
    *state = on;
    return ERR_OK;
}
