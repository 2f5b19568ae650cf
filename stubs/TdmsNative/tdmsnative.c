/*
 * Stand-in for the native TDMS library (libtdmsnative) that NationalInstruments.Tdms calls through
 * TdmsNativeMethods. It exports exactly the functions declared there. A file keeps its channel
 * groups, channels, properties and values in memory; saving appends segments in the published
 * TDMS layout (format 1.0 or 2.0, big-endian when asked for), opening reads every segment back.
 * Handles are pointers to the objects; groups and channels belong to their file and are freed
 * when it is closed. Hosts are little-endian (x86-64, Arm64).
 */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

enum { E_ARG = -1, E_NOFILE = -2, E_IO = -3, E_FORMAT = -4, E_TYPE = -5, E_COUNT = -6, E_RO = -7,
       E_NOPROP = -8, E_EXISTS = -9, E_MEM = -10, E_RANGE = -11 };

static const char *messages[] = {
    "No error.",
    "An argument is not valid.",
    "The file does not exist or cannot be opened.",
    "The file cannot be written.",
    "The file is not a TDMS file, is damaged, or uses a layout this library does not read.",
    "The value does not have the data type of the channel or property.",
    "The number of values does not divide evenly among the channels, or no channel was given.",
    "The file is opened read-only.",
    "The property does not exist.",
    "A channel group or channel with this name already exists.",
    "Out of memory.",
    "The requested values are beyond the end of the channel.",
};

typedef struct { char *name; uint32_t type; char *s; unsigned char v[16]; } Prop;
typedef struct File File;
typedef struct Obj Obj;
struct Obj {
    File *file; Obj *parent; char *name;        /* name is NULL for the file object */
    Prop *props; size_t np;
    Obj **kids; size_t nk;
    int dirty;                                  /* new or changed properties, not yet saved */
    uint32_t type;                              /* channels: data type; values follow, strings as char* */
    unsigned char *data; uint64_t n, cap, saved;
    uint32_t rtype; uint64_t rcount, rbytes;    /* raw data index while reading */
};
typedef struct { Obj **ch; size_t nch; uint64_t m; int inter; } Rec;  /* an append not yet saved */
struct File { Obj root; char *path; uint32_t ver; int big, ro, renamed; Rec *recs; size_t nrec; };

typedef struct { unsigned char *p; size_t n, cap; } Buf;
typedef struct { const unsigned char *p, *e; int big, bad; } Rd;

static size_t tsz(uint32_t t)
{
    switch (t) {
    case 1: case 5: case 33: return 1;
    case 2: case 6: return 2;
    case 3: case 7: case 9: return 4;
    case 4: case 8: case 10: return 8;
    case 68: return 16;
    case 32: return sizeof(char *);
    }
    return 0;
}

static char *sdup(const char *s)
{
    size_t n = strlen(s ? s : "") + 1;
    return memcpy(malloc(n), s ? s : "", n);
}
#define STR(c, i) (((char **)(c)->data)[i])

/* ---- objects and properties ---- */

static Prop *pfind(Obj *o, const char *name)
{
    size_t i;
    for (i = 0; i < o->np; i++)
        if (!strcmp(o->props[i].name, name)) return &o->props[i];
    return NULL;
}

/* Stores a property; v is the string for type 32, else the value in its stored width. */
static void pput(Obj *o, const char *name, uint32_t t, const void *v)
{
    Prop *p = pfind(o, name);
    if (!p) {
        o->props = realloc(o->props, (o->np + 1) * sizeof *p);
        p = memset(&o->props[o->np++], 0, sizeof *p);
        p->name = sdup(name);
    }
    free(p->s);
    p->s = t == 32 ? sdup(v) : NULL;
    if (t != 32) memcpy(p->v, v, tsz(t));
    p->type = t;
    o->dirty = 1;
}

static Obj *kid(Obj *o, const char *name)
{
    size_t i;
    for (i = 0; i < o->nk; i++)
        if (!strcmp(o->kids[i]->name, name)) return o->kids[i];
    return NULL;
}

