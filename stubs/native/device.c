/* Stand-in for the programmer unit and the Windows parts that reach it: setupapi.dll (SetupDi*),
   winusb.dll (WinUsb_*) and kernel32's CreateFile/CreateFileA, ReadFile, WriteFile, CloseHandle
   and GetLastError, as 001 and 002 call them. No unit exists here: up to four stand-in units
   answer the commands that 001 and 002 send, as their code expects. A unit returns what was
   written to it and holds no firmware. Settings (ISPSTUB_*) are in the README. */
#include <errno.h>
#include <pthread.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <unistd.h>

#define ERROR_FILE_NOT_FOUND 2
#define ERROR_INVALID_HANDLE 6
#define ERROR_INVALID_PARAMETER 87
#define ERROR_SEM_TIMEOUT 121
#define ERROR_INSUFFICIENT_BUFFER 122
#define ERROR_NO_MORE_ITEMS 259
#define ERROR_INVALID_USER_BUFFER 1784

#define MAXUNITS 4
#define H_FILE 0x51A0000 /* handle values: base + (sequence << 4) + (legacy << 3) + unit */
#define H_USB 0x7A10000
#define H_SET 0x5E70000  /* device information set: base + number of units listed */
#define MAX_WAIT_MS 3000

/* {11333A37-895E-4eec-9EF6-716705524A02} as a Guid lies in memory */
static const uint8_t GUID[16] = {0x37, 0x3A, 0x33, 0x11, 0x5E, 0x89, 0xEC, 0x4E,
                                 0x9E, 0xF6, 0x71, 0x67, 0x05, 0x52, 0x4A, 0x02};
static const char *SERIAL[MAXUNITS] = {"STUB00030", "STUB00010", "STUB00040", "STUB00020"};

enum { IDLE, LOAD, PAGE, AREA, AREA_BACK, FPGA_BACK, THRU_VERIFY, THRU_SEND, THRU_RECV };

typedef struct pkt { struct pkt *next; size_t len, pos; uint8_t d[]; } pkt;
typedef struct blob { struct blob *next; char name[16]; size_t len; uint8_t d[]; } blob;
typedef struct {
    pkt *head, *tail;     /* replies queued on the IN pipe, one packet each */
    int state, want_data; /* want_data: the packet after a 60 header is data */
    int r_pending;        /* a helper upload or an area is done: the next idle read gets 'R' */
    int load, thru, page; /* LOAD: 'X' FPGA or 'U' helper; PAGE: THRU or page number */
    unsigned sum;
    uint8_t *buf;         /* bytes received, or the stored bytes being sent back */
    size_t len, cap, pos, size;
    size_t skip;          /* THRU: the header before what the target's flash holds */
    uint32_t start;
    uint32_t pol[3][8];   /* pipe policies of pipes 0, OUT, IN */
} unit;

static unit units[MAXUNITS];
static blob *mem[MAXUNITS]; /* what a unit stores when ISPSTUB_DIR is not set */
static pthread_mutex_t mu = PTHREAD_MUTEX_INITIALIZER;
static unsigned seq;
static __thread int last_error;

static int fail(int code) { last_error = code; errno = code; return 0; }
static int ok(void) { last_error = 0; errno = 0; return 1; }

static const char *env(const char *name, const char *def)
{
    const char *s = getenv(name);
    return s && *s ? s : def;
}
static int n_units(void)
{
    int n = atoi(env("ISPSTUB_UNITS", "1"));
    return n < 0 ? 0 : n > MAXUNITS ? MAXUNITS : n;
}
static int legacy(void) { return strcmp(env("ISPSTUB_DRIVER", "winusb"), "legacy") == 0; }
static int vercode(void) { return atoi(env("ISPSTUB_VERCODE", "13")); }
static int nslots(void) { return vercode() >= 13 ? 64 : 128; }
static int fails(const char *what) /* ISPSTUB_FAIL: a comma list of what the unit gets wrong */
{
    char list[256], item[32];
    snprintf(list, sizeof list, ",%s,", env("ISPSTUB_FAIL", ""));
    snprintf(item, sizeof item, ",%s,", what);
    return strstr(list, item) != NULL;
}

static void logx(int i, const char *what, const uint8_t *d, size_t n)
{
    const char *path = env("ISPSTUB_LOG", NULL);
    FILE *f = path ? fopen(path, "a") : NULL;
    if (!f) return;
    fprintf(f, "unit%d %s", i + 1, what);
    if (d) {
        fprintf(f, " %zu:", n);
        for (size_t k = 0; k < n; k++) fprintf(f, " %02X", d[k]);
    }
    fputc('\n', f);
    fclose(f);
}

