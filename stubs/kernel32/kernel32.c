/*
 * Stand-in for the two KERNEL32.DLL functions that modMain declares for rakuraku.ini
 * (GetPrivateProfileStringA, WritePrivateProfileStringA). Windows DLLs are not to be had under
 * Mono; App.config maps KERNEL32.DLL to this library (libkernel32stub.so), which the build
 * compiles with gcc. It does the Windows ini work: [section] lines, key=value lines, and a '\'
 * in the path is taken as a separator.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

static char *fix_path(const char *p)
{
    char *s = strdup(p ? p : ""), *c;
    for (c = s; *c; c++)
        if (*c == '\\') *c = '/';
    return s;
}

static char *trim(char *s)
{
    char *e;
    while (isspace((unsigned char)*s)) s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = '\0';
    return s;
}

/* Reads the whole file; NULL when it does not exist. */
static char *read_all(const char *path, long *len)
{
    FILE *f = fopen(path, "rb");
    char *buf;
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    *len = ftell(f);
    fseek(f, 0, SEEK_SET);
    buf = malloc(*len + 1);
    *len = (long)fread(buf, 1, *len, f);
    buf[*len] = '\0';
    fclose(f);
    return buf;
}

/* Is this line "[section]" for the given section? */
static int is_section(const char *line, const char *section, int *any)
{
    char tmp[1024], *t, *end;
    strncpy(tmp, line, sizeof tmp - 1);
    tmp[sizeof tmp - 1] = '\0';
    t = trim(tmp);
    *any = (*t == '[');
    if (!*any || !(end = strchr(t, ']'))) return 0;
    *end = '\0';
    return strcasecmp(trim(t + 1), section) == 0;
}

/* Is this line "key=..."? Returns the value's start or NULL. */
static const char *key_value(const char *line, const char *key)
{
    const char *eq = strchr(line, '=');
    char tmp[1024];
    size_t n;
    if (!eq) return NULL;
    n = (size_t)(eq - line);
    if (n >= sizeof tmp) return NULL;
    memcpy(tmp, line, n);
    tmp[n] = '\0';
    return strcasecmp(trim(tmp), key) == 0 ? eq + 1 : NULL;
}

int GetPrivateProfileStringA(const char *app, const char *key, const char *def,
                             char *ret, int size, const char *file)
{
    char *path = fix_path(file), *data, *line, *save = NULL;
    const char *found = NULL, *v;
    char value[1024];
    long len;
    int in_sec = 0, any, n;

    if (size <= 0) { free(path); return 0; }
    value[0] = '\0';
    data = read_all(path, &len);
    if (data && app && key) {
        for (line = strtok_r(data, "\r\n", &save); line; line = strtok_r(NULL, "\r\n", &save)) {
            int sec = is_section(line, app, &any);
            if (any) { in_sec = sec; continue; }
            if (in_sec && (v = key_value(line, key))) {
                strncpy(value, v, sizeof value - 1);
                value[sizeof value - 1] = '\0';
                found = trim(value);
                break;
            }
        }
    }
    if (!found) {
        strncpy(value, def ? def : "", sizeof value - 1);
        value[sizeof value - 1] = '\0';
        found = trim(value);
    }
    n = (int)strlen(found);
    if (n > size - 1) n = size - 1;
    memcpy(ret, found, n);
    ret[n] = '\0';
    free(data);
    free(path);
    return n;
}

int WritePrivateProfileStringA(const char *app, const char *key, const char *str, const char *file)
{
    char *path = fix_path(file), *data, *line, *save = NULL;
    long len = 0;
    int in_sec = 0, sec_seen = 0, done = 0, any;
    FILE *out;

    if (!app || !key || !str) { free(path); return 0; }
    data = read_all(path, &len);
    out = fopen(path, "wb");
    if (!out) { free(data); free(path); return 0; }
    if (data) {
        for (line = strtok_r(data, "\r\n", &save); line; line = strtok_r(NULL, "\r\n", &save)) {
            int sec = is_section(line, app, &any);
            if (any) {
                /* leaving our section without having met the key: add it at its end */
                if (in_sec && !done) { fprintf(out, "%s=%s\r\n", key, str); done = 1; }
                in_sec = sec;
                if (sec) sec_seen = 1;
            } else if (in_sec && key_value(line, key)) {
                if (!done) fprintf(out, "%s=%s\r\n", key, str);
                done = 1;
                continue;
            }
            fprintf(out, "%s\r\n", line);
        }
    }
    if (!done) {
        if (!sec_seen) fprintf(out, "[%s]\r\n", app);
        fprintf(out, "%s=%s\r\n", key, str);
    }
    fclose(out);
    free(data);
    free(path);
    return 1;
}