static Obj *mkkid(Obj *o, const char *name)
{
    Obj *k = calloc(1, sizeof *k);
    k->file = o->file; k->parent = o; k->name = sdup(name); k->dirty = 1;
    o->kids = realloc(o->kids, (o->nk + 1) * sizeof *o->kids);
    return o->kids[o->nk++] = k;
}

/* Lists o and its descendants in file order: all of them, or only those with unsaved properties. */
static void walk(Obj *o, Obj ***l, size_t *n, int all)
{
    size_t i;
    if (all || o->dirty) { *l = realloc(*l, (*n + 1) * sizeof **l); (*l)[(*n)++] = o; }
    for (i = 0; i < o->nk; i++) walk(o->kids[i], l, n, all);
}

static void ofree(Obj *o)
{
    size_t i;
    for (i = 0; i < o->np; i++) { free(o->props[i].name); free(o->props[i].s); }
    for (i = 0; i < o->nk; i++) { ofree(o->kids[i]); free(o->kids[i]); }
    if (o->type == 32) for (i = 0; i < o->n; i++) free(STR(o, i));
    free(o->props); free(o->kids); free(o->data); free(o->name);
}

static void ffree(File *f)
{
    size_t i;
    for (i = 0; i < f->nrec; i++) free(f->recs[i].ch);
    ofree(&f->root); free(f->recs); free(f->path); free(f);
}

static File *fnew(const char *path, int ro)
{
    File *f = calloc(1, sizeof *f);
    f->root.file = f; f->path = sdup(path); f->ver = 4713; f->ro = ro;
    return f;
}

/* Appends m values to channel c; value i is read at v + i * stride * (element size). */
static int put(Obj *c, const unsigned char *v, uint64_t m, size_t stride)
{
    size_t es = tsz(c->type);
    uint64_t i;
    if (c->n + m > c->cap) {
        uint64_t cap = c->n + m > 2 * c->cap ? c->n + m : 2 * c->cap;
        unsigned char *d = realloc(c->data, cap * es);
        if (!d) return E_MEM;
        c->data = d; c->cap = cap;
    }
    for (i = 0; i < m; i++) {
        const unsigned char *src = v + i * stride * es;
        if (c->type == 32) STR(c, c->n + i) = sdup(*(char *const *)src);
        else memcpy(c->data + (c->n + i) * es, src, es);
    }
    c->n += m;
    return 0;
}

/* ---- writing ---- */

/* swap reverses the bytes of one value: a big-endian time stamp thus has its seconds first. */
static void bput(Buf *b, const void *v, size_t n, int swap)
{
    size_t i;
    if (b->n + n > b->cap) { b->cap = 2 * (b->n + n); b->p = realloc(b->p, b->cap); }
    for (i = 0; i < n; i++) b->p[b->n + i] = ((const unsigned char *)v)[swap ? n - 1 - i : i];
    b->n += n;
}
static void b32(Buf *b, uint32_t x, int big) { bput(b, &x, 4, big); }
static void b64(Buf *b, uint64_t x, int big) { bput(b, &x, 8, big); }
static void bstr(Buf *b, const char *s, int big) { b32(b, (uint32_t)strlen(s), big); bput(b, s, strlen(s), 0); }

static void bpath(Buf *b, Obj *o)
{
    const char *s;
    if (!o->parent) return;
    bpath(b, o->parent);
    bput(b, "/'", 2, 0);
    for (s = o->name; *s; s++) {
        bput(b, s, 1, 0);
        if (*s == '\'') bput(b, s, 1, 0);          /* a quote in a name is doubled */
    }
    bput(b, "'", 1, 0);
}

/* Writes one segment listing the objects o[0..n): their raw data index (cnt[i] values from each
   channel's first unsaved value, none when cnt is NULL) and, when props is set, their properties. */
