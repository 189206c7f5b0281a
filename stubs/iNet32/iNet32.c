/*
 * iNet32.c -- stand-in for the instruNet driver iNet32.dll AND the devices behind it.
 *
 * There is no instruNet hardware (and no Windows) here, so this library simulates one small
 * system and answers the driver calls that this project's VB code makes -- only those: it was
 * written from the callers in 003_Project1/src (Interface_Utilities.vb, Digitize_Utilities.vb,
 * instruNet_Setup_Dialog.vb) and the EndUser windows of 001 and 004.
 * Mono maps "iNet32.dll" onto libiNet32.so:  gcc -shared -fPIC -O2 -o libiNet32.so iNet32.c -lm
 *
 * The simulated system:
 *   network 0  the driver itself; (0,0,1,3) holds setting group -19 "Files" (folder, state file)
 *   network 1  exists in demo mode: device 1, module 1, channels 1-4 "Vin+ n" (voltage inputs,
 *              high-speed digitizable, reading n + 4 sin(2 pi 10n t) volts), 5-6 "Vout n"
 *              (voltage outputs keeping the value written)
 * Time is seconds since Load_instruNet_Driver. Calls returning a Short return an error code
 * (0 = ok); every call clears the last error first and Get_iNet_Error returns it.
 */
#define _GNU_SOURCE
#include <ctype.h>
#include <math.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <time.h>
#include <unistd.h>

typedef struct { uint8_t net, dev, mod, ch; } chAddrP;      /* VB chAddrP: 4 bytes, network first */
#define A4(p) (p)->net, (p)->dev, (p)->mod, (p)->ch

enum { E_ADDR = -16001, E_RDONLY = -16002, E_VALUE = -16003, E_STATE = -16004, E_SMALL = -16005 };
#define NCH 16                  /* channel table size = the system's channel limit */
#define MAX_DIGI 16             /* channels in one digitize run */
#define MAX_BYTES (1LL << 28)   /* largest digitize buffer */
#define STRMAX 256              /* text fields, including the terminating zero */

/* ---------------------------------------------------------------- fields and setting groups */
enum { T_I32 = 1, T_I64, T_F32, T_TXT };      /* GET_NATIVE_STORAGE_TYPE */
enum { UI_NUMBER = 1, UI_TEXT, UI_POPUP };   /* GET_USER_INTERFACE_TYPE */
enum { C_VALUE = 1, C_SETTING, C_STATUS };   /* GET_USER_INTERFACE_CATAGORY */
enum { W = 1, S = 2 };                       /* writable; kept in the saved state */

typedef struct { const char *name; char type, ui, cat, fl; long long lo, hi; const char *pop, *def; } FDef;
typedef struct { short type; const char *name; short nf; FDef f[5]; } GDef;

static const GDef G_VIN = {-6, "Channel", 3, {
    {"Value", T_F32, UI_NUMBER, C_VALUE, 0, 0, 0, NULL, NULL},
    {"Units", T_TXT, UI_TEXT, C_STATUS, 0, 0, 0, NULL, "V"},
    {"Name", T_TXT, UI_TEXT, C_SETTING, W | S, 0, 0, NULL, NULL}}};
static const GDef G_VOUT = {-6, "Channel", 3, {
    {"Value", T_F32, UI_NUMBER, C_VALUE, W | S, 0, 0, NULL, NULL},
    {"Units", T_TXT, UI_TEXT, C_STATUS, 0, 0, 0, NULL, "V"},
    {"Name", T_TXT, UI_TEXT, C_SETTING, W | S, 0, 0, NULL, NULL}}};
static const GDef G_DIGI = {-7, "Digitize", 1, {
    {"Digitize", T_I32, UI_POPUP, C_SETTING, W | S, 1, 2, "On|Off", "Off"}}};
static const GDef G_DBUF = {-15, "Driver Buffer", 5, {          /* kept by the driver */
    {"State", T_I32, UI_POPUP, C_STATUS, 0, 1, 2, "On|Off", "Off"},
    {"Address", T_I64, UI_NUMBER, C_STATUS, 0, 0, 0, NULL, NULL},
    {"Size", T_I64, UI_NUMBER, C_STATUS, 0, 0, 0, NULL, NULL},
    {"Points Per Scan", T_I64, UI_NUMBER, C_STATUS, 0, 0, 0, NULL, NULL},
    {"Valid Points", T_I64, UI_NUMBER, C_STATUS, W, 0, 0, NULL, NULL}}};
static const GDef G_UBUF = {-16, "User Buffer", 3, {            /* caller memory: never saved */
    {"Enable", T_I32, UI_POPUP, C_SETTING, W, 1, 2, "On|Off", "Off"},
    {"Address", T_I64, UI_NUMBER, C_SETTING, W, 0, 0, NULL, NULL},
    {"Size", T_I64, UI_NUMBER, C_SETTING, W, 0, MAX_BYTES, NULL, NULL}}};
static const GDef G_FILES = {-19, "Files", 5, {
    {"Folder", T_TXT, UI_TEXT, C_SETTING, W, 0, 0, NULL, NULL},
    {"State File", T_TXT, UI_TEXT, C_SETTING, W, 0, 0, NULL, "iNet_state.txt"},
    {"Last Saved", T_TXT, UI_TEXT, C_STATUS, 0, 0, 0, NULL, NULL},
    {"Last Loaded", T_TXT, UI_TEXT, C_STATUS, 0, 0, 0, NULL, NULL},
    {"Save Option", T_I32, UI_NUMBER, C_SETTING, W, 1, 4, NULL, "1"}}};  /* 4 = with digitized data */

/* ---------------------------------------------------------------- channels and modules */
enum { TY_DRIVER = 0, TY_VOLTAGE = 1 };                                  /* GET_CHANNEL_TYPE */
enum { CA_NONE = 0, CA_ANALOG = 1 };                                     /* GET_CHANNEL_CATEGORY */
enum { DIR_IN = 1, DIR_OUT = 2 };                                        /* direction flags */
enum { APP_VIN_PLUS = 1, APP_VIN_MINUS = 2, APP_VOUT = 4, APP_DIGITIZE = 8 }; /* application flags */

typedef struct { const char *name; short type, cat; int dir, app; short ng; const GDef *g[4]; } Kind;
static const Kind K_VIN = {"Vin+", TY_VOLTAGE, CA_ANALOG, DIR_IN, APP_VIN_PLUS | APP_DIGITIZE, 4, {&G_VIN, &G_DIGI, &G_DBUF, &G_UBUF}};
/* a Vout is updated at the high-speed rate too, so the "supports high-speed" searches find it */
static const Kind K_VOUT = {"Vout", TY_VOLTAGE, CA_ANALOG, DIR_OUT, APP_VOUT | APP_DIGITIZE, 1, {&G_VOUT}};
static const Kind K_FILES = {"Driver Files", TY_DRIVER, CA_NONE, 0, 0, 1, {&G_FILES}};

typedef struct { uint8_t a[3]; const char *netName, *devName, *modName; short model, type, wbModel, simulated; int bps; } Module;
static const Module MODS[] = {
    {{0, 0, 1}, "instruNet Driver", "Driver", "Driver Settings", 0, 0, 0, 0, 0},
    {{1, 1, 1}, "Demo Network", "Demo Controller", "Demo Module", 100, 1, 3, 1, 1000000}};