/* ---- what a unit stores: files under ISPSTUB_DIR/unitN, else memory ---- */
static int path_of(int i, const char *name, char *p, size_t size, int make)
{
    const char *dir = env("ISPSTUB_DIR", NULL);
    if (!dir) return 0;
    snprintf(p, size, "%s/unit%d", dir, i + 1);
    if (make) { mkdir(dir, 0777); mkdir(p, 0777); }
    snprintf(p, size, "%s/unit%d/%s", dir, i + 1, name);
    return 1;
}
static uint8_t *get(int i, const char *name, size_t *len)
{
    char p[4096];
    uint8_t *d = NULL;
    *len = 0;
    if (path_of(i, name, p, sizeof p, 0)) {
        FILE *f = fopen(p, "rb");
        if (!f) return NULL;
        fseek(f, 0, SEEK_END);
        long n = ftell(f);
        fseek(f, 0, SEEK_SET);
        d = malloc(n + 1);
        *len = fread(d, 1, n, f);
        fclose(f);
        return d;
    }
    for (blob *b = mem[i]; b; b = b->next)
        if (strcmp(b->name, name) == 0) {
            d = malloc(b->len + 1);
            memcpy(d, b->d, b->len);
            *len = b->len;
        }
    return d;
}
static void del(int i, const char *name)
{
    char p[4096];
    if (path_of(i, name, p, sizeof p, 0)) { unlink(p); return; }
    for (blob **b = &mem[i]; *b; b = &(*b)->next)
        if (strcmp((*b)->name, name) == 0) {
            blob *x = *b;
            *b = x->next;
            free(x);
            return;
        }
}
static int put(int i, const char *name, const uint8_t *d, size_t len)
{
    char p[4096];
    if (path_of(i, name, p, sizeof p, 1)) {
        FILE *f = fopen(p, "wb");
        if (!f) return 0;
        size_t w = fwrite(d, 1, len, f);
        return (fclose(f) == 0) & (w == len);
    }
    del(i, name);
    blob *b = malloc(sizeof *b + len);
    snprintf(b->name, sizeof b->name, "%s", name);
    memcpy(b->d, d, len);
    b->len = len;
    b->next = mem[i];
    mem[i] = b;
    return 1;
}
static void get_fixed(int i, const char *name, uint8_t *d, size_t len)
{
    size_t n;
    uint8_t *s = get(i, name, &n);
    memset(d, 0, len);
    if (s) memcpy(d, s, n < len ? n : len);
    free(s);
}

/* ---- the unit ---- */
static void reply(unit *u, const void *d, size_t n)
{
    pkt *p = malloc(sizeof *p + n);
    memcpy(p->d, d, n);
    p->len = n;
    p->pos = 0;
    p->next = NULL;
    if (u->tail) u->tail->next = p; else u->head = p;
    u->tail = p;
}
static void reply4(unit *u, uint8_t a, uint8_t b)
{
    uint8_t r[4] = {a, b, 0, 0};
    reply(u, r, 4);
}
static void status(unit *u, uint8_t code) { reply4(u, 6, code); }
static void flush(unit *u)
{
    while (u->head) { pkt *p = u->head; u->head = p->next; free(p); }
    u->tail = NULL;
}
static void reset(unit *u)
{
    flush(u);
    u->state = IDLE;
    u->want_data = u->r_pending = 0;
    u->len = 0;
    memset(u->pol, 0, sizeof u->pol);
}
static void take(unit *u, const uint8_t *d, size_t n)
{
    if (u->len + n > u->cap) {
        u->cap = (u->len + n) * 2;
        u->buf = realloc(u->buf, u->cap);
    }
    memcpy(u->buf + u->len, d, n);
    u->len += n;
}
static void load(unit *u, int i, const char *name) /* the stored bytes become the buffer */
{
    size_t n;
    uint8_t *d = get(i, name, &n);
    u->len = 0;
    if (d) take(u, d, n);
    free(d);
}
static void block(unit *u, size_t pos, size_t n) /* n stored bytes from pos, &HFF past the end */
{
    uint8_t b[128];
    for (size_t k = 0; k < n; k++) b[k] = pos + k < u->len ? u->buf[pos + k] : 0xFF;
    reply(u, b, n);
}
static void thru_round(unit *u)
{
    uint8_t h[4] = {0x60, 0, 0x14, 0x20};
    reply(u, h, 4);
    block(u, u->pos, 64);
    block(u, u->pos + 64, 64);
    u->pos += 128;
}
static uint32_t be32(const uint8_t *p) { return (uint32_t)p[0] << 24 | p[1] << 16 | p[2] << 8 | p[3]; }