static int seg(File *f, FILE *fp, Obj **o, size_t n, const uint64_t *cnt, int inter, int props)
{
    Buf m = {0}, r = {0}, l = {0};
    int big = f->big, ok;
    uint32_t toc = 0x2 | 0x4 | (inter ? 0x20 : 0) | (big ? 0x40 : 0);
    size_t i, j, es;
    uint64_t k;
    b32(&m, (uint32_t)n, big);
    for (i = 0; i < n; i++) {
        Obj *c = o[i];
        Buf p = {0};
        bpath(&p, c);
        if (!p.n) bput(&p, "/", 1, 0);
        b32(&m, (uint32_t)p.n, big); bput(&m, p.p, p.n, 0); free(p.p);
        k = cnt ? cnt[i] : 0; es = tsz(c->type);
        if (!c->type) b32(&m, 0xFFFFFFFF, big);
        else {
            b32(&m, c->type == 32 ? 28 : 20, big); b32(&m, c->type, big); b32(&m, 1, big); b64(&m, k, big);
            if (c->type == 32) {
                uint64_t t = 0;
                for (j = 0; j < k; j++) t += strlen(STR(c, c->saved + j));
                b64(&m, 4 * k + t, big);
                for (j = 0, t = 0; j < k; j++) b32(&r, (uint32_t)(t += strlen(STR(c, c->saved + j))), big);
                for (j = 0; j < k; j++) bput(&r, STR(c, c->saved + j), strlen(STR(c, c->saved + j)), 0);
            } else if (!inter)
                for (j = 0; j < k; j++) bput(&r, c->data + (c->saved + j) * es, es, big);
        }
        b32(&m, props ? (uint32_t)c->np : 0, big);
        for (j = 0; props && j < c->np; j++) {
            Prop *q = &c->props[j];
            bstr(&m, q->name, big); b32(&m, q->type, big);
            if (q->type == 32) bstr(&m, q->s, big); else bput(&m, q->v, tsz(q->type), big);
        }
    }
    for (k = 0; inter && k < cnt[0]; k++)
        for (i = 0; i < n; i++) bput(&r, o[i]->data + (o[i]->saved + k) * tsz(o[i]->type), tsz(o[i]->type), big);
    if (r.n) toc |= 0x8;
    bput(&l, "TDSm", 4, 0); b32(&l, toc, 0); b32(&l, f->ver, big); b64(&l, m.n + r.n, big); b64(&l, m.n, big);
    ok = fwrite(l.p, 1, l.n, fp) == l.n && fwrite(m.p, 1, m.n, fp) == m.n && (!r.n || fwrite(r.p, 1, r.n, fp) == r.n);
    for (i = 0; cnt && i < n; i++) o[i]->saved += cnt[i];
    free(l.p); free(m.p); free(r.p);
    return ok ? 0 : E_IO;
}

/* Rewrites the file on disk as one segment holding every object with all its properties and values. */
static int whole(File *f)
{
    Obj **l = NULL;
    size_t n = 0, i;
    uint64_t *cnt;
    FILE *fp;
    int e;
    walk(&f->root, &l, &n, 1);
    cnt = malloc(n * sizeof *cnt);
    for (i = 0; i < n; i++) { cnt[i] = l[i]->n; l[i]->saved = 0; l[i]->dirty = 0; }
    if (!(fp = fopen(f->path, "wb"))) e = E_IO;
    else {
        e = seg(f, fp, l, n, cnt, 0, 1);
        if (fclose(fp) && !e) e = E_IO;
    }
    free(cnt); free(l);
    return e;
}

/* Appends to the file on disk: one segment with the new or changed objects, then one per append.
   After a rename the old paths are in the file, so it is written anew instead. */