typedef struct { char t; long long i; double f; char s[STRMAX]; } Val;   /* t: T_I32 .. T_TXT */
typedef struct { uint8_t a[4]; const Kind *k; int n; Val v[4][5]; } Chan; /* n: the n of Vin+ n */
static Chan g_ch[NCH];                                                    /* kept in address order */
static int g_nch;

/* ---------------------------------------------------------------- timing, trigger, run */
static struct { double rate; long long pps, scans; short cont, saveData, overflowAlert, switchAcc; } tm;
static struct { short mode, slope, src[4]; float threshold, preSecs; } trg;
static struct {
    int active, accessed, n;
    double t0, rate;
    long long pps, total, pulled, b0, b1;   /* b0..b1: the block offered by the last service call */
    short cont;
    Chan *ch[MAX_DIGI];
} run;

/* ---------------------------------------------------------------- errors and clock */
static short g_err, g_alerts = 1;
static int g_inited;
static struct timespec g_t0;

static double now(void) {
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    return (t.tv_sec - g_t0.tv_sec) + (t.tv_nsec - g_t0.tv_nsec) * 1e-9;
}
static void system_reset(void);
static void begin(void) {
    if (!g_inited) { g_inited = 1; clock_gettime(CLOCK_MONOTONIC, &g_t0); system_reset(); }
    g_err = 0;
}
static short fail(short e) { if (e) g_err = e; return e; }
static const char *errtext(short e) {
    switch (e) {
    case E_ADDR: return "no such address";
    case E_RDONLY: return "field is read-only";
    case E_VALUE: return "bad value";
    case E_STATE: return "wrong state";
    case E_SMALL: return "buffer too small";
    }
    return "error";
}

static double signal_v(int n, double t) { return n + 4.0 * sin(2.0 * M_PI * 10.0 * n * t); }

/* ---------------------------------------------------------------- lookups */
static Chan *find(int n, int d, int m, int c) {
    for (int i = 0; i < g_nch; i++)
        if (g_ch[i].a[0] == n && g_ch[i].a[1] == d && g_ch[i].a[2] == m && g_ch[i].a[3] == c) return &g_ch[i];
    return NULL;
}
/* Positive k = the k-th group of the channel; negative = the group of that type. -1: none. */
static int gidx(const Chan *c, int set) {
    if (set > 0) return set <= c->k->ng ? set - 1 : -1;
    for (int i = 0; i < c->k->ng; i++) if (c->k->g[i]->type == set) return i;
    return -1;
}
static short locate(int n, int d, int m, int c, int set, int field, Chan **ch, int *gi, int *fi) {
    Chan *x = find(n, d, m, c);
    int g = x ? gidx(x, set) : -1;
    if (g < 0 || field < 1 || field > x->k->g[g]->nf) return E_ADDR;
    *ch = x, *gi = g, *fi = field - 1;
    return 0;
}
/* Distinct children under an address prefix of lvl parts (lvl 0: networks); -1 when it is missing. */
static int children(int lvl, int n, int d, int m) {
    int p[3] = {n, d, m}, cnt = 0, last = -1, any = 0;
    for (int i = 0; i < g_nch; i++) {
        int j = 0;
        while (j < lvl && g_ch[i].a[j] == p[j]) j++;
        if (j < lvl) continue;
        any = 1;
        if (g_ch[i].a[lvl] != last) cnt++, last = g_ch[i].a[lvl];
    }
    return any ? cnt : -1;
}
static const Module *module(int lvl, int n, int d, int m) {   /* first module under the prefix */
    if (children(lvl, n, d, m) < 0) return NULL;
    for (size_t i = 0; i < sizeof MODS / sizeof *MODS; i++)
        if ((lvl < 1 || MODS[i].a[0] == n) && (lvl < 2 || MODS[i].a[1] == d) && (lvl < 3 || MODS[i].a[2] == m)) return &MODS[i];
    return NULL;
}
static short controller(int net) { return net >= 1 && children(1, net, 0, 0) >= 0 ? 0 : E_ADDR; }
static const char *chan_name(const Chan *c) { return c->k->g[0]->type == -6 ? c->v[0][2].s : c->k->name; }
static int on(const Chan *c, int set) { int g = gidx(c, set); return g >= 0 && c->v[g][0].i == 1; }
static int enabled(const Chan *c) { return on(c, -7) || on(c, -16); }
static float *dbuf(const Chan *c) { int g = gidx(c, -15); return g < 0 ? NULL : (float *)(intptr_t)c->v[g][1].i; }

/* ---------------------------------------------------------------- values */
static int pop_item(const char *pop, const char *s) {
    while (isspace((unsigned char)*s)) s++;
    size_t n = strlen(s);
    while (n && isspace((unsigned char)s[n - 1])) n--;
    for (int k = 1; *pop; k++) {
        size_t l = strcspn(pop, "|");
        if (l == n && !strncasecmp(pop, s, n)) return k;
        pop += l + (pop[l] == '|');
    }
    return 0;
}
/* Converts a value to type t; fd (for writes) adds pop-up item names and the field's range. */
static short conv(const Val *in, char t, const FDef *fd, Val *out) {
    out->t = t, out->i = 0, out->f = 0, out->s[0] = 0;
    if (t == T_TXT) {
        if (in->t == T_F32) snprintf(out->s, STRMAX, "%.7g", in->f);
        else if (in->t != T_TXT) snprintf(out->s, STRMAX, "%lld", in->i);
        else if (strlen(in->s) >= STRMAX || strpbrk(in->s, "\r\n")) return E_VALUE;
        else strcpy(out->s, in->s);
        return 0;
    }
    double x = in->t == T_F32 ? in->f : (double)in->i;
    if (in->t == T_TXT) {
        int k = fd && fd->pop ? pop_item(fd->pop, in->s) : 0;
        char *e = NULL;
        x = k ? k : strtod(in->s, &e);
        if (!k) { while (isspace((unsigned char)*e)) e++; if (e == in->s || *e) return E_VALUE; }
    }
    if (!isfinite(x) || (t != T_F32 && fabs(x) > 9e18)) return E_VALUE;
    if (t == T_F32) out->f = (float)x;
    else out->i = in->t == T_I32 || in->t == T_I64 ? in->i : llround(x);
    if (fd && fd->hi > fd->lo && t != T_F32 && (out->i < fd->lo || out->i > fd->hi)) return E_VALUE;
    return 0;
}
static void read_cell(const Chan *c, int gi, int fi, Val *out) {
    if (c->k == &K_VIN && gi == 0 && fi == 0) out->t = T_F32, out->f = signal_v(c->n, now());
    else *out = c->v[gi][fi];
}
static short write_cell(Chan *c, int gi, int fi, const Val *in, int internal) {
    const FDef *fd = &c->k->g[gi]->f[fi];
    Val t;
    if (!internal && !(fd->fl & W)) return E_RDONLY;
    short e = conv(in, fd->type, fd, &t);
    if (!e && c->k->g[gi]->type == -15 && fi == 4 && (t.i < 0 || t.i > c->v[gi][3].i)) e = E_VALUE;
    if (!e) c->v[gi][fi] = t;
    return e;
}
static short get_val(int n, int d, int m, int c, int set, int field, char t, Val *out) {
    Chan *ch; int gi, fi; Val v;
    short e = locate(n, d, m, c, set, field, &ch, &gi, &fi);
    if (!e) read_cell(ch, gi, fi, &v), e = conv(&v, t, NULL, out);
    if (e) out->t = t, out->i = 0, out->f = 0, out->s[0] = 0;
    return fail(e);
}
static short set_val(int n, int d, int m, int c, int set, int field, const Val *in) {
    Chan *ch; int gi, fi;
    short e = locate(n, d, m, c, set, field, &ch, &gi, &fi);
    return fail(e ? e : write_cell(ch, gi, fi, in, 0));
}
static Val num(long long i) { Val v = {.t = T_I64, .i = i}; return v; }
static Val flt(double f) { Val v = {.t = T_F32, .f = f}; return v; }
static short set_txt(Chan *c, int set, int field, const char *s, int internal) {
    Val v = {.t = T_TXT};
    if (strlen(s) >= STRMAX) return E_VALUE;
    strcpy(v.s, s);
    return write_cell(c, gidx(c, set), field - 1, &v, internal);
}

