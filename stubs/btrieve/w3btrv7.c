/*
 * Stand-in for the Windows record manager DLL w3btrv7.dll (its one entry point BTRCALL), which
 * the Btrv wrapper (016_My, btrv.cs) P/Invokes. Built to libw3btrv7.so beside the programs.
 * Written from the callers: it does the operations, keys and statuses they use, on files in a
 * plain format of its own (see README.md):
 *   line 1        "W3BTRV7 <record length> <page size> <number of key segments>\n"
 *   one line per  "<position 1-based> <length> <flags>\n"  (flags: 1 duplicates, 2 modifiable,
 *   key segment                                             16 next segment is part of this key)
 *   then slots of (1 + record length) bytes: flag byte 1 = live, 0 = deleted, then the record.
 * A record's position (Get Position / Get Direct) is its slot number; slots are never reused.
 * Every call takes an flock on the file and re-reads it when its size or mtime changed, so
 * several cursors and processes can share a file; every change is written back at once.
 */
#include <dirent.h>
#include <errno.h>
#include <fcntl.h>
#include <limits.h>
#include <pthread.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/file.h>
#include <sys/stat.h>
#include <time.h>
#include <unistd.h>

#define MAXH 1024   /* open position blocks per process */
#define MAXSEG 64   /* key segments per file */
#define KMAX 255    /* bytes in one key */
#define MAGIC 0x37425733u

typedef struct { int pos, len, flags; } Seg;

typedef struct {
    int fd, ro, loaded;
    unsigned serial;
    off_t size; ino_t ino; struct timespec mt;     /* what the cache was read from */
    int reclen, pagesize, nsegs, nkeys;
    Seg seg[MAXSEG];
    int kfirst[MAXSEG], knseg[MAXSEG], ksize[MAXSEG], kflags[MAXSEG];
    unsigned char *buf; long dataoff; int nslots;  /* the whole file */
    int keynum, cur, haspos, posslot;              /* cursor: key path, current record, position */
    unsigned char poskey[KMAX];
} File;

static File *tab[MAXH];
static unsigned serials;
static pthread_mutex_t mu = PTHREAD_MUTEX_INITIALIZER;

#define SLOT(f, s) ((f)->buf + (f)->dataoff + (long)(s) * ((f)->reclen + 1))
#define LIVE(f, s) ((s) >= 0 && (s) < (f)->nslots && SLOT(f, s)[0] == 1)
#define REC(f, s) (SLOT(f, s) + 1)

static int get16(const unsigned char *p) { return (short)(p[0] | p[1] << 8); }
static void put16(unsigned char *p, int v) { p[0] = v & 255; p[1] = (v >> 8) & 255; }
static void put32(unsigned char *p, unsigned v) { put16(p, v & 0xffff); put16(p + 2, v >> 16); }
static unsigned get32(const unsigned char *p) { return p[0] | p[1] << 8 | p[2] << 16 | (unsigned)p[3] << 24; }

/* The path in the key buffer: up to the first NUL, spaces trimmed, backslashes made slashes. */
static void getpath(const unsigned char *key, int klen, char *out, int max)
{
    int n = 0, i = 0;
    while (key && n < klen && n < max - 1 && key[n]) n++;
    while (n > 0 && key[n - 1] == ' ') n--;
    while (i < n && key[i] == ' ') i++;
    memcpy(out, key + i, n - i);
    out[n - i] = 0;
    for (i = 0; out[i]; i++) if (out[i] == '\\') out[i] = '/';
}

/* Windows names ignore case: fit each missing path component to a directory entry. */
static void ci_resolve(char *p)
{
    char *c = p, *e, sv, dir[PATH_MAX];
    struct stat st; DIR *d; struct dirent *de;
    for (;;) {
        while (*c == '/') c++;
        if (!*c) return;
        e = c + strcspn(c, "/"); sv = *e; *e = 0;
        if (stat(p, &st) != 0) {
            if (c == p) strcpy(dir, "."); else { memcpy(dir, p, c - p); dir[c - p] = 0; }
            if ((d = opendir(dir))) {
                while ((de = readdir(d)))
                    if (!strcasecmp(de->d_name, c)) { strcpy(c, de->d_name); break; }
                closedir(d);
            }
        }
        *e = sv;
        if (!sv) return;
        c = e;
    }
}