static void version(unit *u)
{
    uint8_t r[27] = {0};
    char t[32];
    const char *rev = env("ISPSTUB_REVISION", "0000BB00");
    size_t rl = strlen(rev) < 8 ? strlen(rev) : 8;
    snprintf(t, sizeof t, "STAND-IN  V%-4.4s  ", env("ISPSTUB_VERSION", "2.40"));
    memcpy(r, t, 17);
    memset(r + 18, '0', 8);
    memcpy(r + 26 - rl, rev, rl);
    reply(u, r, 27);
}

static void free_page(uint8_t *slots, int page) /* frees the page's slots */
{
    for (int s = 0; s < 128; s++)
        if (slots[2 * s] == 0 && slots[2 * s + 1] == page + 1) slots[2 * s + 1] = 0;
}
static void store_page(unit *u, int i)
{
    uint8_t slots[256];
    char name[16];
    int ns = nslots(), need, avail = 0;
    size_t n = u->len < u->size ? u->len : u->size, slot = (ns == 64 ? 128 : 64) * 1024;
    get_fixed(i, "slots", slots, sizeof slots);
    free_page(slots, u->page);
    need = n ? (int)((n + slot - 1) / slot) : 1;
    for (int s = 0; s < ns; s++) avail += slots[2 * s] == 0 && slots[2 * s + 1] == 0;
    if (avail < need) { status(u, 0x81); return; }
    for (int s = 0; s < ns && need; s++)
        if (slots[2 * s] == 0 && slots[2 * s + 1] == 0) { slots[2 * s + 1] = u->page + 1; need--; }
    snprintf(name, sizeof name, "page%02d", u->page);
    status(u, put(i, name, u->buf, n) && put(i, "slots", slots, sizeof slots) ? 0 : 1);
}
static void erase(unit *u, int i, int page) /* page < 0: every page */
{
    uint8_t slots[256];
    char name[16];
    get_fixed(i, "slots", slots, sizeof slots);
    for (int p = 0; p < 256; p++)
        if (page < 0 || p == page) {
            snprintf(name, sizeof name, "page%02d", p);
            del(i, name);
            free_page(slots, p);
        }
    status(u, put(i, "slots", slots, sizeof slots) ? 0 : 1);
}
static void verify_page(unit *u, int i, int page)
{
    char name[16];
    uint8_t end[4] = {0xE0, 0, 0, 0};
    snprintf(name, sizeof name, "page%02d", page);
    load(u, i, name);
    status(u, 0);
    for (size_t pos = 0, k; pos < u->len; pos += k) {
        size_t rest = u->len - pos;
        k = rest < 128 ? rest : 128;
        if (rest > k && rest - k < 5) k -= 5 - (rest - k); /* a read under 5 bytes is status */
        block(u, pos, k);
    }
    reply(u, end, 4);
}

