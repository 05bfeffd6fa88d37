/* Stand-in for VISP_200.DLL, the programs' file library (Windows only, not here): it reads
   Motorola S-record and Intel HEX program files into a buffer (MakeBuf) and splits one into
   S-record files by address area (AutoDivide2). Also stands in for WINMM's timeGetTime and for
   the helper-module DLLs DLL1653F_*.dll that 001 loads; the real modules are unit firmware,
   so each gives a small blank placeholder module. */
#include <stdint.h>
#include <stdio.h>
#include <string.h>
#include <ctype.h>
#include <time.h>
#include <iconv.h>

/* TestDLL: frmUpDate_Load calls it to see the library load; answers 0. */
int16_t TestDLL(void) { return 0; }

void ClrBuf(uint8_t *buf, int32_t cnt, int32_t dat) { if (cnt > 0) memset(buf, dat, cnt); }

/* Milliseconds since the machine started, wrapping like the Windows call. */
int32_t timeGetTime(void)
{
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    return (int32_t)(uint32_t)(t.tv_sec * 1000 + t.tv_nsec / 1000000);
}

static void blank_module(uint8_t *buf, int16_t *size, int16_t *ver)
{
    memset(buf, 0xFF, 256);
    *size = 256;
    *ver = 0;
}
void DLL1653F_M95110(uint8_t *b, int16_t *s, int16_t *v) { blank_module(b, s, v); }
void DLL1653F_M95110_FFB000(uint8_t *b, int16_t *s, int16_t *v) { blank_module(b, s, v); }
void DLL1653F_S1D(uint8_t *b, int16_t *s, int16_t *v) { blank_module(b, s, v); }
void DLL1653F_S1D_FFB000(uint8_t *b, int16_t *s, int16_t *v) { blank_module(b, s, v); }

/* The callers hand Windows paths: a drive letter is dropped and '\' becomes '/'. */
static FILE *open_win(const char *path, const char *mode)
{
    char p[1024];
    size_t n = 0;
    if (isalpha((unsigned char)path[0]) && path[1] == ':') path += 2;
    for (; *path && n < sizeof p - 1; path++) p[n++] = *path == '\\' ? '/' : *path;
    p[n] = 0;
    return fopen(p, mode);
}

/* Codes the callers map to their messages. */
enum { R_OK = 0, R_NOFILE = -1, R_SUM = 1, R_RANGE = 2, R_DATA = 3, R_OPEN = -2, R_WRITE = -3 };

typedef int (*put_fn)(void *ctx, uint32_t adr, const uint8_t *d, int n);

/* Reads an S-record or Intel HEX file line by line and hands each data record to put.
   *line ends as the last line read, which on an error is the line at fault. */
static int read_records(const char *path, put_fn put, void *ctx, int32_t *line)
{
    char s[1100];
    uint8_t b[550];
    uint32_t base = 0, adr;
    int rc = R_OK;
    FILE *f = open_win(path, "r");

    *line = 0;
    if (!f) return R_NOFILE;
    while (rc == R_OK && fgets(s, sizeof s, f)) {
        int len = (int)strcspn(s, "\r\n"), hex = s[0] == ':', i, n, sum = 0, alen;
        (*line)++;
        if (len == 0) continue;
        if (!hex && s[0] != 'S') { rc = R_DATA; break; }
        for (n = 0, i = hex ? 1 : 2; i + 1 < len; i += 2, n++) {
            if (!isxdigit((unsigned char)s[i]) || !isxdigit((unsigned char)s[i + 1])) break;
            sscanf(s + i, "%2hhx", &b[n]);
            sum += b[n];
        }
        if (i != len) { rc = R_DATA; break; }
        if (hex) {
            if (n < 5 || n != b[0] + 5) { rc = R_DATA; break; }
            if (sum & 0xFF) { rc = R_SUM; break; }
            switch (b[3]) {
            case 0: rc = put(ctx, base + (b[1] << 8 | b[2]), b + 4, b[0]); break;
            case 1: goto done;
            case 2: base = (uint32_t)(b[4] << 8 | b[5]) << 4; break;
            case 4: base = (uint32_t)(b[4] << 8 | b[5]) << 16; break;
            case 3: case 5: break;
            default: rc = R_DATA;
            }
        } else {
            if (n < 3 || n != b[0] + 1) { rc = R_DATA; break; }
            if ((sum & 0xFF) != 0xFF) { rc = R_SUM; break; }
            if (s[1] == '0' || (s[1] >= '5' && s[1] <= '9')) continue;
            if (s[1] < '1' || s[1] > '3' || n < s[1] - '0' + 3) { rc = R_DATA; break; }
            alen = s[1] - '0' + 1;
            for (adr = 0, i = 1; i <= alen; i++) adr = adr << 8 | b[i];
            rc = put(ctx, adr, b + 1 + alen, n - 2 - alen);
        }
    }
done:
    fclose(f);
    return rc;
}

