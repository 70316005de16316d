/*
 * Stand-in for a terminal emulator's WinHLLAPI library, for trying the program where no emulator
 * runs. It exports WinHLLAPIStartup, WinHLLAPICleanup and WinHLLAPI and plays one 3270 display
 * session, short name A, 24 x 80, held in memory: a small formatted screen that its "host" sends,
 * the cursor, session parameters, host notification, keystroke and close intercept, a window
 * record, and host files for Send and Receive File. Every answer is computed from what it is sent
 * and what it holds. ../shared/whllapi-functions.md describes each call.
 */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>

#define ROWS 24
#define COLS 80
#define PS_SIZE (ROWS * COLS)
#define PROTECTED 0x20
#define SCREEN_WIDTH 1280 /* the stand-in's own screen, for a maximized window */
#define SCREEN_HEIGHT 1024

/* Window status flags, as Whllapi.SetWindowStatus */
enum { WS_SIZE = 0x1, WS_MOVE = 0x2, WS_SHOW = 0x8, WS_HIDE = 0x10, WS_ACTIVATE = 0x80,
       WS_DEACTIVATE = 0x100, WS_MINIMIZE = 0x400, WS_MAXIMIZE = 0x800 };
enum { NORMAL, MINIMIZED, MAXIMIZED };

typedef struct { char type; uint8_t bytes[2]; int n; } key_t3270;
typedef struct host_file { char *name; uint8_t *data; size_t size; struct host_file *next; } host_file;

static struct {
    int ready;
    char ps[PS_SIZE];          /* characters; a field attribute position reads as a blank */
    uint8_t fa[PS_SIZE];       /* field attribute byte at that position, 0 for none */
    int cursor;                /* 0-based */
    int connected, reserved;
    int streot, srchfrom, srchbkwd, eab;
    int notify; char notify_type; int ps_updated, oia_updated;
    int intercept; char intercept_mode; key_t3270 keys[64]; int nkeys; key_t3270 last_key; int has_last_key;
    int close_intercept;
    int window_services;
    int x, y, width, height, shown, active, state;
    char title[61];
    host_file *files;
} s;

/* The host's screen: protected labels and unprotected input fields, by attribute position */
static const struct { int pos; uint8_t attr; const char *text; } host_screen[] = {
    { 1, 0x60, "WHLLAPI STAND-IN HOST   SESSION A" },
    { 161, 0x60, "USERID   ===>" }, { 175, 0x40, "" }, { 184, 0x60, "" },
    { 241, 0x60, "PASSWORD ===>" }, { 255, 0x40, "" }, { 264, 0x60, "" },
    { 1681, 0x60, "COMMAND  ===>" }, { 1695, 0x40, "" }, { 1760, 0x60, "" },
    { 1761, 0x60, "ENTER = SEND   CLEAR = CLEAR SCREEN" },
};

static void ps_changed(void) { s.ps_updated = 1; }
static void oia_changed(void) { s.oia_updated = 1; }

static int formatted(void)
{
    for (int i = 0; i < PS_SIZE; i++)
        if (s.fa[i]) return 1;
    return 0;
}

/* Position of the attribute of the field holding p, or -1 on an unformatted screen */
static int field_attr(int p)
{
    for (int i = 0; i < PS_SIZE; i++) {
        int q = (p - i + PS_SIZE) % PS_SIZE;
        if (s.fa[q]) return q;
    }
    return -1;
}

/* Number of characters in the field whose attribute is at a */
static int field_length(int a)
{
    int n = 0;
    while (n < PS_SIZE - 1 && !s.fa[(a + 1 + n) % PS_SIZE]) n++;
    return n;
}

static int is_protected(int p)
{
    int a = field_attr(p);
    return a >= 0 && (a == p || (s.fa[a] & PROTECTED));
}

/* The next (dir 1) or previous (dir -1) field attribute from the attribute a whose protection
   is want (-1 any), or -1 */