static void unit_write(int i, const uint8_t *d, size_t n)
{
    unit *u = &units[i];
    uint8_t c = d[0], s[256], t[32];
    if (u->want_data) {
        u->want_data = 0;
        if (u->state == THRU_RECV) { /* in-unit compare of THRU data */
            int same = u->pos + n <= u->len && memcmp(u->buf + u->pos, d, n) == 0;
            u->pos += n;
            status(u, same ? 0 : 1);
            return;
        }
        take(u, d, n);
        for (size_t k = 0; k < n; k++) u->sum += d[k];
        status(u, 0);
        return;
    }
    switch (u->state) {
    case AREA: /* 001: 64-byte blocks, then 'V' */
        if (n == 1 && c == 'V') {
            snprintf((char *)t, sizeof t, "area%06X", u->start);
            put(i, (char *)t, u->buf, fails((char *)t) ? 0 : u->len);
            load(u, i, (char *)t);
            reply(u, "V", 1);
            u->pos = 0;
            block(u, 0, 64);
            u->state = AREA_BACK;
        } else {
            take(u, d, n);
            reply(u, "O", 1);
        }
        return;
    case AREA_BACK:
        if (c == 'O') { u->pos += 64; block(u, u->pos, 64); return; }
        u->state = IDLE;
        u->r_pending = c == 'E';
        return;
    case FPGA_BACK:
        if (c == 6 && (u->pos += 64) < u->size) { block(u, u->pos, 64); return; }
        u->state = IDLE;
        return;
    case THRU_SEND:
        if (c == 'O') { thru_round(u); return; }
        u->state = IDLE;
        return;
    }
    u->r_pending = 0;
    switch (c) {
    case 0x60: /* header of a data packet */
        u->want_data = 1;
        if (u->state == THRU_VERIFY) u->state = THRU_RECV;
        return;
    case 0xE0: /* end of a transfer */
        if (u->state == LOAD) {
            int good = ((u->sum + (n > 1 ? d[1] : 0)) & 0xFF) == 0;
            if (good && u->load == 'X') put(i, "fpga", u->buf, u->len);
            u->r_pending = good && u->load == 'U';
            reply4(u, good ? 6 : 0xFF, 0);
        } else if (u->state == PAGE && u->thru) {
            status(u, put(i, "thru", u->buf, u->len) ? 0 : 1);
        } else if (u->state == PAGE) {
            store_page(u, i);
        } else {
            status(u, 0);
        }
        u->state = IDLE;
        return;
    case 'V': case 'X': case 'U': /* 001: FPGA write or helper upload, + size */
        if (n < 5) break;
        u->state = LOAD;
        u->load = c == 'U' ? 'U' : 'X';
        u->len = u->sum = 0;
        reply4(u, 6, 0);
        return;
    case 'W': /* 001: FPGA read-back, + size */
        if (n < 5) break;
        u->size = be32(d + 1);
        load(u, i, "fpga");
        reply4(u, 6, 0);
        u->pos = 0;
        block(u, 0, 64);
        u->state = FPGA_BACK;
        return;
    case 'O': /* 001: area write, + start + end block + 2 */
        if (n < 9) break;
        u->start = be32(d + 1);
        u->len = 0;
        u->state = AREA;
        reply(u, "S", 1);
        return;
    case 'L':
        if (!fails("L")) reply(u, "L", 1);
        return;
    case 0xEE:
        version(u);
        return;
    case 0xEF:
        if (vercode() <= 10) reply4(u, 22, 0); else status(u, vercode());
        return;
    case 0xC0:
        get_fixed(i, "serial", s, 9);
        reply(u, s[0] ? (const void *)s : SERIAL[i], 9);
        return;
    case 0xC1:
        if (n < 10) break;
        status(u, put(i, "serial", d + 1, 9) ? 0 : 2);
        return;
    case 0xF2:
        get_fixed(i, "setup", s, 16);
        reply(u, s, 16);
        return;
    case 0xF4: /* packet bytes 1-6 are setup bytes 0-5, bytes 7-15 stay at 7-15: Form_SETUP reads them so */
        get_fixed(i, "setup", s, 16);
        for (int k = 1; k < n && k < 16; k++) s[k < 7 ? k - 1 : k] = d[k];
        status(u, put(i, "setup", s, 16) ? 0 : 2);
        return;
    case 0xFA:
        get_fixed(i, "slots", s, 256);
        reply(u, s + 2 * (n > 1 ? d[1] % 128 : 0), 2);
        return;
    case 0x22:
        put(i, "date", d + 1, n - 1);
        reply4(u, 6, 0);
        return;
    case 0xDD:
        status(u, 0);
        return;
    case 0xDE:
        erase(u, i, -1);
        return;
    case 0x20:
        if (n < 3) break;
        erase(u, i, d[2]);
        return;
    case 0x30: case 0x80: /* page / THRU parameters 1: the size is at 41-44 */
        if (n < 45) break;
        u->state = PAGE;
        u->thru = c == 0x80;
        u->page = d[2];
        u->size = (size_t)be32(d + 41) + 1;
        u->len = 0;
        status(u, 0);
        return;
    case 0x31: case 0x81: /* parameters 2: byte 24 the CPU kind, byte 14 its type */
        if (n < 25) break;
        /* frmTx's THRU verify starts past a header of &H100 for ST (71, 72), uPD FlowE (45),
           Nuvoton M4xx (112), RA (36, 37) and RV40F type 194 (34, 35) */
        u->skip = (d[24] == 71 || d[24] == 72 || d[24] == 45 || d[24] == 112 || d[24] == 36 || d[24] == 37 ||
                   ((d[24] == 34 || d[24] == 35) && d[14] == 194)) ? 0x100 : 0;
        status(u, 0);
        return;
    case 0x40: case 0x42:
        if (n < 5) break;
        if (d[4] == 1) { /* THRU: the unit sends rounds, or the host sends the data again */
            load(u, i, "thru");
            u->pos = u->skip;
            u->state = THRU_VERIFY;
            status(u, 0);
        } else {
            verify_page(u, i, d[2]);
        }
        return;
    case 0x06: case 0xD0: /* ACK, cancel: no answer */
        u->state = IDLE;
        return;
    }
    reply4(u, 22, 0); /* NAK */
}