/* One window of a buffer: addresses off .. off+len-1 go to buf[address - off]. */
typedef struct { uint8_t *buf; uint32_t off, len; int any; uint32_t lo, hi; } area_t;

static int put_in(area_t *a, uint32_t adr, uint8_t d)
{
    uint32_t x = adr - a->off;
    if (x >= a->len) return 0;
    a->buf[x] = d;
    if (!a->any || x < a->lo) a->lo = x;
    if (!a->any || x > a->hi) a->hi = x;
    a->any = 1;
    return 1;
}

typedef struct { area_t a; int range; } window_t;

static int put_window(void *ctx, uint32_t adr, const uint8_t *d, int n)
{
    window_t *w = ctx;
    for (int i = 0; i < n; i++)
        if (!put_in(&w->a, adr + i, d[i]) && w->range) return R_RANGE;
    return R_OK;
}

/* MakeBuf: reads filename into buf for the addresses offset .. offset+size-1. With rangeError 1
   data outside them is an error (2), with 0 it is skipped. endadr is the last index written,
   startadr the lowest address written (as a 32-bit signed value, as the callers keep addresses),
   lineno the line read last. bytetype is not needed to read these formats. */
int16_t MakeBuf(uint8_t *buf, const char *filename, int32_t *endadr, int32_t bytetype,
                int32_t *lineno, int32_t size, int32_t offset, int64_t *startadr, int16_t rangeError)
{
    window_t w = { { buf, (uint32_t)offset, size > 0 ? (uint32_t)size : 0, 0, 0, 0 }, rangeError };
    int rc = read_records(filename, put_window, &w, lineno);
    (void)bytetype;
    *endadr = w.a.any ? (int32_t)w.a.hi : 0;
    if (w.a.any) *startadr = (int32_t)(w.a.off + w.a.lo);
    return (int16_t)rc;
}

typedef struct { area_t a[5]; int n; } areas_t;

static int put_areas(void *ctx, uint32_t adr, const uint8_t *d, int n)
{
    areas_t *s = ctx;
    for (int i = 0; i < n; i++) {
        int hit = 0;
        for (int k = 0; k < s->n; k++) hit |= put_in(&s->a[k], adr + i, d[i]);
        if (!hit) return R_RANGE;
    }
    return R_OK;
}