static int other_field(int a, int dir, int want)
{
    for (int i = 1; i < PS_SIZE; i++) {
        int q = (a + dir * i + PS_SIZE) % PS_SIZE;
        if (s.fa[q] && (want < 0 || !!(s.fa[q] & PROTECTED) == want)) return q;
    }
    return -1;
}

static void home(void)
{
    int a = other_field(PS_SIZE - 1, 1, 0);
    s.cursor = a < 0 ? 0 : (a + 1) % PS_SIZE;
}

static void tab(void)
{
    int a = field_attr(s.cursor);
    if (a < 0) { s.cursor = 0; return; }
    for (int i = 0; i < PS_SIZE; i++) {
        a = other_field(a, 1, 0);
        if (a < 0) return;
        if (field_length(a) > 0) { s.cursor = (a + 1) % PS_SIZE; return; }
    }
}

static void write_text(int p, const char *text, size_t n)
{
    for (size_t i = 0; i < n; i++) s.ps[(p + i) % PS_SIZE] = text[i];
}

/* The host sends its screen */
static void host_send_screen(void)
{
    memset(s.ps, ' ', PS_SIZE);
    memset(s.fa, 0, PS_SIZE);
    for (size_t i = 0; i < sizeof host_screen / sizeof host_screen[0]; i++) {
        int a = host_screen[i].pos - 1;
        s.fa[a] = host_screen[i].attr;
        write_text(a + 1, host_screen[i].text, strlen(host_screen[i].text));
    }
    home();
    ps_changed();
}

/* Copies the characters of the field at attribute a into out (at most max), returns how many */
static int field_text(int a, char *out, int max)
{
    int n = field_length(a);
    if (n > max) n = max;
    for (int i = 0; i < n; i++) out[i] = s.ps[(a + 1 + i) % PS_SIZE];
    return n;
}

/* Enter: the host answers on the message line with what was typed into the input fields, or
   sends its screen again when the screen was cleared */
static void host_enter(void)
{
    oia_changed();
    if (!formatted()) { host_send_screen(); return; }
    char msg[160], field[PS_SIZE];
    int len = snprintf(msg, sizeof msg, "ENTER RECEIVED:");
    for (int a = other_field(PS_SIZE - 1, 1, 0), first = a; a >= 0; ) {
        int n = field_text(a, field, PS_SIZE);
        while (n > 0 && field[n - 1] == ' ') n--;
        if (len < (int)sizeof msg) len += snprintf(msg + len, sizeof msg - len, " [%.*s]", n, field);
        a = other_field(a, 1, 0);
        if (a == first) break;
    }
    int m = other_field(PS_SIZE - 1, -1, 1); /* the last protected field is the message line */
    int room = field_length(m);
    if (len > room) len = room;
    memset(field, ' ', room);
    memcpy(field, msg, len);
    write_text(m + 1, field, room);
    home();
    ps_changed();
}

static void clear_screen(void)
{
    memset(s.ps, ' ', PS_SIZE);
    memset(s.fa, 0, PS_SIZE);
    s.cursor = 0;
    ps_changed();
    oia_changed();
}

static void init(void)
{
    if (s.ready) return;
    s.ready = 1;
    host_send_screen();
    s.ps_updated = 0;
    s.x = 100; s.y = 100; s.width = 640; s.height = 480;
    s.shown = 1; s.active = 1; s.state = NORMAL;
}

static void reset_parameters(void)
{
    s.streot = s.srchfrom = s.srchbkwd = s.eab = 0;
}

/* A short name names the session: A, or blank or NUL for the connected session */
static int session_ok(uint8_t name)
{
    return name == 'A' || ((name == ' ' || name == 0) && s.connected);
}

/* The length of a string argument: up to the end-of-text byte with STREOT */
static int string_length(const uint8_t *data, int len)
{
    if (!s.streot) return len;
    int n = 0;
    while (n < len && data[n]) n++;
    return n;
}

static uint16_t get16(const uint8_t *b) { return (uint16_t)(b[0] | b[1] << 8); }
static void put16(uint8_t *b, unsigned v) { b[0] = v & 0xFF; b[1] = (v >> 8) & 0xFF; }
static void put32(uint8_t *b, int32_t v) { for (int i = 0; i < 4; i++) b[i] = ((uint32_t)v >> (8 * i)) & 0xFF; }