static int flush(File *f)
{
    Obj **d = NULL;
    size_t n = 0, i, j;
    int e = 0;
    FILE *fp;
    if (f->ro) return 0;
    if (f->renamed) {
        for (i = 0; i < f->nrec; i++) free(f->recs[i].ch);
        f->nrec = 0; f->renamed = 0;
        return whole(f);
    }
    walk(&f->root, &d, &n, 0);
    if (n || f->nrec) {
        if (!(fp = fopen(f->path, "ab"))) { free(d); return E_IO; }
        if (n) e = seg(f, fp, d, n, NULL, 0, 1);
        for (i = 0; i < n; i++) d[i]->dirty = 0;
        for (i = 0; i < f->nrec; i++) {
            Rec *r = &f->recs[i];
            uint64_t *cnt = malloc(r->nch * sizeof *cnt);
            for (j = 0; j < r->nch; j++) cnt[j] = r->m;
            if (!e) e = seg(f, fp, r->ch, r->nch, cnt, r->inter, 0);
            free(cnt); free(r->ch);
        }
        f->nrec = 0;
        if (fclose(fp) && !e) e = E_IO;
    }
    free(d);
    return e;
}

/* ---- reading ---- */

static void rget(Rd *r, void *v, size_t n)
{
    size_t i;
    if ((size_t)(r->e - r->p) < n) { r->bad = 1; memset(v, 0, n); return; }
    for (i = 0; i < n; i++) ((unsigned char *)v)[i] = r->p[r->big ? n - 1 - i : i];
    r->p += n;
}
static uint32_t r32(Rd *r) { uint32_t x; rget(r, &x, 4); return x; }
static uint64_t r64(Rd *r) { uint64_t x; rget(r, &x, 8); return x; }
static char *rstr(Rd *r)
{
    uint32_t n = r32(r);
    char *s;
    if ((size_t)(r->e - r->p) < n) { r->bad = 1; n = 0; }
    s = malloc(n + 1);
    memcpy(s, r->p, n); s[n] = 0; r->p += n;
    return s;
}

/* Finds or creates the object of a path: "/", "/'group'" or "/'group'/'channel'". */
static Obj *opath(File *f, const char *p)
{
    Obj *o = &f->root, *c;
    char *nm = malloc(strlen(p) + 1);
    int depth = 0;
    while (p[0] == '/' && p[1] == '\'' && depth++ < 2) {
        size_t k = 0;
        for (p += 2; *p && !(*p == '\'' && p[1] != '\''); p += *p == '\'' ? 2 : 1) nm[k++] = *p;
        nm[k] = 0;
        if (!*p++) { o = NULL; break; }
        o = (c = kid(o, nm)) ? c : mkkid(o, nm);
    }
    free(nm);
    return o && (o == &f->root ? !strcmp(p, "/") : !*p) ? o : NULL;
}

static int meta(File *f, Rd *r, Obj ***l, size_t *nl)
{
    uint32_t n = r32(r), i, j, np, ix, t;
    size_t k;
    for (i = 0; i < n && !r->bad; i++) {
        char *s = rstr(r);
        Obj *o = opath(f, s);
        free(s);
        if (!o) return E_FORMAT;
        ix = r32(r);
        if (ix == 0xFFFFFFFF) o->rcount = o->rbytes = 0;
        else {
            if (ix == 0x69120000 || ix == 0x69130000 || !o->parent || !o->parent->parent) return E_FORMAT;
            if (ix) {
                o->rtype = r32(r); r32(r); o->rcount = r64(r);
                o->rbytes = o->rtype == 32 ? r64(r) : o->rcount * tsz(o->rtype);
            }
            if (!tsz(o->rtype) || (o->type && o->type != o->rtype)) return E_FORMAT;
            o->type = o->rtype;
            for (k = 0; k < *nl && (*l)[k] != o; k++) ;
            if (k == *nl) { *l = realloc(*l, (*nl + 1) * sizeof **l); (*l)[(*nl)++] = o; }
        }
        np = r32(r);
        for (j = 0; j < np && !r->bad; j++) {
            char *name = rstr(r), *v = NULL;
            unsigned char b[16];
            t = r32(r);
            if (t == 32) v = rstr(r); else if (tsz(t)) rget(r, b, tsz(t)); else { free(name); return E_FORMAT; }
            pput(o, name, t, t == 32 ? (void *)v : b);
            free(name); free(v);
        }
    }
    return r->bad ? E_FORMAT : 0;
}