static int nextline(const unsigned char *b, long n, long *off, char *line)
{
    int i = 0;
    while (*off < n && b[*off] != '\n') { if (i < 255) line[i++] = b[*off]; (*off)++; }
    line[i] = 0;
    if (*off >= n) return -1;
    (*off)++;
    return 0;
}

static int parse(File *f, const unsigned char *b, long n)
{
    char line[256]; long off = 0; int i, k = -1;
    if (nextline(b, n, &off, line) || sscanf(line, "W3BTRV7 %d %d %d", &f->reclen, &f->pagesize, &f->nsegs) != 3
        || f->reclen < 1 || f->nsegs < 1 || f->nsegs > MAXSEG) return 30;
    for (i = 0; i < f->nsegs; i++) {
        Seg *s = &f->seg[i];
        if (nextline(b, n, &off, line) || sscanf(line, "%d %d %d", &s->pos, &s->len, &s->flags) != 3
            || s->pos < 1 || s->len < 1 || s->pos + s->len - 1 > f->reclen) return 30;
        if (i == 0 || !(f->seg[i - 1].flags & 0x10)) {
            k++; f->kfirst[k] = i; f->knseg[k] = 0; f->ksize[k] = 0; f->kflags[k] = s->flags;
        }
        f->knseg[k]++;
        if ((f->ksize[k] += s->len) > KMAX) return 30;
    }
    f->nkeys = k + 1;
    f->dataoff = off;
    return 0;
}

/* Re-read the file if it changed since this cursor last read it. */
static int load(File *f)
{
    struct stat st; unsigned char *b; int r;
    if (fstat(f->fd, &st)) return 2;
    if (f->loaded && st.st_size == f->size && st.st_ino == f->ino
        && st.st_mtim.tv_sec == f->mt.tv_sec && st.st_mtim.tv_nsec == f->mt.tv_nsec) return 0;
    if (!(b = malloc(st.st_size + 1))) return 2;
    if (pread(f->fd, b, st.st_size, 0) != st.st_size) { free(b); return 2; }
    if ((r = parse(f, b, st.st_size))) { free(b); f->loaded = 0; return r; }
    free(f->buf);
    f->buf = b;
    f->nslots = (st.st_size - f->dataoff) / (f->reclen + 1);
    f->size = st.st_size; f->ino = st.st_ino; f->mt = st.st_mtim; f->loaded = 1;
    if (f->keynum >= f->nkeys) f->keynum = f->haspos = 0;   /* the file was made anew */
    return 0;
}

/* Write slot s (s == nslots appends) and move the mtime on, so other cursors re-read. */
static int store(File *f, int s, int live, const unsigned char *rec)
{
    long sl = f->reclen + 1, at = f->dataoff + (long)s * sl;
    struct timespec ts[2]; struct stat st; unsigned char *p;
    if (f->ro) return 46;
    if (s == f->nslots) {
        if (!(p = realloc(f->buf, at + sl))) return 2;
        f->buf = p; f->nslots++;
    }
    p = SLOT(f, s);
    p[0] = live;
    if (rec) memcpy(p + 1, rec, f->reclen);
    if (pwrite(f->fd, p, sl, at) != sl) { f->loaded = 0; return 18; }
    ts[0].tv_nsec = UTIME_OMIT;
    clock_gettime(CLOCK_REALTIME, &ts[1]);
    if (ts[1].tv_sec < f->mt.tv_sec || (ts[1].tv_sec == f->mt.tv_sec && ts[1].tv_nsec <= f->mt.tv_nsec)) {
        ts[1] = f->mt;
        if (++ts[1].tv_nsec >= 1000000000) { ts[1].tv_sec++; ts[1].tv_nsec = 0; }
    }
    futimens(f->fd, ts);
    if (fstat(f->fd, &st)) { f->loaded = 0; return 2; }
    f->size = st.st_size; f->mt = st.st_mtim;
    return 0;
}

