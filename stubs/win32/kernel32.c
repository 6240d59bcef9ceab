/* Stand-in for the INI-file functions GetPrivateProfileStringA and WritePrivateProfileStringA
   of the Windows kernel32.dll, for the VB Declare statements in Inventario's CIniClass.
   Built as libkernel32.so beside Inventario.exe, where Mono finds it.
   They work on real INI files: "[Section]" lines and "key=value" lines, section and key names
   matched without regard to case, names and values trimmed of blanks (and of one pair of
   surrounding quotes on reading); lines starting with ';' are comments. */
#include <stdio.h>
#include "winpath.h"

typedef struct { char *text; size_t len; } buf_t;

static buf_t read_file(const char *path)
{
    buf_t b = { NULL, 0 };
    FILE *f = fopen(path, "rb");
    if (!f) return b;
    size_t cap = 4096;
    b.text = malloc(cap);
    for (size_t r; b.text && (r = fread(b.text + b.len, 1, cap - b.len - 1, f)) > 0;) {
        b.len += r;
        if (cap - b.len < 2) b.text = realloc(b.text, cap *= 2);
    }
    fclose(f);
    if (b.text) b.text[b.len] = 0;
    return b;
}

/* Trims [*s, *e) of blanks in place. */
static void trim(const char **s, const char **e)
{
    while (*s < *e && isspace((unsigned char)**s)) (*s)++;
    while (*e > *s && isspace((unsigned char)(*e)[-1])) (*e)--;
}

static int same(const char *s, const char *e, const char *name)
{
    size_t n = strlen(name);
    return (size_t)(e - s) == n && strncasecmp(s, name, n) == 0;
}

/* One line of the file: kind 's' section (name), 'k' key (name, value), else other. */
typedef struct { const char *start, *end, *next, *ns, *ne, *vs, *ve; char kind; } line_t;

static int next_line(const char *p, const char *end, line_t *l)
{
    if (p >= end) return 0;
    const char *eol = memchr(p, '\n', (size_t)(end - p));
    l->start = p;
    l->next = eol ? eol + 1 : end;
    l->end = eol ? eol : end;
    const char *s = p, *e = l->end;
    trim(&s, &e);
    l->kind = 0;
    if (s < e && *s == '[') {
        const char *c = memchr(s, ']', (size_t)(e - s));
        l->ns = s + 1; l->ne = c ? c : e;
        trim(&l->ns, &l->ne);
        l->kind = 's';
    } else if (s < e && *s != ';') {
        const char *q = memchr(s, '=', (size_t)(e - s));
        if (q) {
            l->ns = s; l->ne = q; l->vs = q + 1; l->ve = e;
            trim(&l->ns, &l->ne);
            trim(&l->vs, &l->ve);
            l->kind = 'k';
        }
    }
    return 1;
}

/* Copies [s, e) into out (size > 0), cut to fit; returns the characters copied. */
static int copy_out(char *out, int size, const char *s, const char *e)
{
    size_t n = (size_t)(e - s);
    if (n > (size_t)size - 1) n = (size_t)size - 1;
    memcpy(out, s, n);
    out[n] = 0;
    return (int)n;
}

/* Appends a name to a double-NUL-terminated list; returns 0 when it no longer fits. */
static int list_add(char *out, int size, int *used, const char *s, const char *e)
{
    size_t n = (size_t)(e - s);
    if ((size_t)*used + n + 2 > (size_t)size) {
        int room = size - *used - 2;
        if (room > 0) { memcpy(out + *used, s, (size_t)room); *used += room; }
        if (size >= 2) { out[size - 2] = 0; out[size - 1] = 0; *used = size - 2; }
        return 0;
    }
    memcpy(out + *used, s, n);
    *used += (int)n;
    out[(*used)++] = 0;
    out[*used] = 0;
    return 1;
}

/* With a section and key: the key's value, or lpDefault when missing. With no key: the key
   names of the section; with no section: the section names (each ended by NUL, then a NUL). */