static int raw(Rd *r, Obj **l, size_t nl, int inter)
{
    uint64_t chunk = 0, mx = 0, j, left = (uint64_t)(r->e - r->p);
    size_t i;
    unsigned char v[16];
    int e = 0;
    for (i = 0; i < nl; i++) {
        if (l[i]->rbytes > left || (chunk += l[i]->rbytes) > left) return E_FORMAT;
        if (l[i]->rcount > mx) mx = l[i]->rcount;
        if (l[i]->type == 32 && l[i]->rcount && (inter || l[i]->rcount > l[i]->rbytes / 4)) return E_FORMAT;
    }
    while (chunk && !e && !r->bad && (uint64_t)(r->e - r->p) >= chunk) {
        for (j = 0; inter && j < mx && !e && !r->bad; j++)
            for (i = 0; i < nl && !e; i++)
                if (j < l[i]->rcount) { rget(r, v, tsz(l[i]->type)); e = put(l[i], v, 1, 1); }
        for (i = 0; !inter && i < nl && !e; i++) {
            Obj *c = l[i];
            const unsigned char *base = r->p + 4 * (c->type == 32 ? c->rcount : 0), *end = r->p + c->rbytes;
            uint32_t prev = 0, off;
            for (j = 0; c->type == 32 && j < c->rcount && !e; j++, prev = off) {
                char *s;
                off = r32(r);
                if (off < prev || off > end - base) return E_FORMAT;
                s = malloc(off - prev + 1);
                memcpy(s, base + prev, off - prev); s[off - prev] = 0;
                e = put(c, (unsigned char *)&s, 1, 1);
                free(s);
            }
            if (c->type == 32) r->p = end;
            for (j = 0; c->type != 32 && j < c->rcount && !e && !r->bad; j++) { rget(r, v, tsz(c->type)); e = put(c, v, 1, 1); }
        }
    }
    return e ? e : r->bad ? E_FORMAT : 0;
}

static int load(const char *path, int ro, File **out)
{
    FILE *fp = path ? fopen(path, "rb") : NULL;
    unsigned char *buf;
    const unsigned char *s, *end;
    long sz;
    File *f;
    Obj **l = NULL;
    size_t nl = 0, i;
    int e = 0, first = 1;
    if (!fp) return E_NOFILE;
    fseek(fp, 0, SEEK_END); sz = ftell(fp); rewind(fp);
    buf = malloc(sz + 1);
    if (fread(buf, 1, sz, fp) != (size_t)sz) e = E_NOFILE;
    fclose(fp);
    f = fnew(path, ro);
    for (s = buf; !e && buf + sz - s >= 28; s = end) {
        Rd r = { s + 4, buf + sz, 0, 0 };
        uint32_t toc = r32(&r), ver;
        uint64_t next, roff;
        r.big = !!(toc & 0x40);                    /* the mask is little-endian, the rest of the lead-in in its order */
        ver = r32(&r); next = r64(&r); roff = r64(&r);
        end = next > (uint64_t)(buf + sz - s - 28) ? buf + sz : s + 28 + next;
        if (memcmp(s, "TDSm", 4) || (ver != 4712 && ver != 4713) || roff > (uint64_t)(end - s - 28)) { e = E_FORMAT; break; }
        if (first) { f->ver = ver; f->big = r.big; first = 0; }
        r.e = end;
        if (toc & 0x4) nl = 0;
        if (toc & 0x2) e = meta(f, &r, &l, &nl);
        r.p = s + 28 + roff;
        if (!e && (toc & 0x8)) e = raw(&r, l, nl, toc & 0x20);
    }
    if (!e && s != buf + sz) e = E_FORMAT;                 /* bytes too few for a lead-in */
    free(buf); free(l); l = NULL; nl = 0;
    if (e) { ffree(f); return e; }
    walk(&f->root, &l, &nl, 1);
    for (i = 0; i < nl; i++) {
        if (l[i]->parent && !pfind(l[i], "name")) pput(l[i], "name", 32, l[i]->name);  /* the callers look groups and channels up by it */
        l[i]->dirty = 0; l[i]->saved = l[i]->n;
    }
    free(l);
    *out = f;
    return 0;
}