/* Applies one key: a character, or a mnemonic E T C 0. Returns a return code. */
static int apply_key(const key_t3270 *k)
{
    if (k->type == 'M') {
        switch (k->bytes[1]) {
        case 'E': host_enter(); break;
        case 'T': tab(); break;
        case 'C': clear_screen(); break;
        case '0': home(); break;
        }
        return 0;
    }
    if (formatted() && is_protected(s.cursor)) return 5;
    s.ps[s.cursor] = (char)k->bytes[0];
    s.cursor = (s.cursor + 1) % PS_SIZE;
    if (s.fa[s.cursor]) tab();
    ps_changed();
    return 0;
}

static int send_keys(const uint8_t *data, int len)
{
    for (int i = 0; i < len; ) {
        key_t3270 k = { 'A', { data[i], 0 }, 1 };
        if (data[i] == '@') {
            if (i + 1 >= len) return 20;
            uint8_t c = data[i + 1];
            if (c != '@' && !strchr("ETC0", c)) return 20;
            if (c != '@') { k.type = 'M'; k.bytes[1] = c; k.n = 2; }
            i += 2;
        } else {
            i++;
        }
        int aid = k.type == 'M' && (k.bytes[1] == 'E' || k.bytes[1] == 'C');
        if (s.intercept && (s.intercept_mode == 'L' || aid)) {
            if (s.nkeys == (int)(sizeof s.keys / sizeof s.keys[0])) return 31;
            s.keys[s.nkeys++] = k;
            continue;
        }
        int rc = apply_key(&k);
        if (rc) return rc;
    }
    return 0;
}

/* Finds str (n bytes) in text (size bytes), from index from in the search direction; -1 if not */
static int search(const char *text, int size, const uint8_t *str, int n, int from)
{
    if (n <= 0 || n > size) return -1;
    if (!s.srchfrom) from = s.srchbkwd ? size - n : 0;
    if (from > size - n) from = s.srchbkwd ? size - n : size;
    for (int i = from; i >= 0 && i <= size - n; i += s.srchbkwd ? -1 : 1)
        if (!memcmp(text + i, str, n)) return i;
    return -1;
}

/* Splits data into at most max words on the separators; returns the count */
static int words(const uint8_t *data, int len, const char *separators, char out[][128], int max)
{
    int n = 0, i = 0;
    while (i < len && n < max) {
        while (i < len && strchr(separators, data[i])) i++;
        int start = i;
        while (i < len && !strchr(separators, data[i])) i++;
        if (i > start) {
            int w = i - start < 127 ? i - start : 127;
            memcpy(out[n], data + start, w);
            out[n++][w] = 0;
        }
    }
    return n;
}

static int set_session_parameters(const uint8_t *data, uint16_t *len)
{
    static const char *names[] = { "STRLEN", "STREOT", "SRCHALL", "SRCHFROM", "SRCHFRWD", "SRCHBKWD", "EAB", "NOEAB" };
    char w[32][128];
    int n = words(data, *len, ", ", w, 32), valid = 0;
    for (int i = 0; i < n; i++) {
        int j = 0;
        while (j < 8 && strcmp(w[i], names[j])) j++;
        switch (j) {
        case 0: case 1: s.streot = j == 1; break;
        case 2: case 3: s.srchfrom = j == 3; break;
        case 4: case 5: s.srchbkwd = j == 5; break;
        case 6: case 7: s.eab = j == 6; break;
        default: continue;
        }
        valid++;
    }
    *len = (uint16_t)valid;
    return valid == n ? 0 : 2;
}

static host_file *find_host_file(const char *name)
{
    for (host_file *f = s.files; f; f = f->next)
        if (!strcasecmp(f->name, name)) return f;
    return NULL;
}

