/* Stand-in for MakeSureDirectoryPathExists of the Windows imagehlp.dll, for the VB Declare
   statements in Inventario (ClsAcepta, ClsAceptaHotel, ClsSignatureDocto). Built as
   libimagehlp.so beside Inventario.exe, where Mono finds it.
   As on Windows, every directory up to the last separator is created and the text after it is
   taken as a file name, so "a\b\c\" creates a, a/b and a/b/c while "a\b\c" creates a and a/b.
   The VB declarations read the result As Long, so it is returned as 64 bits: 1 when the whole
   directory path exists afterwards, 0 when not. */
#include <errno.h>
#include <stdint.h>
#include <sys/types.h>
#include "winpath.h"

int64_t MakeSureDirectoryPathExists(const char *dirPath)
{
    char *p = win_path(dirPath);
    if (!p) return 0;
    char *last = strrchr(p, '/');
    int ok = 1;
    if (last && last > p) {
        *last = 0;
        for (char *s = p + 1; ok; s++) {
            if (*s != '/' && *s != 0) continue;
            char c = *s;
            *s = 0;
            struct stat st;
            if (*p && mkdir(p, 0777) != 0 && errno != EEXIST) ok = 0;
            if (*p && ok && (stat(p, &st) != 0 || !S_ISDIR(st.st_mode))) ok = 0;
            *s = c;
            if (c == 0) break;
        }
    }
    free(p);
    return ok;
}