/* Rewrites the file on disk as one segment, in the format fmt (0 keeps the format). */
static int rewrite(const char *path, int fmt)
{
    File *f;
    int e;
    if ((e = load(path, 0, &f))) return e;
    if (fmt) { f->ver = fmt == 1 ? 4712 : 4713; f->big = f->big && fmt == 2; }
    e = whole(f);
    ffree(f);
    return e;
}

/* ---- files, groups, channels ---- */

const char *TDMS_GetLibraryErrorDescription(int code)
{
    return code <= 0 && code >= E_RANGE ? messages[-code] : "Unknown error.";
}

void TDMS_FreeMemory(void *p) { free(p); }

int TDMS_ConvertToFullType(uint32_t type, uint32_t *full, int *flag)
{
    *full = type;
    *flag = tsz(type) != 0;
    return 0;
}

int TDMS_CreateFileEx(const char *path, int fmt, int order, uint32_t bufferingDisabled, const char *title,
                      const char *author, const char *description, const char *url, File **out)
{
    FILE *fp;
    File *f;
    (void)bufferingDisabled;
    if (!path || (fmt != 1 && fmt != 2)) return E_ARG;
    if (!(fp = fopen(path, "wb"))) return E_IO;
    fclose(fp);
    f = fnew(path, 0);
    f->ver = fmt == 1 ? 4712 : 4713;
    f->big = fmt == 2 && order == 0;
    pput(&f->root, "title", 32, title); pput(&f->root, "author", 32, author);
    pput(&f->root, "description", 32, description); pput(&f->root, "url", 32, url);
    *out = f;
    return 0;
}

int TDMS_OpenFileEx(const char *path, int readOnly, uint32_t bufferingDisabled, File **out)
{
    (void)bufferingDisabled;
    return load(path, readOnly != 0, out);
}

int TDMS_SaveFile(File *f) { return flush(f); }

int TDMS_CloseFile(File *f)
{
    int e = flush(f);
    ffree(f);
    return e;
}

int TDMS_DefragmentFile(const char *path) { return rewrite(path, 0); }

int TDMS_ConvertFileFormat(const char *path, int fmt) { return fmt == 1 || fmt == 2 ? rewrite(path, fmt) : E_ARG; }

int TDMS_GetFileFormat(const char *path, int *fmt)
{
    unsigned char b[12] = {0};
    Rd r = { b + 4, b + 12, 0, 0 };
    uint32_t ver;
    FILE *fp = path ? fopen(path, "rb") : NULL;
    size_t n;
    if (!fp) return E_NOFILE;
    n = fread(b, 1, 12, fp);
    fclose(fp);
    r.big = !!(r32(&r) & 0x40);                    /* as in load: the mask, then the version in its order */
    ver = r32(&r);
    if (n < 12 || memcmp(b, "TDSm", 4) || (ver != 4712 && ver != 4713)) return E_FORMAT;
    *fmt = ver == 4712 ? 1 : 2;
    return 0;
}

static int add(Obj *o, const char *name, const char *description, Obj **out)
{
    if (o->file->ro) return E_RO;
    if (!name) return E_ARG;
    if (kid(o, name)) return E_EXISTS;
    *out = mkkid(o, name);
    pput(*out, "name", 32, name);
    pput(*out, "description", 32, description);
    return 0;
}

int TDMS_AddChannelGroup(File *f, const char *name, const char *description, Obj **out)
{
    return add(&f->root, name, description, out);
}