/* a read gets the first queued packet (or its rest), up to n bytes; 0 with nothing queued */
static size_t unit_read(int i, uint8_t *buf, size_t n)
{
    unit *u = &units[i];
    pkt *p;
    size_t k;
    if (!u->head && u->r_pending) { reply(u, "R", 1); u->r_pending = 0; }
    if (!u->head && u->state == THRU_VERIFY) { thru_round(u); u->state = THRU_SEND; }
    if (!(p = u->head)) return 0;
    k = p->len - p->pos < n ? p->len - p->pos : n;
    memcpy(buf, p->d + p->pos, k);
    if ((p->pos += k) == p->len) {
        u->head = p->next;
        if (!u->head) u->tail = NULL;
        free(p);
    }
    return k;
}

/* ---- handles and paths ---- */
static intptr_t make_handle(intptr_t base, int i, int leg)
{
    seq = (seq + 1) & 0xFFFF;
    return base + ((intptr_t)seq << 4) + (leg << 3) + i;
}
static int handle_unit(intptr_t base, intptr_t h, int leg)
{
    if (h < base || h >= base + (0x10000 << 4) || ((h >> 3) & 1) != leg || (h & 7) >= MAXUNITS)
        return -1;
    return h & 7;
}
static void device_path(int i, char *p, size_t size)
{
    snprintf(p, size, "\\\\?\\ispstub#unit%d#{11333a37-895e-4eec-9ef6-716705524a02}", i + 1);
}
static intptr_t open_path(const char *path)
{
    char p[128];
    int n = n_units(), leg = legacy(), i = -1;
    if (path && leg && strncmp(path, "\\\\.\\ISP3USBK", 12) == 0 && path[12]) {
        char *end;
        long k = strtol(path + 12, &end, 10);
        if (!*end && k >= 0 && k < n) i = (int)k;
    }
    for (int k = 0; path && !leg && k < n; k++) {
        device_path(k, p, sizeof p);
        if (strcmp(path, p) == 0) i = k;
    }
    if (i < 0) { fail(ERROR_FILE_NOT_FOUND); return -1; }
    pthread_mutex_lock(&mu);
    reset(&units[i]);
    logx(i, path, NULL, 0);
    intptr_t h = make_handle(H_FILE, i, leg);
    pthread_mutex_unlock(&mu);
    ok();
    return h;
}

/* ---- kernel32 ---- */
intptr_t CreateFile(const char *name, uint32_t access, uint32_t share, void *security,
                    uint32_t disposition, uint32_t flags, int32_t tmpl)
{
    return open_path(name);
}
int32_t CreateFileA(const char *name, int32_t access, int32_t share, int32_t security,
                    int32_t disposition, int32_t flags, int32_t tmpl)
{
    return (int32_t)open_path(name);
}
int32_t CloseHandle(int32_t h)
{
    return handle_unit(H_FILE, h, 1) < 0 && handle_unit(H_FILE, h, 0) < 0 ? fail(ERROR_INVALID_HANDLE) : ok();
}
int32_t GetLastError(void) { return last_error; }
int32_t WriteFile(int32_t h, const uint8_t *buf, int32_t n, int32_t *done, int32_t ovl)
{
    int i = handle_unit(H_FILE, h, 1);
    if (i < 0 || n <= 0) return fail(i < 0 ? ERROR_INVALID_HANDLE : ERROR_INVALID_PARAMETER);
    pthread_mutex_lock(&mu);
    logx(i, "OUT", buf, n);
    unit_write(i, buf, n);
    pthread_mutex_unlock(&mu);
    *done = n;
    return ok();
}
int32_t ReadFile(int32_t h, uint8_t *buf, int32_t n, int32_t *done, int32_t ovl)
{
    int i = handle_unit(H_FILE, h, 1);
    if (i < 0 || n <= 0) return fail(i < 0 ? ERROR_INVALID_HANDLE : ERROR_INVALID_PARAMETER);
    pthread_mutex_lock(&mu);
    *done = (int32_t)unit_read(i, buf, n);
    logx(i, *done ? "IN" : "IN timeout", buf, *done);
    pthread_mutex_unlock(&mu);
    return *done ? ok() : fail(ERROR_SEM_TIMEOUT); /* the older driver has no timeout to wait */
}