int GetPrivateProfileStringA(const char *lpAppName, const char *lpKeyName, const char *lpDefault,
                             char *lpReturnedString, int nSize, const char *lpFileName)
{
    if (!lpReturnedString || nSize <= 0) return 0;
    char *path = win_path(lpFileName);
    buf_t b = path ? read_file(path) : (buf_t){ NULL, 0 };
    free(path);
    const char *p = b.text, *end = b.text ? b.text + b.len : NULL;
    int used = 0, in = 0, result = -1;
    line_t l;
    lpReturnedString[0] = 0;
    if (nSize > 1) lpReturnedString[1] = 0;
    for (; p && next_line(p, end, &l); p = l.next) {
        if (l.kind == 's') {
            in = lpAppName && same(l.ns, l.ne, lpAppName);
            if (!lpAppName && !list_add(lpReturnedString, nSize, &used, l.ns, l.ne)) break;
        } else if (l.kind == 'k' && in && lpAppName) {
            if (!lpKeyName) {
                if (!list_add(lpReturnedString, nSize, &used, l.ns, l.ne)) break;
            } else if (same(l.ns, l.ne, lpKeyName)) {
                const char *vs = l.vs, *ve = l.ve;
                if (ve - vs >= 2 && (*vs == '"' || *vs == '\'') && ve[-1] == *vs) vs++, ve--;
                result = copy_out(lpReturnedString, nSize, vs, ve);
                break;
            }
        }
    }
    free(b.text);
    if (!lpAppName || !lpKeyName) return used;
    if (result >= 0) return result;
    const char *d = lpDefault ? lpDefault : "", *de = d + strlen(d);
    while (de > d && isspace((unsigned char)de[-1])) de--;
    return copy_out(lpReturnedString, nSize, d, de);
}

/* Sets a key (adding the file, section or key as needed); a NULL value deletes the key and a
   NULL key deletes the whole section. Returns 1 on success, 0 on failure. */
int WritePrivateProfileStringA(const char *lpAppName, const char *lpKeyName, const char *lpString,
                               const char *lpFileName)
{
    if (!lpAppName || !lpFileName) return 0;
    char *path = win_path(lpFileName);
    if (!path) return 0;
    buf_t b = read_file(path);
    const char *text = b.text ? b.text : "", *end = text + b.len, *p = text;
    const char *nl = (b.text && !strstr(text, "\r\n") && strchr(text, '\n')) ? "\n" : "\r\n";
    /* The file is rebuilt as: text before the cut, the new line, text after the cut. */
    const char *cut = NULL, *resume = NULL, *sect_end = NULL;
    int in = 0, found_sect = 0;
    line_t l;
    for (; next_line(p, end, &l); p = l.next) {
        if (l.kind == 's') {
            if (in && !lpKeyName) { resume = l.start; break; }
            if (in) break;
            in = same(l.ns, l.ne, lpAppName);
            if (in) { found_sect = 1; sect_end = l.next; if (!lpKeyName) cut = l.start; }
        } else if (in && lpKeyName) {
            if (l.kind == 'k' && same(l.ns, l.ne, lpKeyName)) { cut = l.start; resume = l.next; break; }
            if (l.kind) sect_end = l.next;
        }
    }
    if (!lpKeyName && found_sect && !resume) resume = end;
    FILE *f = NULL;
    int ok = 1;
    if (!lpKeyName || !lpString) {
        if (cut) {
            f = fopen(path, "wb");
            ok = f && fwrite(text, 1, (size_t)(cut - text), f) == (size_t)(cut - text)
                   && fputs(resume, f) >= 0;
        }
    } else {
        f = fopen(path, "wb");
        if (!cut) cut = resume = found_sect ? sect_end : end;
        ok = f != NULL && fwrite(text, 1, (size_t)(cut - text), f) == (size_t)(cut - text);
        if (ok && !found_sect) {
            if (cut > text && cut[-1] != '\n') fputs(nl, f);
            fprintf(f, "[%s]%s", lpAppName, nl);
        } else if (ok && cut > text && cut[-1] != '\n') fputs(nl, f);
        if (ok) ok = fprintf(f, "%s=%s%s", lpKeyName, lpString, nl) > 0 && fputs(resume, f) >= 0;
    }
    if (f && fclose(f) != 0) ok = 0;
    free(b.text);
    free(path);
    return ok;
}