static void keyof(File *f, int k, const unsigned char *rec, unsigned char *out)
{
    int i, n = 0;
    for (i = f->kfirst[k]; i < f->kfirst[k] + f->knseg[k]; i++) {
        memcpy(out + n, rec + f->seg[i].pos - 1, f->seg[i].len);
        n += f->seg[i].len;
    }
}

/* Order on a key path: key bytes unsigned, then slot (duplicates in insertion order). */
static int cmp(const unsigned char *a, int sa, const unsigned char *b, int sb, int n)
{
    int c = memcmp(a, b, n);
    return c ? c : (sa > sb) - (sa < sb);
}

/* dir > 0: the lowest (key, slot) above (K, S); dir < 0: the highest below; K NULL: no bound. */
static int seek(File *f, int k, int dir, const unsigned char *K, int S)
{
    unsigned char a[KMAX], b[KMAX];
    int s, c, best = -1, n = f->ksize[k];
    for (s = 0; s < f->nslots; s++) {
        if (!LIVE(f, s)) continue;
        keyof(f, k, REC(f, s), a);
        if (K && (c = cmp(a, s, K, S, n), dir > 0 ? c <= 0 : c >= 0)) continue;
        if (best >= 0 && (c = cmp(a, s, b, best, n), dir > 0 ? c >= 0 : c <= 0)) continue;
        best = s;
        memcpy(b, a, n);
    }
    return best;
}

/* 5 if rec clashes with another live record on a key that allows no duplicates. */
static int dupcheck(File *f, const unsigned char *rec, int self)
{
    unsigned char a[KMAX], b[KMAX];
    int k, s;
    for (k = 0; k < f->nkeys; k++) {
        if (f->kflags[k] & 1) continue;
        keyof(f, k, rec, a);
        for (s = 0; s < f->nslots; s++)
            if (s != self && LIVE(f, s) && (keyof(f, k, REC(f, s), b), !memcmp(a, b, f->ksize[k]))) return 5;
    }
    return 0;
}

static int create(unsigned char *d, short *dlen, const unsigned char *key, int klen, int kn)
{
    char path[PATH_MAX]; FILE *o;
    int reclen, page, nk, keys = 0, n = 0, i;
    Seg sg[MAXSEG];
    if (!d || !dlen || *dlen < 16) return 22;
    reclen = get16(d); page = get16(d + 2); nk = get16(d + 4);
    if (reclen < 1) return 28;
    if (nk < 1) return 27;
    while (keys < nk) {
        const unsigned char *p = d + 16 + 16 * n;
        if (n >= MAXSEG) return 27;
        if (16 + 16 * (n + 1) > *dlen) return 22;
        sg[n].pos = get16(p); sg[n].len = get16(p + 2); sg[n].flags = get16(p + 4) & 0xffff;
        if (sg[n].pos < 1 || sg[n].len < 1 || sg[n].pos + sg[n].len - 1 > reclen) return 27;
        if (!(sg[n++].flags & 0x10)) keys++;
    }
    getpath(key, klen, path, sizeof path);
    ci_resolve(path);
    if (kn == -1 && access(path, F_OK) == 0) return 59;
    if (!(o = fopen(path, "w"))) return 25;
    fprintf(o, "W3BTRV7 %d %d %d\n", reclen, page, n);
    for (i = 0; i < n; i++) fprintf(o, "%d %d %d\n", sg[i].pos, sg[i].len, sg[i].flags);
    return fclose(o) ? 25 : 0;
}

static File *handle(const unsigned char *pb)
{
    unsigned idx = get32(pb + 4);
    if (get32(pb) != MAGIC || idx >= MAXH || !tab[idx] || tab[idx]->serial != get32(pb + 8)) return NULL;
    return tab[idx];
}

