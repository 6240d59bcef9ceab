/* Shared by the Windows API stand-ins in this folder: turns a Windows path as the program
   writes it ("C:\dir\File.ini", "dir\sub\") into a POSIX one, the way Mono's MONO_IOMAP=all
   does for managed file access: "\" becomes "/", a drive letter is dropped, and each existing
   component is matched without regard to case. */
#include <ctype.h>
#include <dirent.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>

/* Returns a malloc'ed POSIX path (caller frees), or NULL for a NULL path. */
static char *win_path(const char *in)
{
    if (!in) return NULL;
    if (isalpha((unsigned char)in[0]) && in[1] == ':') in += 2;
    size_t n = strlen(in);
    char *p = malloc(n + 1), *out = malloc(n + 2);
    if (!p || !out) { free(p); free(out); return NULL; }
    for (size_t i = 0; i <= n; i++) p[i] = in[i] == '\\' ? '/' : in[i];
    int trailing = n && p[n - 1] == '/';
    out[0] = 0;
    if (p[0] == '/') strcpy(out, "/");
    /* Walk the components; where one does not exist as written, look for it ignoring case. */
    char *save = NULL;
    for (char *part = strtok_r(p, "/", &save); part; part = strtok_r(NULL, "/", &save)) {
        size_t base = strlen(out);
        if (base && out[base - 1] != '/') strcat(out, "/"), base++;
        strcat(out, part);
        struct stat st;
        if (stat(out, &st) == 0) continue;
        out[base] = 0;
        DIR *d = opendir(base ? out : ".");
        struct dirent *e;
        const char *found = part;
        while (d && (e = readdir(d)))
            if (strcasecmp(e->d_name, part) == 0) { found = e->d_name; break; }
        strcat(out, found);
        if (d) closedir(d);
    }
    if (trailing && strcmp(out, "/") != 0) strcat(out, "/");
    free(p);
    return out;
}