/* ---------------------------------------------------------------- the system */
static short set_dbuf(Chan *c, long long pps) {   /* the channel's driver buffer; 0 frees it */
    int g = gidx(c, -15);
    Val *v = c->v[g];
    if (pps == v[3].i) return 0;                   /* same size: keep the data */
    float *p = pps ? calloc(pps, sizeof(float)) : NULL;
    if (pps && !p) return E_SMALL;
    free((void *)(intptr_t)v[1].i);
    v[0].i = p ? 1 : 2, v[1].i = (intptr_t)p, v[2].i = pps * 4, v[3].i = pps, v[4].i = 0;
    return 0;
}
static void drop_channels(int net) {               /* removes a network's channels */
    int k = 0;
    for (int i = 0; i < g_nch; i++) {
        if (g_ch[i].a[0] != net) { g_ch[k++] = g_ch[i]; continue; }
        if (gidx(&g_ch[i], -15) >= 0) set_dbuf(&g_ch[i], 0);
    }
    g_nch = k;
    run.active = 0;
}
static void add_chan(int n, int d, int m, int c, const Kind *k, int idx) {
    Chan *ch = &g_ch[g_nch++];
    memset(ch, 0, sizeof *ch);
    ch->a[0] = n, ch->a[1] = d, ch->a[2] = m, ch->a[3] = c, ch->k = k, ch->n = idx;
    for (int gi = 0; gi < k->ng; gi++)
        for (int fi = 0; fi < k->g[gi]->nf; fi++) {
            const FDef *fd = &k->g[gi]->f[fi];
            ch->v[gi][fi].t = fd->type;
            if (fd->def) set_txt(ch, k->g[gi]->type, fi + 1, fd->def, 1);
        }
    if (k->g[0]->type == -6) snprintf(ch->v[0][2].s, STRMAX, "%s %d", k->name, idx);
}
static void demo(int onoff) {
    drop_channels(1);
    if (onoff)
        for (int c = 1; c <= 6; c++) add_chan(1, 1, 1, c, c <= 4 ? &K_VIN : &K_VOUT, c <= 4 ? c : c - 4);
}
static void system_reset(void) {
    char cwd[4096];
    const char *dir = getenv("INET32_DIR");
    drop_channels(1);
    g_nch = 0;
    add_chan(0, 0, 1, 3, &K_FILES, 0);
    if (!dir) dir = getcwd(cwd, sizeof cwd) ? cwd : ".";
    if (set_txt(&g_ch[0], -19, 1, dir, 1)) set_txt(&g_ch[0], -19, 1, ".", 1);
    tm.rate = 1000, tm.pps = 1000, tm.scans = 1, tm.cont = 0, tm.saveData = 2, tm.overflowAlert = 1, tm.switchAcc = 1;
    memset(&trg, 0, sizeof trg);
    memset(&run, 0, sizeof run);
}
static Chan *files(void) { return find(0, 0, 1, 3); }
static void folder_path(char *out, size_t cap, const char *name) {
    const char *dir = files()->v[0][0].s;
    size_t l = strlen(dir);
    snprintf(out, cap, "%s%s%s", dir, l && (dir[l - 1] == '/' || dir[l - 1] == '\\') ? "" : "/", name);
}

/* ---------------------------------------------------------------- timing and digitizing */
static int n_enabled(void) {
    int n = 0;
    for (int i = 0; i < g_nch; i++) n += enabled(&g_ch[i]);
    return n;
}
static double actual_rate(int n) {   /* limited to 100 kHz over all channels, on a 1 MHz clock */
    double r = fmin(tm.rate, 100000.0 / (n > 0 ? n : 1)), ticks = fmax(1, round(1e6 / r));
    return 1e6 / ticks;
}
static long long avail(void) {       /* points per channel acquired so far */
    long long a = (long long)floor((now() - run.t0) * run.rate + 1e-9);
    return !run.cont && a > run.total ? run.total : a;
}
static int acquiring(void) { return run.active && (run.cont || avail() < run.total); }
static short timing(double rate, long long pps, long long scans, short cont) {
    if (!(rate > 0) || !isfinite(rate) || pps < 1 || pps > MAX_BYTES / 4 || (scans < 1 && !cont)) return E_VALUE;
    tm.rate = rate, tm.pps = pps, tm.scans = scans, tm.cont = cont ? 1 : 0;
    return 0;
}
static short setup(void) {           /* a driver buffer for every -7 channel without a user buffer */
    for (int i = 0; i < g_nch; i++)
        if (on(&g_ch[i], -7) && !on(&g_ch[i], -16)) {
            short e = set_dbuf(&g_ch[i], tm.pps);
            if (e) return e;
        }
    return 0;
}
static short start_run(void) {
    short e = controller(1);
    if (e || acquiring()) return e ? e : E_STATE;
    if ((e = setup())) return e;
    int n = 0;
    for (int i = 0; i < g_nch; i++) {
        Chan *c = &g_ch[i];
        if (!enabled(c)) continue;
        if (n == MAX_DIGI) return E_SMALL;
        if (on(c, -16)) {
            const Val *u = c->v[gidx(c, -16)];
            if (!u[1].i) return E_VALUE;
            if (u[2].i < tm.pps * 4) return E_SMALL;
        } else c->v[gidx(c, -15)][4].i = 0;
        run.ch[n++] = c;
    }
    if (!n) return E_STATE;
    run.n = n, run.rate = actual_rate(n), run.pps = tm.pps, run.cont = tm.cont;
    run.total = tm.pps * tm.scans, run.pulled = run.b0 = run.b1 = 0, run.accessed = 0;
    run.t0 = now(), run.active = 1;
    return 0;
}

/* ---------------------------------------------------------------- state: text, files, memory */
/* Lines: "net,dev,mod,ch,set,field=value" for each saved field, "timing=...", "trigger=...",
   and with digitized data "data=net,dev,mod,ch,pointsPerScan,validPoints" + one value a line. */
