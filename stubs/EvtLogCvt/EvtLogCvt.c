/* Stand-in for the native EvtLogCvt.dll event-log converter, which this machine can't have; built as libEvtLogCvt.so beside EventWrite.exe. */
/*
 * int EvtLogCvt(int type, int nameLen, const char *name, int outLen, const char *outName)
 *   type 1: name is a saved classic event-log file (.evt).
 *   type 0: name is a log name, read from $EVENTLOG_DIR/<name>.evt (current directory if unset).
 * Writes outName with one line per record, 6 fields joined by '~':
 *   type~eventId~source~<recno> <yyyy/MM/dd> <HH:mm:ss>~Message Source Computer: <computer> <strings>~<yyyy/MM/dd HH:mm:ss>
 * Returns 0 on success; 1 input can't be read, 2 input isn't an event log, 3 output can't be written,
 * 4 bad arguments.
 * Build: gcc -std=c99 -Wall -O2 -shared -fPIC -o libEvtLogCvt.so EvtLogCvt.c
 */
#define _POSIX_C_SOURCE 200809L
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>

#define HDR_SIZE 48   /* ELF_LOGFILE_HEADER */
#define REC_FIXED 56  /* fixed part of EVENTLOGRECORD, before SourceName */

static unsigned rd16(const unsigned char *p) { return p[0] | p[1] << 8; }
static unsigned long rd32(const unsigned char *p) { return rd16(p) | (unsigned long)rd16(p + 2) << 16; }

/* Copy a marshalled path of at most len characters (the caller's string length; UTF-8 continuation
 * bytes don't count as characters), stopping at NUL, reading '\' as '/'. Returns 0 if it didn't fit. */
static int takepath(char *dst, size_t cap, const char *src, int len)
{
    size_t i = 0;
    int chars = 0;
    for (; src[i]; i++) {
        if (((unsigned char)src[i] & 0xC0) != 0x80 && chars++ >= len) break;
        if (i + 1 >= cap) return 0;
        dst[i] = src[i] == '\\' ? '/' : src[i];
    }
    dst[i] = 0;
    return 1;
}

/* Write the NUL-terminated UTF-16LE string at p (at most n bytes) to f as UTF-8, with '~', CR
 * and LF turned into spaces. Returns the bytes consumed, including the terminating NUL. */
static size_t u16out(FILE *f, const unsigned char *p, size_t n)
{
    size_t i = 0;
    while (i + 1 < n) {
        unsigned long c = rd16(p + i);
        i += 2;
        if (!c) break;
        if (c >= 0xD800 && c < 0xDC00 && i + 1 < n && rd16(p + i) >= 0xDC00 && rd16(p + i) < 0xE000) {
            c = 0x10000 + ((c - 0xD800) << 10) + (rd16(p + i) - 0xDC00);
            i += 2;
        }
        if (c >= 0xD800 && c < 0xE000) c = 0xFFFD; /* unpaired surrogate */
        if (c == '~' || c == '\r' || c == '\n') c = ' ';
        if (c < 0x80) {
            putc((int)c, f);
        } else if (c < 0x800) {
            putc(0xC0 | c >> 6, f); putc(0x80 | (c & 0x3F), f);
        } else if (c < 0x10000) {
            putc(0xE0 | c >> 12, f); putc(0x80 | (c >> 6 & 0x3F), f); putc(0x80 | (c & 0x3F), f);
        } else {
            putc(0xF0 | c >> 18, f); putc(0x80 | (c >> 12 & 0x3F), f);
            putc(0x80 | (c >> 6 & 0x3F), f); putc(0x80 | (c & 0x3F), f);
        }
    }
    return i;
}

/* Read a whole file into memory; returns NULL if it can't be read. */
static unsigned char *readall(const char *path, size_t *size)
{
    FILE *f = fopen(path, "rb");
    unsigned char *buf = NULL, *nb;
    size_t cap = 0, n = 0, got;
    if (!f) return NULL;
    do {
        if (n == cap) {
            cap = cap ? cap * 2 : 65536;
            if (!(nb = realloc(buf, cap))) { free(buf); fclose(f); return NULL; }
            buf = nb;
        }
        got = fread(buf + n, 1, cap - n, f);
        n += got;
    } while (got > 0);
    if (ferror(f)) { free(buf); buf = NULL; }
    fclose(f);
    *size = n;
    return buf;
}

static void writerecord(FILE *out, const unsigned char *r, unsigned long len)
{
    unsigned long stroff = rd32(r + 36);
    unsigned nstr = rd16(r + 26), k;
    time_t t = (time_t)rd32(r + 12);
    struct tm tm;
    char date[32] = "";
    size_t used;

    if (gmtime_r(&t, &tm)) strftime(date, sizeof date, "%Y/%m/%d %H:%M:%S", &tm);
    fprintf(out, "%lu~%lu~", (unsigned long)rd16(r + 24), rd32(r + 20) & 0xFFFF);
    used = REC_FIXED + u16out(out, r + REC_FIXED, len - REC_FIXED);     /* SourceName */
    fprintf(out, "~%lu %s~Message Source Computer: ", rd32(r + 8), date);
    u16out(out, r + used, len - used);                                  /* Computername */
    putc(' ', out);
    for (k = 0; k < nstr && stroff >= REC_FIXED && stroff < len; k++) {
        if (k) putc(' ', out);
        stroff += u16out(out, r + stroff, len - stroff);
    }
    fprintf(out, "~%s\n", date);
}

int EvtLogCvt(int type, int nameLen, const char *name, int outLen, const char *outName)
{
    char in[4096], outp[4096], nm[4096];
    const char *dir;
    unsigned char *buf;
    size_t size, off;
    FILE *out;
    int rc = 0;

    if (!name || !outName || (type != 0 && type != 1)) return 4;
    if (!takepath(nm, sizeof nm, name, nameLen) || !takepath(outp, sizeof outp, outName, outLen)) return 4;
    if (type == 1) {
        strcpy(in, nm);
    } else {
        dir = getenv("EVENTLOG_DIR");
        if (!dir || !*dir) dir = ".";
        if ((size_t)snprintf(in, sizeof in, "%s/%s.evt", dir, nm) >= sizeof in) return 4;
    }
    if (!(buf = readall(in, &size))) return 1;
    if (size < HDR_SIZE || memcmp(buf + 4, "LfLe", 4) != 0) { free(buf); return 2; }
    if (!(out = fopen(outp, "w"))) { free(buf); return 3; }

    for (off = HDR_SIZE; off + 8 <= size; ) {
        const unsigned char *r = buf + off;
        unsigned long len = rd32(r);
        if (len > size - off) break;                /* runs past the end of the file */
        if (len == 0x28 && rd32(r + 4) == 0x11111111UL && rd32(r + 8) == 0x22222222UL
            && rd32(r + 12) == 0x33333333UL && rd32(r + 16) == 0x44444444UL)
            break;                                  /* ELF_EOF_RECORD */
        if (len < REC_FIXED || memcmp(r + 4, "LfLe", 4) != 0) break;  /* not a record */
        writerecord(out, r, len);
        off += len;
    }
    if (ferror(out)) rc = 3;
    if (fclose(out) != 0) rc = 3;
    free(buf);
    return rc;
}