static void closeh(unsigned char *pb)
{
    File *f = handle(pb);
    unsigned idx = get32(pb + 4);
    if (!f) return;
    close(f->fd);
    free(f->buf);
    free(f);
    tab[idx] = NULL;
    memset(pb, 0, 16);
}

static int openf(unsigned char *pb, const unsigned char *key, int klen)
{
    char path[PATH_MAX]; File *f; int fd, ro = 0, idx, r;
    getpath(key, klen, path, sizeof path);
    ci_resolve(path);
    if ((fd = open(path, O_RDWR)) < 0 && (errno == EACCES || errno == EROFS)) { fd = open(path, O_RDONLY); ro = 1; }
    if (fd < 0) return errno == ENOENT || errno == ENOTDIR || errno == EISDIR ? 12 : 46;
    for (idx = 0; idx < MAXH && tab[idx]; idx++) ;
    if (idx == MAXH || !(f = calloc(1, sizeof *f))) { close(fd); return 86; }
    f->fd = fd; f->ro = ro; f->cur = -1;
    flock(fd, LOCK_SH);
    r = load(f);
    flock(fd, LOCK_UN);
    if (r) { close(fd); free(f->buf); free(f); return r; }
    closeh(pb);
    f->serial = ++serials;
    tab[idx] = f;
    put32(pb, MAGIC); put32(pb + 4, idx); put32(pb + 8, f->serial);
    return 0;
}

static int stat15(File *f, unsigned char *d, short *dlen)
{
    unsigned char b[16 + 16 * MAXSEG];
    int i, n = 16 + 16 * f->nsegs; unsigned live = 0;
    if (!d) return 22;
    memset(b, 0, sizeof b);
    for (i = 0; i < f->nslots; i++) live += LIVE(f, i);
    put16(b, f->reclen); put16(b + 2, f->pagesize); b[4] = f->nkeys; b[5] = 0x70; put32(b + 6, live);
    for (i = 0; i < f->nsegs; i++) {
        put16(b + 16 + 16 * i, f->seg[i].pos); put16(b + 18 + 16 * i, f->seg[i].len);
        put16(b + 20 + 16 * i, f->seg[i].flags);
    }
    if (n > *dlen) n = *dlen;   /* callers pass the record length + 1 and read bytes 1-10 */
    memcpy(d, b, n);
    *dlen = n;
    return 0;
}