static void state_write(FILE *f, int withData) {
    fprintf(f, "# iNet32 stand-in state\n");
    for (int i = 0; i < g_nch; i++) {
        const Chan *c = &g_ch[i];
        if (!c->a[0]) continue;   /* network 0 (the driver's own files) is not network state */
        for (int gi = 0; gi < c->k->ng; gi++)
            for (int fi = 0; fi < c->k->g[gi]->nf; fi++) {
                Val v, t;
                if (!(c->k->g[gi]->f[fi].fl & S)) continue;
                read_cell(c, gi, fi, &v), conv(&v, T_TXT, NULL, &t);
                fprintf(f, "%d,%d,%d,%d,%d,%d=%s\n", A4((const chAddrP *)c->a), c->k->g[gi]->type, fi + 1, t.s);
            }
    }
    fprintf(f, "timing=%.17g,%lld,%lld,%d,%d,%d,%d\n", tm.rate, tm.pps, tm.scans, tm.cont, tm.saveData, tm.overflowAlert, tm.switchAcc);
    fprintf(f, "trigger=%d,%.9g,%d,%.9g,%d,%d,%d,%d\n", trg.mode, trg.threshold, trg.slope, trg.preSecs, trg.src[0], trg.src[1], trg.src[2], trg.src[3]);
    for (int i = 0; withData && i < g_nch; i++) {
        const Chan *c = &g_ch[i];
        const float *b = dbuf(c);
        if (!b) continue;
        const Val *v = c->v[gidx(c, -15)];
        fprintf(f, "data=%d,%d,%d,%d,%lld,%lld\n", A4((const chAddrP *)c->a), v[3].i, v[4].i);
        for (long long k = 0; k < v[4].i; k++) fprintf(f, "%.9g\n", b[k]);
    }
}
static short parse_data(const char *h, char **next) {
    int n, d, m, c;
    long long pps, valid;
    if (sscanf(h, "%d,%d,%d,%d,%lld,%lld", &n, &d, &m, &c, &pps, &valid) != 6 || pps < 1 || pps > MAX_BYTES / 4 || valid < 0 || valid > pps) return E_VALUE;
    Chan *ch = find(n, d, m, c);
    short e = !ch || gidx(ch, -15) < 0 ? E_ADDR : set_dbuf(ch, pps);
    float *b = e ? NULL : dbuf(ch);
    char *q = *next, *end;
    if (b) memset(b, 0, pps * sizeof *b);
    for (long long k = 0; k < valid; k++, q = end) {
        double x = strtod(q, &end);
        if (end == q) return E_VALUE;
        if (b) b[k] = (float)x;
    }
    if (valid) q += strcspn(q, "\n"), q += *q == '\n';
    *next = q;
    if (b) ch->v[gidx(ch, -15)][4].i = valid;
    return e;
}
static short state_apply(char *p, int allowData, int *nok, int *nbad) {
    short first = 0;
    *nok = *nbad = 0;
    while (*p) {
        char *eol = strchr(p, '\n'), *next = eol ? eol + 1 : p + strlen(p);
        if (eol) *eol = 0;
        for (size_t l = strlen(p); l && isspace((unsigned char)p[l - 1]); ) p[--l] = 0;
        while (isspace((unsigned char)*p)) p++;
        int n, d, m, c, s, fl, k = 0;
        short e = 0;
        if (!*p || *p == '#') { p = next; continue; }
        if (sscanf(p, "%d,%d,%d,%d,%d,%d=%n", &n, &d, &m, &c, &s, &fl, &k) == 6 && k) {
            Val in = {.t = T_TXT};
            e = strlen(p + k) >= STRMAX ? E_VALUE : (strcpy(in.s, p + k), set_val(n, d, m, c, s, fl, &in));
        } else if (!strncmp(p, "timing=", 7)) {
            double r; long long pps, sc; int co, sd, oa, sa;
            e = sscanf(p + 7, "%lf,%lld,%lld,%d,%d,%d,%d", &r, &pps, &sc, &co, &sd, &oa, &sa) != 7 ? E_VALUE : timing(r, pps, sc, co);
            if (!e) tm.saveData = sd, tm.overflowAlert = oa, tm.switchAcc = sa;
        } else if (!strncmp(p, "trigger=", 8)) {
            int md, sl, a, b, cc, dd; float th, pre;
            e = sscanf(p + 8, "%d,%f,%d,%f,%d,%d,%d,%d", &md, &th, &sl, &pre, &a, &b, &cc, &dd) != 8 ? E_VALUE : 0;
            if (!e) trg.mode = md, trg.threshold = th, trg.slope = sl, trg.preSecs = pre, trg.src[0] = a, trg.src[1] = b, trg.src[2] = cc, trg.src[3] = dd;
        } else if (allowData && !strncmp(p, "data=", 5)) e = parse_data(p + 5, &next);
        else e = E_VALUE;
        if (e) (*nbad)++, first = first ? first : e;
        else (*nok)++;
        p = next;
    }
    return first;
}
static char *slurp(const char *path) {
    FILE *f = fopen(path, "rb");
    char *buf = NULL;
    size_t cap = 0, len = 0, r;
    if (!f) return NULL;
    do {
        if (len + 65536 + 1 > cap) {
            char *nb = realloc(buf, cap = 2 * cap + 65536 + 1);
            if (!nb) { free(buf); fclose(f); return NULL; }
            buf = nb;
        }
        len += r = fread(buf + len, 1, cap - len - 1, f);
    } while (r);
    fclose(f);
    buf[len] = 0;
    return buf;
}
static short state_file(int save) {
    char path[2 * STRMAX + 2];
    Chan *fc = files();
    int nok, nbad;
    short e = 0;
    folder_path(path, sizeof path, fc->v[0][1].s);
    if (save) {
        FILE *f = fopen(path, "w");
        if (!f) return E_ADDR;
        state_write(f, fc->v[0][4].i == 4);
        if (fclose(f)) return E_STATE;
    } else {
        char *txt = slurp(path);
        if (!txt) return E_ADDR;
        e = state_apply(txt, 1, &nok, &nbad);
        free(txt);
    }
    set_txt(fc, -19, save ? 3 : 4, path, 1);
    return e;
}

/* ================================================================ exported: driver */
short Load_instruNet_Driver(short reset, short *installed, short *numNetworks) {
    int first = !g_inited;
    begin();
    double t = now();
    if (reset && !first) system_reset();
    clock_gettime(CLOCK_MONOTONIC, &g_t0);   /* the clock restarts at every load */
    run.t0 -= t;
    *installed = 1;
    *numNetworks = (short)(children(0, 0, 0, 0) - 1);
    return 0;
}
short Set_iNet_Demo_Mode(short demoMode) { begin(); demo(demoMode != 0); return 0; }
short Get_iWp_LicenseState(void) { begin(); return 0; }   /* no licence here, ever */
short DRIVER_IS_INSTALLED(void) { begin(); return 1; }
void CloseDriverAndReleaseDriverRam(void) {
    begin();
    run.active = 0;
    for (int i = 0; i < g_nch; i++) if (gidx(&g_ch[i], -15) >= 0) set_dbuf(&g_ch[i], 0);
}
short Get_iNet32_DLL_File_Version_And_Holler_If_Version_Is_Not_Good(int targetVersionCStr, short showAlert, int versionCStr, short *a,
        short *b, short *c, short *d, short *onTargetOrLater) {
    begin();   /* the two text pointers are 32-bit in the Declare and cannot be used; they are ignored */
    (void)targetVersionCStr, (void)showAlert, (void)versionCStr;
    *a = 3, *b = 0, *c = 0, *d = 0, *onTargetOrLater = 1;
    return 0;
}
short Get_iNet32_System_Limitations(short *groupsPerCh, short *chPerMod, short *modPerDev, short *devPerNet, short *nets, short *modPerSys,
        short *devPerSys, short *cardCages, int *chPerSys, int *digiCh, long long *flt32Pts, long long *bytes) {
    begin();
    *groupsPerCh = 4, *chPerMod = *modPerDev = *devPerNet = *modPerSys = *devPerSys = NCH, *nets = 1, *cardCages = 0;
    *chPerSys = NCH, *digiCh = MAX_DIGI, *flt32Pts = MAX_BYTES / 4, *bytes = MAX_BYTES;
    return 0;
}
short Get_iNet_Error(void) { short e = g_err; begin(); return e; }
short Show_ALERT_if_hit_iNet_Error(short e) {
    begin();
    if (e && g_alerts) fprintf(stderr, "iNet32 alert: error %d (%s)\n", e, errtext(e));
    return e;
}
short DONT_SHOW_MESSAGE_DIALOG_UPON_ERROR(void) { begin(); g_alerts = 0; return 0; }
short SHOW_MESSAGE_DIALOG_UPON_ERROR(void) { begin(); g_alerts = 1; return 0; }
short GET_SHOW_MESSAGE_UPON_ERROR_STATUS(void) { begin(); return g_alerts; }

