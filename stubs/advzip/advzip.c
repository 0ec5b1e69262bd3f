/*
 * Stand-in for the native Windows library AdvZip (postal code <-> address dictionary), which
 * can't be had here. Only the entry points that CalviRex.Utility.Yubin7Utility calls, with the
 * open/close calls its callers make first. It works over dictionary files of its own plain
 * format, looked up beside the library (the program's folder):
 *   AdvZip.dic  one record a line, tab-separated, UTF-8:
 *               zip7 zip5 jis5 pref city ward town extra prefKana cityKana wardKana townKana extraKana
 *   cmp.dic     one company record a line, tab-separated, UTF-8:
 *               zip7 zip5 jis5 pref city ward town extra companyName
 * Strings cross as UTF-8 (Mono's CharSet.Ansi). Each enumerating call keeps its own position
 * between calls: first = 1 starts again from the top, first = 0 goes on from the last record.
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <libgen.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define OUT_SIZE 512
#define ZIP_FIELDS 13
#define CMP_FIELDS 9

typedef struct { char *f[ZIP_FIELDS]; } Rec;
typedef struct { Rec *recs; int count; int open; } Dic;

static Dic zipDic, cmpDic;
static int posZip, posZip2, posCmp, posAll, posCmpCode;

enum { Z7, Z5, JIS, KEN, CTY1, CTY2, TWN, EXT, KENK, CTY1K, CTY2K, TWNK, EXTK };
enum { CMPNAME = 8 };

static void dicPath(const char *name, char *out, size_t size) {
    Dl_info info;
    char self[4096] = ".";
    if (dladdr((void *)dicPath, &info) && info.dli_fname) {
        strncpy(self, info.dli_fname, sizeof self - 1);
        strncpy(self, dirname(self), sizeof self - 1);
    }
    snprintf(out, size, "%s/%s", self, name);
}

static void freeDic(Dic *d) {
    for (int i = 0; i < d->count; i++)
        for (int j = 0; j < ZIP_FIELDS; j++) free(d->recs[i].f[j]);
    free(d->recs);
    memset(d, 0, sizeof *d);
}

/* Reads a tab-separated file; returns 0, or 2 when the file can't be opened. */
static int loadDic(Dic *d, const char *name, int fields) {
    char path[4200], line[4096];
    dicPath(name, path, sizeof path);
    FILE *fp = fopen(path, "r");
    if (!fp) return 2;
    freeDic(d);
    while (fgets(line, sizeof line, fp)) {
        line[strcspn(line, "\r\n")] = 0;
        if (!line[0]) continue;
        d->recs = realloc(d->recs, sizeof(Rec) * (d->count + 1));
        Rec *r = &d->recs[d->count++];
        char *p = line;
        for (int j = 0; j < ZIP_FIELDS; j++) {
            char *tab = (j < fields - 1 && p) ? strchr(p, '\t') : NULL;
            if (tab) *tab = 0;
            r->f[j] = strdup(j < fields && p ? p : "");
            p = tab ? tab + 1 : NULL;
        }
    }
    fclose(fp);
    d->open = 1;
    return 0;
}

static void put(char *out, const char *value) {
    if (out) snprintf(out, OUT_SIZE, "%s", value);
}

static void putAddress(const Rec *r, char *zip5, char *zip7, char *ken, char *cty1, char *cty2, char *twn, char *ext) {
    put(zip5, r->f[Z5]); put(zip7, r->f[Z7]); put(ken, r->f[KEN]); put(cty1, r->f[CTY1]);
    put(cty2, r->f[CTY2]); put(twn, r->f[TWN]); put(ext, r->f[EXT]);
}

static void putKana(const Rec *r, char *kenK, char *cty1K, char *cty2K, char *twnK, char *extK) {
    put(kenK, r->f[KENK]); put(cty1K, r->f[CTY1K]); put(cty2K, r->f[CTY2K]); put(twnK, r->f[TWNK]); put(extK, r->f[EXTK]);
}

/* A 7-digit code matches itself, a 3-digit code the records it starts. */
static int zipMatches(const Rec *r, const char *zip) {
    size_t n = zip ? strlen(zip) : 0;
    if (n != 3 && n != 7) return 0;
    return strncmp(r->f[Z7], zip, n) == 0;
}

/* Next record from *pos on that zipMatches; -1 when there is none. */
static int nextByZip(const Dic *d, int *pos, int first, const char *zip) {
    if (first) *pos = 0;
    while (*pos < d->count) {
        int i = (*pos)++;
        if (zipMatches(&d->recs[i], zip)) return i;
    }
    return -1;
}

int AdvZipOpen(void) { return loadDic(&zipDic, "AdvZip.dic", ZIP_FIELDS); }
int AdvZipClose(void) { freeDic(&zipDic); return 0; }
int AdvCmpOpen(void) { return loadDic(&cmpDic, "cmp.dic", CMP_FIELDS); }
int AdvCmpClose(void) { freeDic(&cmpDic); return 0; }