int TDMS_AddChannel(Obj *g, uint32_t type, const char *name, const char *description, const char *unit, Obj **out)
{
    int e;
    if (!tsz(type)) return E_TYPE;
    if ((e = add(g, name, description, out))) return e;
    (*out)->type = type;
    pput(*out, "unit_string", 32, unit);
    return 0;
}

static int kids(Obj *o, Obj **buf, size_t n)
{
    size_t i;
    for (i = 0; i < n && i < o->nk; i++) buf[i] = o->kids[i];
    return 0;
}

int TDMS_GetNumChannelGroups(File *f, uint32_t *n) { *n = (uint32_t)f->root.nk; return 0; }
int TDMS_GetChannelGroups(File *f, Obj **buf, size_t n) { return kids(&f->root, buf, n); }
int TDMS_GetNumChannels(Obj *g, uint32_t *n) { *n = (uint32_t)g->nk; return 0; }
int TDMS_GetChannels(Obj *g, Obj **buf, size_t n) { return kids(g, buf, n); }

/* Groups and channels are owned by their file; releasing a reference to one does nothing. */
int TDMS_CloseChannelGroup(Obj *g) { (void)g; return 0; }
int TDMS_CloseChannel(Obj *c) { (void)c; return 0; }

/* ---- raw data ---- */

int TDMS_GetNumDataValues(Obj *c, uint64_t *n) { *n = c->n; return 0; }

int TDMS_GetDataType(Obj *c, uint32_t *type)
{
    *type = c->type;
    return c->type ? 0 : E_TYPE;
}

int TDMS_AppendDataValuesMultiChannel(Obj **ch, size_t nch, const void *v, size_t nv, int layout, int save)
{
    File *f;
    size_t k, es;
    uint64_t m;
    Rec *r;
    int e;
    if (!nch || nv % nch) return E_COUNT;
    for (k = 0; k < nch; k++)
        if (!ch[k]->type || ch[k]->type != ch[0]->type || ch[k]->file != ch[0]->file) return E_TYPE;
    f = ch[0]->file;
    if (f->ro) return E_RO;
    m = nv / nch; es = tsz(ch[0]->type);
    for (k = 0; k < nch; k++)
        if ((e = put(ch[k], (const unsigned char *)v + (layout == 1 ? k : k * m) * es, m, layout == 1 ? nch : 1))) return e;
    if (m) {
        f->recs = realloc(f->recs, (f->nrec + 1) * sizeof *f->recs);
        r = &f->recs[f->nrec++];
        r->ch = malloc(nch * sizeof *ch); memcpy(r->ch, ch, nch * sizeof *ch);
        r->nch = nch; r->m = m;
        r->inter = layout == 1 && nch > 1 && ch[0]->type != 32;
    }
    return save ? flush(f) : 0;
}

int TDMS_AppendDataValues(Obj *c, const void *v, size_t n, int save)
{
    return TDMS_AppendDataValuesMultiChannel(&c, 1, v, n, 0, save);
}

int TDMS_GetDataValuesEx(Obj *c, uint64_t first, size_t n, void *buf)
{
    size_t i, es = tsz(c->type);
    if (!es) return E_TYPE;
    if (first > c->n || n > c->n - first) return E_RANGE;
    if (c->type == 32) for (i = 0; i < n; i++) ((char **)buf)[i] = sdup(STR(c, first + i));
    else if (n) memcpy(buf, c->data + first * es, n * es);
    return 0;
}

/* ---- properties: the same eight functions for files, channel groups and channels ---- */

/* A value arrives in its stored width (Float as float32); a string arrives as a char*[1]. */
static int pset(Obj *o, const char *name, uint32_t t, const void *v)
{
    Prop *p = pfind(o, name);
    if (o->file->ro) return E_RO;
    if (!name || !v) return E_ARG;
    if (!tsz(t) || (p && p->type != t)) return E_TYPE;
    if (t == 32) v = *(char *const *)v;
    if (o->parent && t == 32 && !strcmp(name, "name") && strcmp(v, o->name)) {   /* the name property renames the object */
        if (kid(o->parent, v)) return E_EXISTS;
        free(o->name); o->name = sdup(v); o->file->renamed = 1;
    }
    pput(o, name, t, v);
    return 0;
}