/* ================================================================ exported: addresses, tree */
short LoadChannelAddress(chAddrP *p, unsigned char n, unsigned char d, unsigned char m, unsigned char c) {
    begin();
    p->net = n, p->dev = d, p->mod = m, p->ch = c;
    return find(n, d, m, c) ? 1 : (fail(E_ADDR), 0);
}
void GetChannelAddress(chAddrP *p, short *n, short *d, short *m, short *c) { begin(); *n = p->net, *d = p->dev, *m = p->mod, *c = p->ch; }

static short count(int k) { return k < 0 ? (fail(E_ADDR), 0) : (short)k; }
short GET_NUMBER_OF_NETWORKS(void) { begin(); return (short)(children(0, 0, 0, 0) - 1); }   /* network 0 is the driver */
short GET_NUMBER_OF_DEVICES(short n) { begin(); return count(children(1, n, 0, 0)); }
short GET_NUMBER_OF_MODULES(short n, short d) { begin(); return count(children(2, n, d, 0)); }
short GET_NUMBER_OF_CHANNELS(short n, short d, short m) { begin(); return count(children(3, n, d, m)); }
short GET_NUMBER_OF_SETTINGS(short n, short d, short m, short c) { begin(); Chan *x = find(n, d, m, c); return count(x ? x->k->ng : -1); }
short GET_NUMBER_OF_FIELDS(short n, short d, short m, short c, short set) {
    begin();
    Chan *x = find(n, d, m, c);
    int g = x ? gidx(x, set) : -1;
    return count(g < 0 ? -1 : x->k->g[g]->nf);
}
short THIS_NETWORK_EXISTS(short n) { begin(); return children(1, n, 0, 0) >= 0; }
short THIS_DEVICE_EXISTS(short n, short d) { begin(); return children(2, n, d, 0) >= 0; }
short THIS_MODULE_EXISTS(short n, short d, short m) { begin(); return children(3, n, d, m) >= 0; }
short THIS_CHANNEL_EXISTS(short n, short d, short m, short c) { begin(); return find(n, d, m, c) != NULL; }
short THIS_SETTING_EXISTS(short n, short d, short m, short c, short set) { begin(); Chan *x = find(n, d, m, c); return x && gidx(x, set) >= 0; }
short THIS_FIELD_EXISTS(short n, short d, short m, short c, short set, short field) {
    Chan *x; int gi, fi;
    begin();
    return !locate(n, d, m, c, set, field, &x, &gi, &fi);
}

/* ================================================================ exported: fields */
float GetField_flt32(chAddrP *p, short set, short field, short *err) { Val v; begin(); *err = get_val(A4(p), set, field, T_F32, &v); return (float)v.f; }
int GetField_int32(chAddrP *p, short set, short field, short *err) { Val v; begin(); *err = get_val(A4(p), set, field, T_I32, &v); return (int)v.i; }
long long GetField_int64(chAddrP *p, short set, short field, short *err) { Val v; begin(); *err = get_val(A4(p), set, field, T_I64, &v); return v.i; }
short SetField_int32(chAddrP *p, short set, short field, int x) { Val v = num(x); begin(); return set_val(A4(p), set, field, &v); }
short SetField_int64(chAddrP *p, short set, short field, long long x) { Val v = num(x); begin(); return set_val(A4(p), set, field, &v); }
short SetField_flt32(chAddrP *p, short set, short field, float x) { Val v = flt(x); begin(); return set_val(A4(p), set, field, &v); }
short SetFieldValue_iNet(unsigned char n, unsigned char d, unsigned char m, unsigned char c, short set, short field, float x) {
    Val v = flt(x);
    begin();
    return set_val(n, d, m, c, set, field, &v);
}
/* intention 1 reads the value, 2 writes it (returning the error code) */
int iNet_int32(unsigned char n, unsigned char d, unsigned char m, unsigned char c, short set, short field, short intention, int x) {
    Val v = num(x);
    begin();
    if (intention == 1) return get_val(n, d, m, c, set, field, T_I32, &v) ? 0 : (int)v.i;
    return intention == 2 ? set_val(n, d, m, c, set, field, &v) : fail(E_VALUE);
}
/* Names at every level: the deepest non-zero part of the address says which level is meant. */
static short name_of(const int a[6], char *out) {
    int lvl = 5;
    while (lvl > 0 && !a[lvl]) lvl--;
    const char *s = NULL;
    if (lvl <= 2) {
        const Module *mo = module(lvl + 1, a[0], a[1], a[2]);
        s = !mo ? NULL : lvl == 0 ? mo->netName : lvl == 1 ? mo->devName : mo->modName;
    } else {
        Chan *c = find(a[0], a[1], a[2], a[3]);
        int g = c && lvl > 3 ? gidx(c, a[4]) : -1;
        if (lvl == 3) s = c ? chan_name(c) : NULL;
        else if (g >= 0 && lvl == 4) s = c->k->g[g]->name;
        else if (g >= 0 && a[5] >= 1 && a[5] <= c->k->g[g]->nf) s = c->k->g[g]->f[a[5] - 1].name;
    }
    if (!s) return E_ADDR;
    snprintf(out, STRMAX, "%s", s);
    return 0;
}
/* intention 1: the value as text into the caller's buffer (<= 256 bytes); 2: write the caller's
   text; 3: the name of the address */