/* Send File (90) and Receive File (91): "pcfile [A:] hostfile [(options]" */
static int transfer(int send, const uint8_t *data, int len)
{
    char w[32][128], host[512] = "";
    int n = words(data, len, " ", w, 32), i = 1, append = 0;
    if (n > 1 && strlen(w[1]) == 2 && w[1][1] == ':') {
        if (w[1][0] != 'A') return 2;
        i = 2;
    }
    for (; i < n && w[i][0] != '('; i++) {
        if (host[0]) strcat(host, " ");
        strncat(host, w[i], sizeof host - strlen(host) - 2);
    }
    for (; i < n; i++)
        if (!strcasecmp(w[i] + (w[i][0] == '('), "APPEND")) append = 1;
    if (n < 2 || !host[0]) return 2;

    host_file *f = find_host_file(host);
    if (send) {
        FILE *pc = fopen(w[0], "rb");
        if (!pc) return 302;
        if (!f) {
            f = calloc(1, sizeof *f);
            f->name = strdup(host);
            f->next = s.files;
            s.files = f;
        }
        if (!append) f->size = 0;
        uint8_t buf[4096];
        size_t got;
        while ((got = fread(buf, 1, sizeof buf, pc)) > 0) {
            f->data = realloc(f->data, f->size + got);
            memcpy(f->data + f->size, buf, got);
            f->size += got;
        }
        fclose(pc);
    } else {
        if (!f) return 302;
        FILE *pc = fopen(w[0], append ? "ab" : "wb");
        if (!pc) return 9;
        size_t put = fwrite(f->data, 1, f->size, pc);
        if (fclose(pc) || put != f->size) return 9;
    }
    return 3;
}

static int find_field(int fn, const uint8_t *data, uint16_t *len, int p)
{
    if (!formatted()) return 24;
    int a = field_attr(p);
    char how = data[1] == 'P' || data[1] == 'U' ? (char)data[1] : ' ';
    int want = how == 'P' ? 1 : how == 'U' ? 0 : -1;
    if (data[0] == 'N') a = other_field(a, 1, want);
    else if (data[0] == 'P') a = other_field(a, -1, want);
    else if (data[0] != 'T') return 2;
    if (a < 0) return 24;
    int n = field_length(a);
    if (n == 0) return 28;
    *len = (uint16_t)(fn == 31 ? (a + 1) % PS_SIZE + 1 : n);
    return 0;
}

static int window_status(uint8_t *data)
{
    if (data[1] == 2) {
        unsigned flags = (s.shown ? WS_SHOW : WS_HIDE) | (s.active ? WS_ACTIVATE : WS_DEACTIVATE) |
                         (s.state == MINIMIZED ? WS_MINIMIZE : s.state == MAXIMIZED ? WS_MAXIMIZE : 0);
        put16(data + 2, flags);
        return 0;
    }
    if (data[1] != 1) return 2;
    unsigned flags = get16(data + 2);
    if ((flags & WS_SHOW && flags & WS_HIDE) || (flags & WS_MINIMIZE && flags & WS_MAXIMIZE) ||
        (flags & WS_ACTIVATE && flags & WS_DEACTIVATE))
        return 2;
    if (flags & WS_SIZE) { s.width = get16(data + 4); s.height = get16(data + 6); }
    if (flags & WS_MOVE) { s.x = get16(data + 8); s.y = get16(data + 10); }
    if (flags & (WS_SHOW | WS_HIDE)) s.shown = !!(flags & WS_SHOW);
    if (flags & (WS_ACTIVATE | WS_DEACTIVATE)) s.active = !!(flags & WS_ACTIVATE);
    if (flags & WS_MINIMIZE) s.state = MINIMIZED;
    if (flags & WS_MAXIMIZE) s.state = MAXIMIZED;
    if (flags == 0) s.state = NORMAL; /* RESTORE */
    return 0;
}

