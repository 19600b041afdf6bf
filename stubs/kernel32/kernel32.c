/* Stand-in for kernel32.dll's GetPrivateProfileStringA (Linux has no kernel32): reads one key of a
   Windows INI file. Mapped by a Mono dllmap in the calling assembly's .config. */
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

/* Copies the value of key in [section] (or the default) into buf; returns the copied length. */
int GetPrivateProfileStringA(const char *section, const char *key, const char *def, char *buf, int size, const char *file)
{
    char path[4096], line[4096], *p, *e, *value = NULL;
    int in = 0, n;
    FILE *f;

    snprintf(path, sizeof path, "%s", file);
    for (p = path; *p; p++) if (*p == '\\') *p = '/';
    if ((f = fopen(path, "r")) != NULL) {
        while (value == NULL && fgets(line, sizeof line, f)) {
            p = trim(line);
            if (*p == '[') {
                if ((e = strchr(p, ']')) != NULL) *e = 0;
                in = strcasecmp(p + 1, section) == 0;
            } else if (in && (e = strchr(p, '=')) != NULL) {
                *e = 0;
                if (strcasecmp(trim(p), key) == 0) value = trim(e + 1);
            }
        }
        fclose(f);
    }
    if (value == NULL) value = (char *)(def ? def : "");
    if (size <= 0) return 0;
    n = (int)strlen(value);
    if (n > size - 1) n = size - 1;
    memcpy(buf, value, n);
    buf[n] = 0;
    return n;
}
