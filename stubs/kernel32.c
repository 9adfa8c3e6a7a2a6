/* Stand-in for the three INI-file calls of Windows' kernel32.dll that clsIniFile declares
 * (GetPrivateProfileStringA, GetPrivateProfileIntA, WritePrivateProfileStringA), so that the
 * program's settings work on Mono. Built on the machine into libkernel32.so. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

static char *read_file(const char *path, long *len)
{
    FILE *f = fopen(path, "rb");
    char *s;
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    *len = ftell(f);
    fseek(f, 0, SEEK_SET);
    s = malloc(*len + 1);
    *len = (long)fread(s, 1, *len, f);
    s[*len] = 0;
    fclose(f);
    return s;
}

/* [b, e) with the white space around it cut off */
static void trim(const char **b, const char **e)
{
    while (*b < *e && isspace((unsigned char)**b)) (*b)++;
    while (*e > *b && isspace((unsigned char)(*e)[-1])) (*e)--;
}

static int same(const char *b, const char *e, const char *name)
{
    return strlen(name) == (size_t)(e - b) && strncasecmp(b, name, e - b) == 0;
}

/* Finds the key in the section. *sec_end is set past the end of the section's last line that is
 * not blank (-1 when the section is missing); the key's line and value are returned through the others. */
static int find(const char *s, const char *section, const char *key, long *line_b, long *line_e,
                const char **vb, const char **ve, long *sec_end)
{
    const char *p = s;
    int in = 0;
    *sec_end = -1;
    while (*p) {
        const char *nl = strchr(p, '\n');
        const char *end = nl ? nl : p + strlen(p);
        const char *b = p, *e = end, *eq;
        trim(&b, &e);
        if (b < e && *b == '[') {
            const char *cb = b + 1, *ce = memchr(b, ']', e - b);
            if (ce) {
                trim(&cb, &ce);
                in = same(cb, ce, section);
                if (in) *sec_end = (nl ? nl + 1 : end) - s;
            }
        } else if (in && b < e) {
            *sec_end = (nl ? nl + 1 : end) - s;
            eq = memchr(b, '=', e - b);
            if (eq) {
                const char *kb = b, *ke = eq;
                trim(&kb, &ke);
                if (same(kb, ke, key)) {
                    *vb = eq + 1;
                    *ve = e;
                    trim(vb, ve);
                    *line_b = b - s;
                    *line_e = e - s;
                    return 1;
                }
            }
        }
        p = nl ? nl + 1 : end;
    }
    return 0;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *def, char *buf,
                             int size, const char *file)
{
    long len, lb, le, se;
    const char *vb = def, *ve = def + strlen(def);
    char *s = read_file(file, &len);
    int n;
    if (s) find(s, section, key, &lb, &le, &vb, &ve, &se);
    n = (int)(ve - vb) < size - 1 ? (int)(ve - vb) : size - 1;
    memcpy(buf, vb, n);
    buf[n] = 0;
    free(s);
    return n;
}

int GetPrivateProfileIntA(const char *section, const char *key, int def, const char *file)
{
    long len, lb, le, se;
    const char *vb, *ve;
    char *s = read_file(file, &len);
    int r = def;
    if (s && find(s, section, key, &lb, &le, &vb, &ve, &se)) r = (int)strtol(vb, NULL, 10);
    free(s);
    return r;
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value,
                               const char *file)
{
    long len = 0, lb, le, se;
    const char *vb, *ve;
    char *s = read_file(file, &len);
    const char *eol;
    FILE *f;
    if (!s) s = calloc(1, 1);
    eol = strchr(s, '\r') ? "\r\n" : "\n";
    f = fopen(file, "wb");
    if (!f) { free(s); return 0; }
    if (find(s, section, key, &lb, &le, &vb, &ve, &se)) {
        fwrite(s, 1, lb, f);
        fprintf(f, "%s=%s", key, value);
        fputs(s + le, f);
    } else if (se >= 0) {
        fwrite(s, 1, se, f);
        if (s[se - 1] != '\n') fputs(eol, f);
        fprintf(f, "%s=%s%s", key, value, eol);
        fputs(s + se, f);
    } else {
        fputs(s, f);
        if (len > 0 && s[len - 1] != '\n') fputs(eol, f);
        fprintf(f, "[%s]%s%s=%s%s", section, eol, key, value, eol);
    }
    fclose(f);
    free(s);
    return 1;
}
