/*
 * Stand-in for Windows kernel32's GetPrivateProfileStringA, the one kernel32 call 005 makes
 * (Declare Ansi ... Lib "kernel32" in Weather.vb, used by ReadINI). Mono has no kernel32: it loads
 * this libkernel32.so (beside the exe or on LD_LIBRARY_PATH) for that Declare.
 * Reads the INI file for real: [section] and key=value lines, names matched without regard to case
 * and surrounding blanks, a value's blanks and one pair of enclosing quotes removed, ';' lines
 * skipped. A missing file, section or key gives the default (its trailing blanks removed). The
 * result is cut to nSize-1 characters; the return value is the count copied.
 * A path with backslashes that does not open as given is tried again with slashes.
 * Build: gcc -shared -fPIC -O2 -o libkernel32.so stubs/kernel32/kernel32.c
 */
#include <stdio.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

static char *trim(char *s)
{
    char *e;
    while (isspace((unsigned char)*s)) s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
    return s;
}

static unsigned int copy_out(const char *s, char *buf, unsigned int size)
{
    size_t n = strlen(s);
    if (size == 0) return 0;
    if (n > size - 1) n = size - 1;
    memcpy(buf, s, n);
    buf[n] = 0;
    return (unsigned int)n;
}

static FILE *open_ini(const char *name)
{
    char path[4096];
    FILE *f = fopen(name, "r");
    size_t i;
    if (f || strlen(name) >= sizeof path) return f;
    for (i = 0; name[i]; i++) path[i] = name[i] == '\\' ? '/' : name[i];
    path[i] = 0;
    return fopen(path, "r");
}

unsigned int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                                      char *buf, unsigned int size, const char *file)
{
    char line[4096], dflt[4096], want_section[1024], want_key[1024];
    char *sec = want_section, *k = want_key;
    int in_section = 0;
    FILE *f = (section && key && file) ? open_ini(file) : NULL;

    if (f) {
        snprintf(want_section, sizeof want_section, "%s", section);
        snprintf(want_key, sizeof want_key, "%s", key);
        sec = trim(want_section);
        k = trim(want_key);
    }

    if (f) {
        while (fgets(line, sizeof line, f)) {
            char *s = trim(line), *eq;
            if (strncmp(s, "\xEF\xBB\xBF", 3) == 0) s = trim(s + 3);
            if (*s == '[') {
                char *end = strchr(s, ']');
                if (end) *end = 0;
                in_section = strcasecmp(trim(s + 1), sec) == 0 ? 1 : 0;
                continue;
            }
            if (!in_section || *s == ';' || !(eq = strchr(s, '='))) continue;
            *eq = 0;
            if (strcasecmp(trim(s), k) == 0) {
                char *v = trim(eq + 1);
                size_t n = strlen(v);
                fclose(f);
                if (n >= 2 && (v[0] == '"' || v[0] == '\'') && v[n - 1] == v[0]) { v[n - 1] = 0; v++; }
                return copy_out(v, buf, size);
            }
        }
        fclose(f);
    }
    snprintf(dflt, sizeof dflt, "%s", def ? def : "");
    {
        size_t n = strlen(dflt);
        while (n > 0 && dflt[n - 1] == ' ') dflt[--n] = 0;
    }
    return copy_out(dflt, buf, size);
}