static void copy_oia(uint8_t *data)
{
    char line[96];
    memset(data, 0, 103);
    data[0] = 1;
    snprintf(line, sizeof line, "%-4s%-12s%-12s%-40s%04d/%03d", "A", s.connected ? "CONNECTED" : "",
             s.reserved ? "X RESERVED" : "READY", s.intercept ? "INTERCEPT" : "",
             s.cursor / COLS + 1, s.cursor % COLS + 1);
    memcpy(data + 1, line, strlen(line) < 80 ? strlen(line) : 80);
    data[81] = (uint8_t)s.connected;
    data[82] = (uint8_t)s.reserved;
    data[83] = (uint8_t)formatted();
    data[84] = (uint8_t)s.notify;
    data[85] = (uint8_t)s.intercept;
}

int WinHLLAPIStartup(int16_t version, uint8_t *data)
{
    (void)version;
    init();
    if (data) {
        static const char description[] = "WinHLLAPI stand-in: one 24 x 80 3270 session A";
        data[0] = 1;
        data[1] = 0;
        memcpy(data + 2, description, sizeof description);
    }
    return 0;
}

int WinHLLAPICleanup(void)
{
    return 0;
}

static int in_list(const int *list, size_t n, int fn)
{
    for (size_t i = 0; i < n; i++)
        if (list[i] == fn) return 1;
    return 0;
}