/* Writes the bytes of one area from its first to its last written address as S-records. */
static int write_area(const char *path, const area_t *a)
{
    FILE *f = open_win(path, "w");
    uint32_t x, last = a->off + a->hi;
    int alen = last <= 0xFFFF ? 2 : last <= 0xFFFFFF ? 3 : 4;

    if (!f) return R_OPEN;
    fputs("S0030000FC\r\n", f);
    for (x = a->lo; a->any && x <= a->hi; x += 32) {
        uint32_t adr = a->off + x;
        int n = a->hi - x + 1 < 32 ? (int)(a->hi - x + 1) : 32, sum = n + alen + 1, i;
        fprintf(f, "S%d%02X", alen - 1, n + alen + 1);
        for (i = alen - 1; i >= 0; i--) { fprintf(f, "%02X", adr >> 8 * i & 0xFF); sum += adr >> 8 * i & 0xFF; }
        for (i = 0; i < n; i++) { fprintf(f, "%02X", a->buf[x + i]); sum += a->buf[x + i]; }
        fprintf(f, "%02X\r\n", ~sum & 0xFF);
    }
    fprintf(f, "S%d%02X%0*X%02X\r\n", 11 - alen, alen + 1, alen * 2, 0, (~(alen + 1)) & 0xFF);
    return ferror(f) | fclose(f) ? R_WRITE : R_OK;
}

/* A path from a 512-byte slot of buf0, in code page 932, as UTF-8. */
static void slot_path(const uint8_t *slot, char *out, size_t outsz)
{
    char in[512], *ip = in, *op = out;
    size_t n = strnlen((const char *)slot, sizeof in - 1), il = n, ol = outsz - 1;
    iconv_t cd = iconv_open("UTF-8", "CP932");

    memcpy(in, slot, n);
    if (cd == (iconv_t)-1 || iconv(cd, &ip, &il, &op, &ol) == (size_t)-1) {
        memcpy(out, in, n);
        op = out + n;
    }
    *op = 0;
    if (cd != (iconv_t)-1) iconv_close(cd);
}

/* AutoDivide2: buf0 holds the source path at 0 and the output paths of areas 0..4 at 512,
   1024, .. 2560. Each of the first divnum areas (adrN, sizN) is built in bufN (sizeN bytes,
   filled with dat) and written to its file. Returns 0, or -1 no source, 1 checksum error,
   2 data outside every area, 3 a line that is no record (lineno the line), -2 an output file
   that can't be made, -3 a write error. divnum ends as the areas that held data, div_flg as
   the files written. */
int16_t AutoDivide2(uint8_t *buf0, int32_t size0, int32_t adr0, int32_t siz0,
                    uint8_t *buf1, int32_t size1, int32_t adr1, int32_t siz1,
                    uint8_t *buf2, int32_t size2, int32_t adr2, int32_t siz2,
                    uint8_t *buf3, int32_t size3, int32_t adr3, int32_t siz3,
                    uint8_t *buf4, int32_t size4, int32_t adr4, int32_t siz4,
                    int32_t *lineno, int32_t *divnum, int32_t *div_flg, int32_t dat)
{
    uint8_t *bufs[5] = { buf0, buf1, buf2, buf3, buf4 };
    int32_t sizes[5] = { size0, size1, size2, size3, size4 };
    int32_t adrs[5] = { adr0, adr1, adr2, adr3, adr4 }, sizs[5] = { siz0, siz1, siz2, siz3, siz4 };
    char path[6][1024];
    areas_t s;
    int i, rc, used = 0;

    for (i = 0; i < 6; i++) slot_path(buf0 + 512 * i, path[i], sizeof path[i]);
    s.n = *divnum < 0 ? 0 : *divnum > 5 ? 5 : *divnum;
    for (i = 0; i < s.n; i++) {
        int32_t len = sizs[i] < sizes[i] ? sizs[i] : sizes[i];
        area_t a = { bufs[i], (uint32_t)adrs[i], len > 0 ? (uint32_t)len : 0, 0, 0, 0 };
        s.a[i] = a;
        ClrBuf(bufs[i], len, dat);
    }
    *div_flg = 0;
    rc = read_records(path[0], put_areas, &s, lineno);
    if (rc) return (int16_t)rc;
    for (i = 0; i < s.n; i++) {
        if ((rc = write_area(path[i + 1], &s.a[i])) != R_OK) return (int16_t)rc;
        ++*div_flg;
        used += s.a[i].any;
    }
    *divnum = used;
    return R_OK;
}