short iNet_cString(unsigned char n, unsigned char d, unsigned char m, unsigned char c, short set, short field, short intention, long long addr) {
    char *s = (char *)(intptr_t)addr;
    Val v;
    begin();
    if (!s) return fail(E_VALUE);
    if (intention == 3) {
        int a[6] = {n, d, m, c, set, field};
        short e = name_of(a, v.s);
        strcpy(s, e ? "" : v.s);
        return fail(e);
    }
    if (intention == 1) { short e = get_val(n, d, m, c, set, field, T_TXT, &v); strcpy(s, v.s); return e; }
    if (intention != 2 || strnlen(s, STRMAX) >= STRMAX) return fail(E_VALUE);
    v.t = T_TXT, strcpy(v.s, s);
    return set_val(n, d, m, c, set, field, &v);
}
static const FDef *fdef(short n, short d, short m, short c, short set, short field) {
    Chan *x; int gi, fi;
    if (fail(locate(n, d, m, c, set, field, &x, &gi, &fi))) return NULL;
    return &x->k->g[gi]->f[fi];
}
short GET_USER_INTERFACE_TYPE(short n, short d, short m, short c, short set, short field) { begin(); const FDef *f = fdef(n, d, m, c, set, field); return f ? f->ui : 0; }
short GET_USER_INTERFACE_CATAGORY(short n, short d, short m, short c, short set, short field) { begin(); const FDef *f = fdef(n, d, m, c, set, field); return f ? f->cat : 0; }
short GET_NATIVE_STORAGE_TYPE(short n, short d, short m, short c, short set, short field) { begin(); const FDef *f = fdef(n, d, m, c, set, field); return f ? f->type : 0; }
short GET_NUMBER_OF_POPUP_ITEMS(short n, short d, short m, short c, short set, short field) {
    begin();
    const FDef *f = fdef(n, d, m, c, set, field);
    short k = f && f->pop ? 1 : 0;
    for (const char *p = f && f->pop ? f->pop : ""; *p; p++) k += *p == '|';
    return k;
}
short ENABLE_CHANNEL_DIGITIZATION(short n, short d, short m, short c) { Val v = num(1); begin(); return set_val(n, d, m, c, -7, 1, &v); }
short DISABLE_CHANNEL_DIGITIZATION(short n, short d, short m, short c) { Val v = num(2); begin(); return set_val(n, d, m, c, -7, 1, &v); }
short DisableAllChannelsForDigitizing(void) {
    begin();
    for (int i = 0; i < g_nch; i++)
        for (int g = 0; g < g_ch[i].k->ng; g++)
            if (g_ch[i].k->g[g]->type == -7 || g_ch[i].k->g[g]->type == -16) g_ch[i].v[g][0].i = 2;
    return 0;
}

/* ================================================================ exported: channels, modules */
float GET_CHANNEL_VALUE_FLT32(short n, short d, short m, short c) { Val v; begin(); get_val(n, d, m, c, -6, 1, T_F32, &v); return (float)v.f; }
int GET_CHANNEL_VALUE_INT32(short n, short d, short m, short c) { Val v; begin(); get_val(n, d, m, c, -6, 1, T_I32, &v); return (int)v.i; }
short SET_CHANNEL_VALUE_FLT32(short n, short d, short m, short c, float x) { Val v = flt(x); begin(); return set_val(n, d, m, c, -6, 1, &v); }
short SET_CHANNEL_VALUE_INT32(short n, short d, short m, short c, int x) { Val v = num(x); begin(); return set_val(n, d, m, c, -6, 1, &v); }
static const Kind *kind(short n, short d, short m, short c) { Chan *x = find(n, d, m, c); if (!x) fail(E_ADDR); return x ? x->k : NULL; }
short GET_CHANNEL_IN_OR_OUT_DIRECTION(short n, short d, short m, short c) { begin(); const Kind *k = kind(n, d, m, c); return !k ? 0 : k->dir & DIR_IN ? 1 : k->dir & DIR_OUT ? -1 : 0; }
short GET_CHANNEL_TYPE(short n, short d, short m, short c) { begin(); const Kind *k = kind(n, d, m, c); return k ? k->type : 0; }
short GET_CHANNEL_CATEGORY(short n, short d, short m, short c) { begin(); const Kind *k = kind(n, d, m, c); return k ? k->cat : 0; }
int GET_CHANNEL_DIRECTION_FLAGS(short n, short d, short m, short c) { begin(); const Kind *k = kind(n, d, m, c); return k ? k->dir : 0; }
int GET_CHANNEL_APPLICATION_FLAGS(short n, short d, short m, short c) { begin(); const Kind *k = kind(n, d, m, c); return k ? k->app : 0; }
short GET_CHANNEL_DIGITIZEABLE(short n, short d, short m, short c) { begin(); const Kind *k = kind(n, d, m, c); return k && (k->app & APP_DIGITIZE); }

/* Module temperatures warm up from the moment the driver loads; full accuracy within 1 C of settled. */
static double pcb_temp(const Module *mo) { return mo->model ? 25.0 + 10.0 * (1.0 - exp(-now() / 300.0)) : 0; }
static double box_temp(const Module *mo) { return mo->wbModel ? 22.0 + 2.0 * (1.0 - exp(-now() / 600.0)) : 0; }
static short accurate(const Module *mo) { return mo->model && pcb_temp(mo) > 34.0; }
static const Module *mod3(short n, short d, short m) { const Module *mo = module(3, n, d, m); if (!mo) fail(E_ADDR); return mo; }
short GET_MODULE_MODEL_NUMBER(short n, short d, short m) { begin(); const Module *mo = mod3(n, d, m); return mo ? mo->model : 0; }
short GET_MODULE_TYPE(short n, short d, short m) { begin(); const Module *mo = mod3(n, d, m); return mo ? mo->type : 0; }
float GET_MODULE_PCB_TEMPERATURE_C(short n, short d, short m) { begin(); const Module *mo = mod3(n, d, m); return mo ? (float)pcb_temp(mo) : 0; }
float GET_MODULE_REFERENCE_VOLTAGE_READBACK(short n, short d, short m) {   /* a 2.5 V reference, 5 ppm/C */
    begin();
    const Module *mo = mod3(n, d, m);
    return mo && mo->model ? (float)(2.5 * (1.0 + 5e-6 * (pcb_temp(mo) - 25.0))) : 0;
}
short GET_MODULE_HARDWARE_STATUS_FLAGS(short n, short d, short m) {   /* 1 = warming up, 2 = simulated */
    begin();
    const Module *mo = mod3(n, d, m);
    return mo && mo->model ? (short)((accurate(mo) ? 0 : 1) | (mo->simulated ? 2 : 0)) : 0;
}
short GET_MODULE_ON_OFF_SIMULATION_STATE(short n, short d, short m) { begin(); const Module *mo = mod3(n, d, m); return mo ? mo->simulated : 0; }
short GET_MODULE_FULL_ACCURACY_STATUS(short n, short d, short m) { begin(); const Module *mo = mod3(n, d, m); return mo ? accurate(mo) : 0; }
short GET_WIRING_BOX_MODEL_NUMBER(short n, short d, short m) { begin(); const Module *mo = mod3(n, d, m); return mo ? mo->wbModel : 0; }
float GET_WIRING_BOX_TEMPERATURE_C(short n, short d, short m) { begin(); const Module *mo = mod3(n, d, m); return mo ? (float)box_temp(mo) : 0; }

static int app_of_module(const chAddrP *p) {
    int app = 0;
    for (int i = 0; i < g_nch; i++)
        if (!memcmp(g_ch[i].a, p, 3)) app |= g_ch[i].k->app;
    return app;
}
short Get_Channel_Information(chAddrP *p, short *n, short *d, short *m, short *c, short *exists,
        short *usable, short *simulated, short *type, short *cat, int *dir, int *app, short *model) {
    begin();
    Chan *x = find(A4(p));
    const Module *mo = module(3, p->net, p->dev, p->mod);
    *n = p->net, *d = p->dev, *m = p->mod, *c = p->ch;
    *exists = *usable = x != NULL, *simulated = x && mo ? mo->simulated : 0;
    *type = x ? x->k->type : 0, *cat = x ? x->k->cat : 0, *dir = x ? x->k->dir : 0, *app = x ? x->k->app : 0;
    *model = x && mo ? mo->model : 0;
    return fail(x ? 0 : E_ADDR);
}
short Get_Module_Information(chAddrP *p, short forceTempMeasurement, short *n, short *d, short *m, short *exists,
        short *usable, short *simulated, int *app, short *model, short *wbModel, float *tempC, float *wbTempC) {
    begin();
    const Module *mo = module(3, p->net, p->dev, p->mod);
    (void)forceTempMeasurement;   /* temperatures are always measured */
    *n = p->net, *d = p->dev, *m = p->mod;
    *exists = *usable = mo != NULL, *simulated = mo ? mo->simulated : 0, *app = mo ? app_of_module(p) : 0;
    *model = mo ? mo->model : 0, *wbModel = mo ? mo->wbModel : 0;
    *tempC = mo ? (float)pcb_temp(mo) : 0, *wbTempC = mo ? (float)box_temp(mo) : 0;
    return fail(mo ? 0 : E_ADDR);
}