/* ---- winusb ---- */
static int pipe_index(uint8_t id) { return id == 0 ? 0 : id == 0x01 ? 1 : id == 0x81 ? 2 : -1; }
typedef struct { int32_t type; uint8_t id; uint16_t max_packet; uint8_t interval; } pipe_info;

int WinUsb_Initialize(intptr_t device, intptr_t *usb)
{
    int i = handle_unit(H_FILE, device, 0);
    if (i < 0) return fail(ERROR_INVALID_HANDLE);
    pthread_mutex_lock(&mu);
    reset(&units[i]);
    *usb = make_handle(H_USB, i, 0);
    pthread_mutex_unlock(&mu);
    return ok();
}
int WinUsb_Free(intptr_t usb) { return handle_unit(H_USB, usb, 0) < 0 ? fail(ERROR_INVALID_HANDLE) : ok(); }
int WinUsb_QueryPipe(intptr_t usb, uint8_t alt, uint8_t index, pipe_info *info)
{
    if (handle_unit(H_USB, usb, 0) < 0) return fail(ERROR_INVALID_HANDLE);
    if (alt != 0 || index > 1) return fail(ERROR_NO_MORE_ITEMS);
    info->type = 2; /* bulk */
    info->id = index == 0 ? 0x01 : 0x81;
    info->max_packet = 64;
    info->interval = 0;
    return ok();
}
int WinUsb_SetPipePolicy(intptr_t usb, uint8_t pipe, uint32_t type, uint32_t len, const void *value)
{
    int i = handle_unit(H_USB, usb, 0), p = pipe_index(pipe);
    if (i < 0) return fail(ERROR_INVALID_HANDLE);
    if (p < 0 || type < 1 || type > 7 || (len != 1 && len != 4)) return fail(ERROR_INVALID_PARAMETER);
    pthread_mutex_lock(&mu);
    units[i].pol[p][type] = len == 4 ? *(const uint32_t *)value : *(const uint8_t *)value;
    pthread_mutex_unlock(&mu);
    return ok();
}
int WinUsb_GetPipePolicy(intptr_t usb, uint8_t pipe, uint32_t type, uint32_t *len, void *value)
{
    int i = handle_unit(H_USB, usb, 0), p = pipe_index(pipe);
    uint32_t size = type == 3 ? 4 : 1; /* PIPE_TRANSFER_TIMEOUT is a 4-byte value */
    if (i < 0) return fail(ERROR_INVALID_HANDLE);
    if (p < 0 || type < 1 || type > 7) return fail(ERROR_INVALID_PARAMETER);
    if (*len < size) { *len = size; return fail(ERROR_INSUFFICIENT_BUFFER); }
    pthread_mutex_lock(&mu);
    if (size == 4) *(uint32_t *)value = units[i].pol[p][type]; else *(uint8_t *)value = units[i].pol[p][type];
    pthread_mutex_unlock(&mu);
    *len = size;
    return ok();
}
int WinUsb_SetPowerPolicy(intptr_t usb, uint32_t type, uint32_t len, const void *value)
{
    return handle_unit(H_USB, usb, 0) < 0 ? fail(ERROR_INVALID_HANDLE) : ok();
}
int WinUsb_FlushPipe(intptr_t usb, uint8_t pipe)
{
    int i = handle_unit(H_USB, usb, 0);
    if (i < 0) return fail(ERROR_INVALID_HANDLE);
    if (pipe_index(pipe) < 0) return fail(ERROR_INVALID_PARAMETER);
    pthread_mutex_lock(&mu);
    if (pipe == 0x81) flush(&units[i]);
    pthread_mutex_unlock(&mu);
    return ok();
}
int WinUsb_ResetPipe(intptr_t usb, uint8_t pipe)
{
    if (handle_unit(H_USB, usb, 0) < 0) return fail(ERROR_INVALID_HANDLE);
    return pipe_index(pipe) < 0 ? fail(ERROR_INVALID_PARAMETER) : ok();
}
int WinUsb_WritePipe(intptr_t usb, uint8_t pipe, const uint8_t *buf, uint32_t n, uint32_t *done, void *ovl)
{
    int i = handle_unit(H_USB, usb, 0);
    *done = 0;
    if (i < 0) return fail(ERROR_INVALID_HANDLE);
    if (pipe != 0x01 || n == 0) return fail(ERROR_INVALID_PARAMETER);
    pthread_mutex_lock(&mu);
    logx(i, "OUT", buf, n);
    unit_write(i, buf, n);
    pthread_mutex_unlock(&mu);
    *done = n;
    return ok();
}
/* With nothing queued a read waits the IN pipe's transfer timeout (none set: not at all; at most
   MAX_WAIT_MS, as a stand-in unit never answers late) and fails with ERROR_SEM_TIMEOUT. */