static int call(File *f, int op, int keyonly, unsigned char *d, short *dlen, unsigned char *key, int klen, int kn)
{
    unsigned char K[KMAX], a[KMAX], b[KMAX];
    int R = f->reclen, s = -1, k, miss = 9, n;
    int knok = kn >= 0 && kn < f->nkeys;
    switch (op) {
    case 15: return stat15(f, d, dlen);
    case 22:
        if (!LIVE(f, f->cur)) return 8;
        if (!d || *dlen < 4) return 22;
        put32(d, f->cur); *dlen = 4;
        return 0;
    case 2:
        if (!knok) return 6;
        if (!d || *dlen < R) return 22;
        if (dupcheck(f, d, -1)) return 5;
        if ((n = store(f, s = f->nslots, 1, d))) return n;
        f->keynum = kn;
        break;
    case 3:
        if (!LIVE(f, f->cur)) return 8;
        if (!d || *dlen < R) return 22;
        for (k = 0; k < f->nkeys; k++) {
            keyof(f, k, REC(f, f->cur), a); keyof(f, k, d, b);
            if (!(f->kflags[k] & 2) && memcmp(a, b, f->ksize[k])) return 10;
        }
        if (dupcheck(f, d, f->cur)) return 5;
        if ((n = store(f, f->cur, 1, d))) return n;
        keyof(f, f->keynum, d, f->poskey);
        return 0;
    case 4:
        if (!LIVE(f, f->cur)) return 8;
        if ((n = store(f, f->cur, 0, NULL))) return n;
        f->cur = -1;   /* Next/Previous still go on from where it stood */
        return 0;
    case 5: case 6: case 7: case 8: case 9: case 10: case 11: case 12: case 13: case 23:
        if (op != 6 && op != 7 && !knok) return 6;
        if (!keyonly && (!d || *dlen < R)) return 22;
        if (op == 23 && (!d || *dlen < 4)) return 22;
        if (op != 6 && op != 7 && op != 23) {
            memset(K, 0, sizeof K);
            if (key && klen > 0) memcpy(K, key, klen < f->ksize[kn] ? klen : f->ksize[kn]);
        }
        if ((op == 6 || op == 7) && !f->haspos) return 8;
        switch (op) {
        case 5: s = seek(f, kn, 1, K, -1); miss = 4;
            if (s >= 0 && (keyof(f, kn, REC(f, s), a), memcmp(a, K, f->ksize[kn]))) s = -1;
            break;
        case 6: s = seek(f, f->keynum, 1, f->poskey, f->posslot); break;
        case 7: s = seek(f, f->keynum, -1, f->poskey, f->posslot); break;
        case 8: s = seek(f, kn, 1, K, INT_MAX); break;
        case 9: s = seek(f, kn, 1, K, -1); break;
        case 10: s = seek(f, kn, -1, K, -1); break;
        case 11: s = seek(f, kn, -1, K, INT_MAX); break;
        case 12: s = seek(f, kn, 1, NULL, 0); break;
        case 13: s = seek(f, kn, -1, NULL, 0); break;
        case 23: s = (int)get32(d); miss = 43; if (!LIVE(f, s)) s = -1; break;
        }
        if (s < 0) { f->cur = -1; return miss; }
        if (op != 6 && op != 7) f->keynum = kn;
        break;
    case 24: case 33: case 34: case 35:
        if (!d || *dlen < R) return 22;
        if (op == 35 && !f->haspos) return 8;
        if (op == 33 || op == 24) {
            for (s = op == 24 && f->haspos ? f->posslot + 1 : 0; s < f->nslots && !LIVE(f, s); s++) ;
            if (s >= f->nslots) s = -1;
        } else {
            for (s = op == 35 ? f->posslot - 1 : f->nslots - 1; s >= 0 && !LIVE(f, s); s--) ;
        }
        if (s < 0) { f->cur = -1; return 9; }
        break;
    default:
        return 1;
    }
    /* s is now the current record: position the cursor on it and hand it back */
    f->cur = f->posslot = s; f->haspos = 1;
    keyof(f, f->keynum, REC(f, s), f->poskey);
    if (op != 2) {
        if (keyonly) *dlen = 0;
        else { memcpy(d, REC(f, s), R); *dlen = R; }
    }
    if (key && klen > 0 && op != 24 && op < 33) {
        n = f->ksize[f->keynum];
        memcpy(key, f->poskey, klen < n ? klen : n);
    }
    return 0;
}

short BTRCALL(short op, unsigned char *pb, void *data, short *dlen, unsigned char *key, short klen, short kn)
{
    short zero = 0;
    int r, keyonly = 0;
    File *f;
    if (!dlen) dlen = &zero;
    if (op >= 100) op %= 100;                 /* record lock biases: single-user locks are not needed */
    if (op >= 50) { op -= 50; keyonly = 1; }  /* key-only gets */
    pthread_mutex_lock(&mu);
    if (op == 14) r = create(data, dlen, key, klen, kn);
    else if (!pb) r = 3;
    else if (op == 0) r = openf(pb, key, klen);
    else if (!(f = handle(pb))) r = 3;
    else if (op == 1) { closeh(pb); r = 0; }
    else {
        flock(f->fd, op == 2 || op == 3 || op == 4 ? LOCK_EX : LOCK_SH);
        r = load(f);
        if (!r) r = call(f, op, keyonly, data, dlen, key, klen, kn);
        flock(f->fd, LOCK_UN);
        put16(pb + 12, f->keynum); put32(pb + 14, f->cur);
    }
    pthread_mutex_unlock(&mu);
    return r;
}