/* Channel searches walk the system's channels (networks >= 1) in address order from start. */
typedef struct { int all, plus, minus, out, hs, en, onePerMod; } Filter;
static int matches(const Chan *c, const Filter *f) {
    int app = c->k->app;
    if (f->all) return 1;
    if (f->out ? !(app & APP_VOUT) : !((f->plus && (app & APP_VIN_PLUS)) || (f->minus && (app & APP_VIN_MINUS)))) return 0;
    return (!f->hs || (app & APP_DIGITIZE)) && (!f->en || enabled(c));
}
static short search(chAddrP *arr, int bytes, const chAddrP *start, int nth, int req, const Filter *f, short *found) {
    int cap = bytes / (int)sizeof(chAddrP), lastMod = -1;
    *found = 0;
    if (!arr || bytes < 0) return fail(E_VALUE);
    for (int i = 0; i < g_nch; i++) {
        const Chan *c = &g_ch[i];
        int mk = c->a[0] << 16 | c->a[1] << 8 | c->a[2];
        if (!c->a[0] || memcmp(c->a, start, 4) < 0 || !matches(c, f)) continue;
        if (!f->all && f->onePerMod && mk == lastMod) continue;
        lastMod = mk;
        if (nth > 0) { nth--; continue; }
        if (*found >= req) break;
        if (*found >= cap) return fail(E_SMALL);
        memcpy(&arr[(*found)++], c->a, 4);
    }
    return 0;
}
short Get_M_Channels_starting_At_The_Nth_Channel_WithinTheEntireSystem(chAddrP *arr, int bytes, chAddrP *start, short nth, short req, short *found) {
    Filter f = {.all = 1};
    begin();
    return search(arr, bytes, start, nth, req, &f, found);
}
short Get_List_of_Voltage_Input_Channels(chAddrP *arr, int bytes, chAddrP *start, short nth, short req, short plus,
        short minus, short onlySupportHs, short onlyEnabledHs, short all, short onePerModule, short *found) {
    Filter f = {all != 0, plus != 0, minus != 0, 0, onlySupportHs != 0, onlyEnabledHs != 0, onePerModule != 0};
    begin();
    return search(arr, bytes, start, nth, req, &f, found);
}
short Get_List_of_Voltage_Output_Channels(chAddrP *arr, int bytes, chAddrP *start, short nth, short req, short onlySupportHs, short *found) {
    Filter f = {.out = 1, .hs = onlySupportHs != 0};
    begin();
    return search(arr, bytes, start, nth, req, &f, found);
}

/* ================================================================ exported: timing, trigger */
short Set_iNet_TIMING_Parameters_32or64(double rate, long long pps, long long scans, short stripChart, short saveData, short overflowAlert, short switchAccurately) {
    begin();
    short e = timing(rate, pps, scans, stripChart);
    if (!e) tm.saveData = saveData, tm.overflowAlert = overflowAlert, tm.switchAcc = switchAccurately;
    return fail(e);
}
double GET_SAMPLE_RATE_IN_HZ(short n) { begin(); return fail(controller(n)) ? 0 : acquiring() ? run.rate : actual_rate(n_enabled()); }
short SET_SAMPLE_RATE_IN_HZ(short n, double r) { begin(); return fail(controller(n) ? E_ADDR : timing(r, tm.pps, tm.scans, tm.cont)); }
long long GET_POINTS_PER_SCAN(short n) { begin(); return fail(controller(n)) ? 0 : tm.pps; }
short SET_POINTS_PER_SCAN(short n, long long p) { begin(); return fail(controller(n) ? E_ADDR : timing(tm.rate, p, tm.scans, tm.cont)); }
long long GET_NUMBER_OF_SCANS(short n) { begin(); return fail(controller(n)) ? 0 : tm.scans; }
short SET_NUMBER_OF_SCANS(short n, long long s) { begin(); return fail(controller(n) ? E_ADDR : timing(tm.rate, tm.pps, s, tm.cont)); }
short GET_SCAN_MODE(short n) { begin(); return fail(controller(n)) ? 0 : tm.cont ? 2 : 1; }   /* 1 scans, 2 strip chart */
short SET_SCAN_MODE(short n, short mode) {
    begin();
    return fail(controller(n) ? E_ADDR : mode != 1 && mode != 2 ? E_VALUE : timing(tm.rate, tm.pps, tm.scans, mode == 2));
}
int GET_NETWORK_BPS(short n) { begin(); return fail(controller(n)) ? 0 : module(1, n, 0, 0)->bps; }
short CONTROLLER_IS_DIGITIZING(short n) { begin(); return fail(controller(n)) ? 0 : acquiring(); }
double SECONDS_SINCE_RESET(short n) { begin(); return children(1, n, 0, 0) < 0 ? (fail(E_ADDR), 0) : now(); }
short SET_SAVE_DATA(short option) { begin(); tm.saveData = option; return 0; }
short SET_OVERFLOW_ALERT(short showAlert) { begin(); tm.overflowAlert = showAlert; return 0; }
/* The trigger is kept (and saved) but not simulated: runs start when button 1 is pressed. */
short Set_iNet_TRIGGER_Parameters(short mode, float threshold, short slope, float preTriggerSecs, chAddrP *src) {
    begin();
    if (!find(A4(src))) return fail(E_ADDR);
    trg.mode = mode, trg.threshold = threshold, trg.slope = slope, trg.preSecs = preTriggerSecs;
    trg.src[0] = src->net, trg.src[1] = src->dev, trg.src[2] = src->mod, trg.src[3] = src->ch;
    return 0;
}
short SET_TRIGGER_MODE(short n, short mode) { begin(); if (fail(controller(n))) return g_err; trg.mode = mode; return 0; }
short SET_TRIGGER_THRESHOLD(short n, float t) { begin(); if (fail(controller(n))) return g_err; trg.threshold = t; return 0; }
short SET_TRIGGER_SLOPE(short n, short s) { begin(); if (fail(controller(n))) return g_err; trg.slope = s; return 0; }
short SET_TRIGGER_SOURCE(short n, short field, short value) {   /* fields 5 network, 7 device, 6 module, 8 channel */
    static const int part[] = {0, 2, 1, 3};
    begin();
    if (fail(controller(n))) return g_err;
    if (field < 5 || field > 8) return fail(E_ADDR);
    trg.src[part[field - 5]] = value;
    return 0;
}