int WinUsb_ReadPipe(intptr_t usb, uint8_t pipe, uint8_t *buf, uint32_t n, uint32_t *done, void *ovl)
{
    int i = handle_unit(H_USB, usb, 0);
    uint32_t wait;
    *done = 0;
    if (i < 0) return fail(ERROR_INVALID_HANDLE);
    if (pipe != 0x81 || n == 0) return fail(ERROR_INVALID_PARAMETER);
    pthread_mutex_lock(&mu);
    *done = (uint32_t)unit_read(i, buf, n);
    wait = units[i].pol[2][3];
    logx(i, *done ? "IN" : "IN timeout", buf, *done);
    pthread_mutex_unlock(&mu);
    if (*done) return ok();
    usleep((wait < MAX_WAIT_MS ? wait : MAX_WAIT_MS) * 1000u);
    return fail(ERROR_SEM_TIMEOUT);
}

/* ---- setupapi: the units appear under the programs' interface GUID (not with the older driver) */
typedef struct { uint32_t size; uint8_t guid[16]; uint32_t flags; uintptr_t reserved; } if_data;

intptr_t SetupDiGetClassDevs(const uint8_t *guid, void *enumerator, void *parent, int32_t flags)
{
    ok();
    return H_SET + (memcmp(guid, GUID, 16) == 0 && !legacy() ? n_units() : 0);
}
int SetupDiEnumDeviceInterfaces(intptr_t set, void *info, const uint8_t *guid, int32_t index, if_data *d)
{
    if (set < H_SET || set > H_SET + MAXUNITS) return fail(ERROR_INVALID_HANDLE);
    if (d->size != sizeof *d) return fail(ERROR_INVALID_USER_BUFFER);
    if (index < 0 || index >= set - H_SET || memcmp(guid, GUID, 16) != 0) return fail(ERROR_NO_MORE_ITEMS);
    memcpy(d->guid, GUID, 16);
    d->flags = 1; /* SPINT_ACTIVE */
    d->reserved = index + 1;
    return ok();
}
/* The detail data is cbSize (4 bytes) and the path from offset 4, a NUL-terminated UTF-8 string
   (CharSet.Auto under Mono); cbSize is that of the structure in this process: 8 on 64 bits. */
int SetupDiGetDeviceInterfaceDetail(intptr_t set, const if_data *d, uint8_t *detail, int32_t size,
                                    int32_t *required, void *info)
{
    char p[128];
    int32_t need;
    if (set < H_SET || set > H_SET + MAXUNITS) return fail(ERROR_INVALID_HANDLE);
    if (d->reserved < 1 || (intptr_t)d->reserved > set - H_SET) return fail(ERROR_INVALID_PARAMETER);
    device_path((int)d->reserved - 1, p, sizeof p);
    need = 4 + (int32_t)strlen(p) + 1;
    if (required) *required = need;
    if (!detail) return fail(ERROR_INSUFFICIENT_BUFFER);
    if (*(uint32_t *)detail != (sizeof(void *) == 8 ? 8 : 5)) return fail(ERROR_INVALID_USER_BUFFER);
    if (size < need) return fail(ERROR_INSUFFICIENT_BUFFER);
    memcpy(detail + 4, p, strlen(p) + 1);
    return ok();
}
int SetupDiDestroyDeviceInfoList(intptr_t set)
{
    return set < H_SET || set > H_SET + MAXUNITS ? fail(ERROR_INVALID_HANDLE) : ok();
}