/* Copies a value; for a string property size is the buffer size, for a time stamp it is 0. */
static int pget(Obj *o, const char *name, void *out, size_t size)
{
    Prop *p = pfind(o, name);
    if (!p) return E_NOPROP;
    if (p->type == 32) {
        if (!size) return E_ARG;
        snprintf(out, size, "%s", p->s);
        return 0;
    }
    if (size ? size != tsz(p->type) : p->type != 68) return E_TYPE;
    memcpy(out, p->v, tsz(p->type));
    return 0;
}

/* Value buffers for the *Internal functions: the value itself in its stored width (Float as
   float32, Boolean one byte, a time stamp 16 bytes), or for a string the NUL-terminated text. */
static void *pdup(Prop *p)
{
    void *b;
    if (p->type == 32) return sdup(p->s);
    b = malloc(16);
    memcpy(b, p->v, 16);
    return b;
}

static int plen(Obj *o, const char *name, uint32_t *len)
{
    Prop *p = pfind(o, name);
    if (!p) return E_NOPROP;
    if (p->type != 32) return E_TYPE;
    *len = (uint32_t)strlen(p->s);
    return 0;
}

static int pexists(Obj *o, const char *name, int *exists) { *exists = pfind(o, name) != NULL; return 0; }
static int pcount(Obj *o, uint32_t *n) { *n = (uint32_t)o->np; return 0; }

static int ptype(Obj *o, const char *name, uint32_t *type)
{
    Prop *p = pfind(o, name);
    if (!p) return E_NOPROP;
    *type = p->type;
    return 0;
}

static int pall(Obj *o, size_t n, char **names, uint32_t *types, void **values)
{
    size_t i;
    for (i = 0; i < n && i < o->np; i++) {
        types[i] = o->props[i].type;
        if (names) names[i] = sdup(o->props[i].name);
        if (values) values[i] = pdup(&o->props[i]);
    }
    return 0;
}

static int psome(Obj *o, size_t n, char **names, uint32_t *types, void **values)
{
    size_t i;
    for (i = 0; i < n; i++)
        if (!pfind(o, names[i])) return E_NOPROP;
    for (i = 0; i < n; i++) {
        types[i] = pfind(o, names[i])->type;
        if (values) values[i] = pdup(pfind(o, names[i]));
    }
    return 0;
}

#define PROPERTIES(Own, H) \
    int TDMS_Set##Own##Property(H *h, const char *name, uint32_t type, const void *v) { return pset((Obj *)h, name, type, v); } \
    int TDMS_Get##Own##Property(H *h, const char *name, void *out, size_t size) { return pget((Obj *)h, name, out, size); } \
    int TDMS_Get##Own##StringPropertyLength(H *h, const char *name, uint32_t *len) { return plen((Obj *)h, name, len); } \
    int TDMS_##Own##PropertyExists(H *h, const char *name, int *exists) { return pexists((Obj *)h, name, exists); } \
    int TDMS_GetNum##Own##Properties(H *h, uint32_t *n) { return pcount((Obj *)h, n); } \
    int TDMS_Get##Own##PropertyType(H *h, const char *name, uint32_t *type) { return ptype((Obj *)h, name, type); } \
    int TDMS_GetAll##Own##PropertiesInternal(H *h, size_t n, char **names, uint32_t *types, void **values) \
        { return pall((Obj *)h, n, names, types, values); } \
    int TDMS_Get##Own##PropertiesInternal(H *h, size_t n, char **names, uint32_t *types, void **values) \
        { return psome((Obj *)h, n, names, types, values); }

PROPERTIES(File, File)
PROPERTIES(ChannelGroup, Obj)
PROPERTIES(Channel, Obj)