/* ================================================================ exported: digitizing */
short SET_UP_DIGITIZATION(void) { begin(); return fail(controller(1) ? E_ADDR : setup()); }
short PRESS_iNet_BUTTON(short button) {   /* 1 start, 2 stop, 3 load state, 4 save state */
    begin();
    switch (button) {
    case 1: return fail(start_run());
    case 2: run.active = 0; return 0;
    case 3: return fail(state_file(0));
    case 4: return fail(state_file(1));
    }
    return fail(E_VALUE);
}
/* Consumes the previous block if it was accessed, then offers the next one: every point of the
   current scan that has been acquired and not yet pulled. */
short Service_All_iNet_Digitize_Buffers_32or64(unsigned char net, short *isLast, short *toScanEnd, short *finished, long long *scansPulled, long long *scansPushed) {
    begin();
    *isLast = *toScanEnd = 0, *finished = 1, *scansPulled = *scansPushed = 0;
    if (controller(net)) return fail(E_ADDR);
    if (!run.active) return fail(E_STATE);
    if (run.accessed) run.pulled = run.b1, run.accessed = 0;
    long long a = avail(), s = run.pulled, se = (s / run.pps + 1) * run.pps;
    run.b0 = s, run.b1 = a < se ? a : se;
    *toScanEnd = run.b1 > s && run.b1 == se;
    *isLast = !run.cont && run.b1 > s && run.b1 == run.total;
    *finished = !acquiring(), *scansPulled = s / run.pps, *scansPushed = a / run.pps;
    return 0;
}
/* Writes the offered block of the channel's samples into its user buffer (or, when asked or when
   it has none, its driver buffer) at the block's place in the scan. */
short Access_Digitized_Data_In_Ram_Buffer_32or64(chAddrP *p, short useDriverBuffer, long long *bufferStart, long long *firstPt, long long *numPts, long long *scanNum) {
    begin();
    *bufferStart = *firstPt = *numPts = *scanNum = 0;
    Chan *c = find(A4(p));
    int k = 0;
    while (c && k < run.n && run.ch[k] != c) k++;
    if (!c) return fail(E_ADDR);
    if (!run.active || k == run.n) return fail(E_STATE);
    int user = !useDriverBuffer && on(c, -16), g = gidx(c, user ? -16 : -15);
    long long s0 = run.b0 - run.b0 % run.pps, size = c->v[g][2].i;
    float *b = (float *)(intptr_t)c->v[g][1].i;
    *bufferStart = (intptr_t)b, *firstPt = run.b0 - s0 + 1, *numPts = run.b1 - run.b0, *scanNum = run.b0 / run.pps + 1;
    if (!*numPts) return 0;
    if (!b) return fail(E_STATE);
    if ((run.b1 - s0) * 4 > size) return fail(E_SMALL);
    for (long long i = run.b0; i < run.b1; i++) b[i - s0] = (float)signal_v(c->n, i / run.rate);
    if (!user) c->v[g][4].i = run.b1 - s0;
    run.accessed = 1;
    return 0;
}

/* ================================================================ exported: state, windows */
short Get_instruNet_Network_State(long long addr, int size, int *numValid) {
    char *buf = NULL;
    size_t len = 0;
    begin();
    *numValid = 0;
    FILE *f = open_memstream(&buf, &len);
    if (!f) return fail(E_STATE);
    state_write(f, 0);
    fclose(f);
    short e = !addr ? E_VALUE : (long long)len > size ? E_SMALL : 0;
    if (!e) memcpy((void *)(intptr_t)addr, buf, len), *numValid = (int)len;
    free(buf);
    return fail(e);
}
short Set_instruNet_Network_State(long long addr, int numValid) {
    int nok, nbad;
    begin();
    if (!addr || numValid < 0) return fail(E_VALUE);
    char *t = malloc((size_t)numValid + 1);
    if (!t) return fail(E_SMALL);
    memcpy(t, (void *)(intptr_t)addr, numValid), t[numValid] = 0;
    short e = state_apply(t, 0, &nok, &nbad);
    free(t);
    return fail(e);
}
/* No screen here: applies the edits of iNet_window_<type>.txt in the -19 folder (state-file lines,
   no data) as if the user had made them, says so on stderr, and reports OK pressed. */
short Open_instruNet_Window(short type, short *n, short *d, short *m, short *c, short *set, short *field, short *okPressed) {
    char name[40], path[2 * STRMAX + 2];
    int nok = 0, nbad = 0;
    short e = 0;
    begin();
    (void)n, (void)d, (void)m, (void)c, (void)set, (void)field;
    snprintf(name, sizeof name, "iNet_window_%d.txt", type);
    folder_path(path, sizeof path, name);
    char *txt = slurp(path);
    int found = txt != NULL;
    if (found) e = state_apply(txt, 0, &nok, &nbad), free(txt);
    fprintf(stderr, "iNet32 stand-in: instruNet window %d (no screen): %d edit(s) applied, %d refused, from %s%s\n",
            type, nok, nbad, path, found ? "" : " (no such file)");
    *okPressed = 1;
    return fail(e);
}

/* ================================================================ exported: memory and DSP */
void iNet_memcopy_32or64(long long src, long long dst, long long numBytes) {
    begin();
    if (numBytes <= 0) return;
    if (!src || !dst) { fail(E_VALUE); return; }
    memmove((void *)(intptr_t)dst, (const void *)(intptr_t)src, (size_t)numBytes);
}
/* In place: 2^power real floats become the (re, im) pairs of bins 0 .. 2^power/2 - 1. */
void fft_DLL(long long addr, short power) {
    float *x = (float *)(intptr_t)addr;
    begin();
    if (!x || power < 1 || power > 26) { fail(E_VALUE); return; }
    size_t n = (size_t)1 << power;
    double *re = malloc(2 * n * sizeof *re), *im = re + n;
    if (!re) { fail(E_SMALL); return; }
    for (size_t i = 0; i < n; i++) {   /* bit-reversed order */
        size_t j = 0;
        for (int b = 0; b < power; b++) j |= ((i >> b) & 1) << (power - 1 - b);
        re[j] = x[i], im[j] = 0;
    }
    for (size_t len = 2; len <= n; len <<= 1)
        for (size_t i = 0; i < n; i += len)
            for (size_t k = 0; k < len / 2; k++) {
                double a = -2.0 * M_PI * k / len, wr = cos(a), wi = sin(a);
                size_t p = i + k, q = p + len / 2;
                double tr = re[q] * wr - im[q] * wi, ti = re[q] * wi + im[q] * wr;
                re[q] = re[p] - tr, im[q] = im[p] - ti, re[p] += tr, im[p] += ti;
            }
    for (size_t k = 0; k < n / 2; k++) x[2 * k] = (float)re[k], x[2 * k + 1] = (float)im[k];
    free(re);
}
short MultiplyArrayByHammWindow_DLL(long long addr, short power) {
    float *x = (float *)(intptr_t)addr;
    begin();
    if (!x || power < 1 || power > 26) return fail(E_VALUE);
    size_t n = (size_t)1 << power;
    for (size_t i = 0; i < n; i++) x[i] *= (float)(0.54 - 0.46 * cos(2.0 * M_PI * i / (n - 1)));
    return 0;
}
void ComplexToMagnitudes_DLL(long long addr, int n) {   /* element k = |pair k| / n */
    float *x = (float *)(intptr_t)addr;
    begin();
    if (!x || n < 0) { fail(E_VALUE); return; }
    for (int k = 0; k < n; k++) x[k] = (float)(hypot(x[2 * k], x[2 * k + 1]) / n);
}