int GetZipAddress(int first, char *zip, char *zip5, char *zip7, char *ken, char *cty1, char *cty2, char *twn, char *ext) {
    if (!zipDic.open) return -1;
    int i = nextByZip(&zipDic, &posZip, first, zip);
    if (i < 0) return 0;
    putAddress(&zipDic.recs[i], zip5, zip7, ken, cty1, cty2, twn, ext);
    return 1;
}

int GetZipAddress2(int first, char *zip, char *zip5, char *zip7, char *ken, char *cty1, char *cty2, char *twn, char *ext,
                   char *kenK, char *cty1K, char *cty2K, char *twnK, char *extK) {
    if (!zipDic.open) return -1;
    int i = nextByZip(&zipDic, &posZip2, first, zip);
    if (i < 0) return 0;
    putAddress(&zipDic.recs[i], zip5, zip7, ken, cty1, cty2, twn, ext);
    putKana(&zipDic.recs[i], kenK, cty1K, cty2K, twnK, extK);
    return 1;
}

int GetZipAddressCmp(int first, char *zip, char *zip5, char *zip7, char *ken, char *cty1, char *cty2, char *twn, char *ext, char *cmpName) {
    if (!zipDic.open) return -1;
    int i = nextByZip(&cmpDic, &posCmp, first, zip);
    if (i < 0) return 0;
    putAddress(&cmpDic.recs[i], zip5, zip7, ken, cty1, cty2, twn, ext);
    put(cmpName, cmpDic.recs[i].f[CMPNAME]);
    return 1;
}

int GetAllAddress(int first, char *zip5, char *zip7, char *jis5, char *ken, char *cty1, char *cty2, char *twn, char *ext,
                  char *kenK, char *cty1K, char *cty2K, char *twnK, char *extK) {
    if (!zipDic.open) return -1;
    if (first) posAll = 0;
    if (posAll >= zipDic.count) return 0;
    Rec *r = &zipDic.recs[posAll++];
    putAddress(r, zip5, zip7, ken, cty1, cty2, twn, ext);
    put(jis5, r->f[JIS]);
    putKana(r, kenK, cty1K, cty2K, twnK, extK);
    return 1;
}

/* Companies whose name contains the keyword; with a base city, only those in that city. */
int GetCmpCode(int first, char *srcCmpName, char *baseCity, int mode, char *zip5, char *zip7, char *jis, char *ken,
               char *cty1, char *cty2, char *twn, char *ext, char *cmpName) {
    (void)mode;
    if (!cmpDic.open || !srcCmpName || !srcCmpName[0]) return 0;
    if (first) posCmpCode = 0;
    while (posCmpCode < cmpDic.count) {
        Rec *r = &cmpDic.recs[posCmpCode++];
        if (!strstr(r->f[CMPNAME], srcCmpName)) continue;
        if (baseCity && baseCity[0] && strcmp(r->f[CTY1], baseCity) != 0) continue;
        putAddress(r, zip5, zip7, ken, cty1, cty2, twn, ext);
        put(jis, r->f[JIS]);
        put(cmpName, r->f[CMPNAME]);
        return 1;
    }
    return 0;
}

/*
 * Address -> JIS 5-digit code, 7-digit postal code and customer barcode data: the record whose
 * prefecture, city, ward and town begin the address (the longest such) wins; the barcode data is
 * the postal code followed by the numbers of the rest of the address, joined by '-'.
 * Returns 1 when found, 0 when not, -1 when AdvZipOpen has not been called.
 */
int Yubin7JisCode(char *address, char *jis5, char *zip7, char *barcode) {
    if (!zipDic.open) return -1;
    if (!address) return 0;
    char full[2048], compact[2048];
    size_t k = 0;
    for (const char *p = address; *p && k < sizeof compact - 1; p++)
        if (*p != ' ') compact[k++] = *p;
    compact[k] = 0;
    int best = -1;
    size_t bestLen = 0;
    for (int i = 0; i < zipDic.count; i++) {
        Rec *r = &zipDic.recs[i];
        for (int withPref = 1; withPref >= 0; withPref--) {
            snprintf(full, sizeof full, "%s%s%s%s", withPref ? r->f[KEN] : "", r->f[CTY1], r->f[CTY2], r->f[TWN]);
            size_t n = strlen(full);
            if (n > bestLen && strncmp(compact, full, n) == 0) { best = i; bestLen = n; }
        }
    }
    if (best < 0) return 0;
    put(jis5, zipDic.recs[best].f[JIS]);
    put(zip7, zipDic.recs[best].f[Z7]);
    char code[OUT_SIZE];
    size_t c = (size_t)snprintf(code, sizeof code, "%s", zipDic.recs[best].f[Z7]);
    int inNumber = 0;
    for (const char *p = compact + bestLen; *p && c < sizeof code - 2; p++) {
        if (*p >= '0' && *p <= '9') {
            if (!inNumber) code[c++] = '-';
            code[c++] = *p;
            inNumber = 1;
        } else {
            inNumber = 0;
        }
    }
    code[c] = 0;
    put(barcode, code);
    return 1;
}