void WinHLLAPI(uint16_t *fnp, uint8_t *data, uint16_t *len, uint16_t *rc)
{
    /* calls on the screen, which need Connect PS first */
    static const int needs_connection[] = { 3, 4, 5, 6, 7, 8, 11, 12, 13, 14, 15, 30, 31, 32, 33, 34, 40 };
    static const int needs_data[] = { 1, 3, 5, 6, 8, 9, 10, 13, 15, 20, 22, 23, 24, 25, 30, 31, 32, 33, 34,
                                      41, 42, 43, 50, 51, 52, 53, 90, 91, 99, 101, 102, 103, 104, 105 };
    uint16_t zero = 0, fn = *fnp;
    int p = (int)*rc - 1; /* a PS position on entry, 0-based */
    int code = 0;
    if (!len) len = &zero;
    init();
    if (!data && in_list(needs_data, sizeof needs_data / sizeof needs_data[0], fn)) { *rc = 2; return; }
    if (!s.connected && in_list(needs_connection, sizeof needs_connection / sizeof needs_connection[0], fn)) { *rc = 1; return; }

    switch (fn) {
    case 1: /* Connect PS */
        if (data[0] == 'A') { s.connected = 1; oia_changed(); } else code = 1;
        break;
    case 2: /* Disconnect PS */
        if (s.connected) { s.connected = s.reserved = 0; oia_changed(); } else code = 1;
        break;
    case 3: /* Send Key */
        code = s.reserved ? 5 : send_keys(data, string_length(data, *len));
        break;
    case 4: /* Wait */
        code = s.reserved ? 4 : 0;
        break;
    case 5: /* Copy PS */
        for (int i = 0, n = s.eab ? 2 : 1; i < PS_SIZE && (i + 1) * n <= *len; i++) {
            data[i * n] = (uint8_t)s.ps[i];
            if (s.eab) { int a = field_attr(i); data[i * n + 1] = a < 0 ? 0 : s.fa[a]; }
        }
        break;
    case 6: /* Search PS */
    {
        int n = string_length(data, *len);
        if (s.srchfrom && (p < 0 || p >= PS_SIZE)) { code = 7; break; }
        int at = search(s.ps, PS_SIZE, data, n, p);
        *len = (uint16_t)(at < 0 ? 0 : at + 1);
        code = at < 0 ? 24 : 0;
        break;
    }
    case 7: /* Query Cursor Location */
        *len = (uint16_t)(s.cursor + 1);
        break;
    case 8: /* Copy PS to String */
        if (*len == 0) code = 2;
        else if (p < 0 || p + *len > PS_SIZE) code = 7;
        else memcpy(data, s.ps + p, *len);
        break;
    case 9:
        code = set_session_parameters(data, len);
        break;
    case 10: /* Query Sessions */
        if (*len < 12) { code = 2; break; }
        data[0] = 'A';
        memcpy(data + 1, "SESSIONA", 8);
        data[9] = 'H';
        put16(data + 10, PS_SIZE);
        *len = 1;
        break;
    case 11: case 12: /* Reserve, Release */
        s.reserved = fn == 11;
        oia_changed();
        break;
    case 13:
        copy_oia(data);
        break;
    case 14: /* Query Field Attribute */
        if (p < 0 || p >= PS_SIZE) code = 7;
        else if (!formatted()) code = 24;
        else *len = s.fa[field_attr(p)];
        break;
    case 15: /* Copy String to PS */
    {
        int n = string_length(data, *len);
        if (p < 0 || p + n > PS_SIZE) { code = 7; break; }
        for (int i = 0; i < n && !code; i++)
            if (formatted() && is_protected(p + i)) code = 5;
        if (!code) { memcpy(s.ps + p, data, n); ps_changed(); }
        break;
    }
    case 18: /* Pause, len in half-seconds */
        for (int t = 0; t < *len * 5; t++) {
            if (s.notify && ((s.notify_type != 'O' && s.ps_updated) || (s.notify_type != 'P' && s.oia_updated))) {
                code = 26;
                break;
            }
            usleep(100000);
        }
        break;
    case 20: /* Query System */
        memset(data, ' ', 35);
        data[0] = '1';          /* version */
        memcpy(data + 1, "00", 2); /* level */
        data[13] = 'L';         /* system type: the stand-in on Linux */
        break;
    case 21: /* Reset System */
        reset_parameters();
        s.notify = s.intercept = s.close_intercept = s.nkeys = s.has_last_key = 0;
        break;
    case 22: /* Query Session Status */
        if (!session_ok(data[0])) { code = 1; break; }
        memset(data, 0, 18);
        data[0] = 'A';
        memcpy(data + 1, "SESSIONA", 8);
        data[9] = 'D';
        data[10] = s.eab ? 0x80 : 0;
        put16(data + 11, ROWS);
        put16(data + 13, COLS);
        put16(data + 15, 37);
        break;
    case 23: /* Start Host Notification */
        if (!session_ok(data[0])) code = 1;
        else if (!strchr("POB", data[1]) || !data[1]) code = 2;
        else { s.notify = 1; s.notify_type = (char)data[1]; s.ps_updated = s.oia_updated = 0; }
        break;
    case 24: /* Query Host Update */
    {
        if (!session_ok(data[0])) { code = 1; break; }
        if (!s.notify) { code = 8; break; }
        int ps = s.notify_type != 'O' && s.ps_updated, oia = s.notify_type != 'P' && s.oia_updated;
        code = ps && oia ? 23 : ps ? 22 : oia ? 21 : 0;
        if (ps) s.ps_updated = 0;
        if (oia) s.oia_updated = 0;
        break;
    }
    case 25: case 43: case 53: /* Stop Host Notification, Close Intercept, Keystroke Intercept */
    {
        int *on = fn == 25 ? &s.notify : fn == 43 ? &s.close_intercept : &s.intercept;
        if (!session_ok(data[0])) code = 1;
        else if (!*on) code = 8;
        else { *on = 0; if (fn == 53) s.nkeys = s.has_last_key = 0; }
        break;
    }
    case 30: /* Search Field */
    {
        char field[PS_SIZE];
        if (p < 0 || p >= PS_SIZE) { code = 7; break; }
        int a = field_attr(p);
        if (a < 0) { code = 24; break; }
        int n = field_text(a, field, PS_SIZE);
        int at = search(field, n, data, string_length(data, *len), (p - a - 1 + PS_SIZE) % PS_SIZE);
        *len = (uint16_t)(at < 0 ? 0 : (a + 1 + at) % PS_SIZE + 1);
        code = at < 0 ? 24 : 0;
        break;
    }
    case 31: case 32: /* Find Field Position, Find Field Length */
        code = p < 0 || p >= PS_SIZE ? 7 : find_field(fn, data, len, p);
        break;
    case 33: /* Copy String to Field */
    {
        if (p < 0 || p >= PS_SIZE) { code = 7; break; }
        int a = field_attr(p);
        if (a < 0) { code = 24; break; }
        if (s.fa[a] & PROTECTED) { code = 5; break; }
        int n = string_length(data, *len), room = field_length(a);
        write_text(a + 1, (const char *)data, n < room ? n : room);
        ps_changed();
        break;
    }
    case 34: /* Copy Field to String */
    {
        if (p < 0 || p >= PS_SIZE) { code = 7; break; }
        int a = field_attr(p);
        if (a < 0) { code = 24; break; }
        *len = (uint16_t)field_text(a, (char *)data, *len);
        break;
    }
    case 40: /* Set Cursor */
        if (p < 0 || p >= PS_SIZE) code = 7; else s.cursor = p;
        break;
    case 41: case 42: /* Start / Query Close Intercept */
        if (!session_ok(data[0])) code = 1;
        else if (fn == 41) s.close_intercept = 1;
        else if (!s.close_intercept) code = 8;
        break;
    case 50: /* Start Keystroke Intercept */
        if (!session_ok(data[0])) code = 1;
        else if (data[1] != 'D' && data[1] != 'L') code = 2;
        else { s.intercept = 1; s.intercept_mode = (char)data[1]; s.nkeys = 0; }
        break;
    case 51: /* Get Key */
        if (!session_ok(data[0])) code = 1;
        else if (!s.intercept) code = 8;
        else if (s.nkeys == 0) code = 25;
        else {
            s.last_key = s.keys[0];
            s.has_last_key = 1;
            memmove(s.keys, s.keys + 1, --s.nkeys * sizeof s.keys[0]);
            data[1] = (uint8_t)s.last_key.type;
            memcpy(data + 2, s.last_key.bytes, s.last_key.n);
        }
        break;
    case 52: /* Post Intercept Status */
        if (!session_ok(data[0])) code = 1;
        else if (!s.intercept) code = 8;
        else if (data[1] != 'A' && data[1] != 'R') code = 2;
        else if (s.has_last_key) {
            s.has_last_key = 0;
            if (data[1] == 'A') code = apply_key(&s.last_key);
        }
        break;
    case 90: case 91:
        code = transfer(fn == 90, data, *len);
        break;
    case 99: /* Convert Position / RowCol: the answer is in the 4th argument */
        if (!session_ok(data[0])) { *rc = 9998; return; }
        if (data[1] == 'P') {
            if (p < 0 || p >= PS_SIZE) { *rc = 0; return; }
            *len = (uint16_t)(p / COLS + 1);
            *rc = (uint16_t)(p % COLS + 1);
        } else if (data[1] == 'R') {
            int row = *len, col = *rc;
            *rc = (uint16_t)(row < 1 || row > ROWS || col < 1 || col > COLS ? 0 : (row - 1) * COLS + col);
        } else {
            *rc = 9999;
        }
        return;
    case 101: case 102: /* Connect / Disconnect Window Services */
        if (!session_ok(data[0])) code = 1;
        else if (fn == 102 && !s.window_services) code = 8;
        else s.window_services = fn == 101;
        break;
    case 103: case 104: case 105:
        if (!session_ok(data[0])) { code = 1; break; }
        if (!s.window_services) { code = 8; break; }
        if (fn == 103) { /* Query Window Coordinates */
            int max = s.state == MAXIMIZED;
            put32(data + 1, max ? 0 : s.x);
            put32(data + 5, max ? 0 : s.y);
            put32(data + 9, max ? SCREEN_WIDTH : s.x + s.width);
            put32(data + 13, max ? SCREEN_HEIGHT : s.y + s.height);
        } else if (fn == 104) {
            code = window_status(data);
        } else { /* Change PS Window Name */
            int n = 0;
            while (n + 2 < *len && data[2 + n]) n++;
            if ((data[1] != 1 && data[1] != 2) || n > 60) { code = 2; break; }
            if (data[1] == 1) { memcpy(s.title, data + 2, n); s.title[n] = 0; } else s.title[0] = 0;
        }
        break;
    default:
        code = 301; /* WHLLINVALIDFUNCTIONNUM */
    }
    *rc = (uint16_t)code;
}
