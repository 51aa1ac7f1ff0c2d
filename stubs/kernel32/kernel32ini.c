/* Stand-in for the INI functions of kernel32.dll (Windows), which Mono does not have:
 * GetPrivateProfileStringW and WritePrivateProfileStringW, as 007 RPSCellular's WSStateInfo
 * declares them. Mono loads this library in place of KERNEL32.DLL through the dllmap in
 * RPSCellular.dll.config; scripts/setup.d/40-cellular.sh builds it with gcc. Strings are UTF-16;
 * the file is read and written one byte a character (Latin-1), lines ending in CR LF. Section and
 * key names match without regard to case; backslashes in the file name are taken as slashes. */
#include <ctype.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define MAXLINES 4096
#define LINELEN 4096

static char *narrow(const uint16_t *w)
{
    size_t n = 0;
    while (w[n]) n++;
    char *s = malloc(n + 1);
    for (size_t i = 0; i <= n; i++) s[i] = w[i] < 256 ? (char)w[i] : '?';
    return s;
}

static char *trim(char *s)
{
    while (isspace((unsigned char)*s)) s++;
    char *e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
    return s;
}

/* Reads the file into lines (without line ends); returns the count, 0 for a missing file. */
static int load(const uint16_t *file, char ***lines, char **path)
{
    *path = narrow(file);
    for (char *p = *path; *p; p++) if (*p == '\\') *p = '/';
    *lines = calloc(MAXLINES, sizeof(char *));
    FILE *f = fopen(*path, "rb");
    int n = 0;
    char buf[LINELEN];
    while (f && n < MAXLINES && fgets(buf, sizeof buf, f)) {
        buf[strcspn(buf, "\r\n")] = 0;
        (*lines)[n++] = strdup(buf);
    }
    if (f) fclose(f);
    return n;
}

static void release(char **lines, int n, char *path)
{
    while (n > 0) free(lines[--n]);
    free(lines);
    free(path);
}

/* The section name when the line is "[name]", else NULL (the line is left changed). */
static char *section_of(char *line)
{
    char *s = trim(line);
    char *e = strchr(s, ']');
    if (*s != '[' || !e) return NULL;
    *e = 0;
    return trim(s + 1);
}

/* The key of a "key=value" line, with *value set; NULL for other lines. */
static char *key_of(char *line, char **value)
{
    char *eq = strchr(line, '=');
    if (!eq || *trim(line) == ';') return NULL;
    *eq = 0;
    *value = trim(eq + 1);
    return trim(line);
}

/* Appends text and its NUL to the out buffer while room is left (one place kept for the end). */
static int put(uint16_t *out, int size, int at, const char *text)
{
    for (; *text && at < size - 2; text++) out[at++] = (unsigned char)*text;
    if (at < size - 1) out[at++] = 0;
    return at;
}

int GetPrivateProfileStringW(const uint16_t *app, const uint16_t *key, const uint16_t *def,
                             uint16_t *out, int size, const uint16_t *file)
{
    char **lines, *path, *section = NULL, *value, *found = NULL;
    char *wapp = app ? narrow(app) : NULL, *wkey = key ? narrow(key) : NULL;
    int n = load(file, &lines, &path), at = 0;
    if (size <= 0) return 0;
    for (int i = 0; i < n; i++) {
        char *name = section_of(lines[i]), *k;
        if (name) {
            section = name;
            if (!app) at = put(out, size, at, name);
        } else if (app && section && !strcasecmp(section, wapp) && (k = key_of(lines[i], &value))) {
            if (!key) at = put(out, size, at, k);
            else if (!found && !strcasecmp(k, wkey)) found = value;
        }
    }
    if (app && key) {
        char *d = def ? narrow(def) : strdup("");
        at = put(out, size, 0, found ? found : trim(d)) - 1;
        free(d);
    } else {
        /* A list ends with a second NUL. */
        out[at < size ? at : size - 1] = 0;
    }
    release(lines, n, path);
    free(wapp);
    free(wkey);
    return at;
}

int WritePrivateProfileStringW(const uint16_t *app, const uint16_t *key, const uint16_t *text,
                               const uint16_t *file)
{
    char **lines, *path, *wapp, *wkey = key ? narrow(key) : NULL, *value;
    int n, in = 0, done = 0;
    if (!app) return 0;
    wapp = narrow(app);
    n = load(file, &lines, &path);
    char *line = NULL;
    if (key && text) {
        char *wtext = narrow(text);
        line = malloc(strlen(wkey) + strlen(wtext) + 2);
        sprintf(line, "%s=%s", wkey, wtext);
    }
    FILE *f = fopen(path, "wb");
    if (!f) {
        release(lines, n, path);
        return 0;
    }
    for (int i = 0; i < n; i++) {
        char copy[LINELEN], *name, *k;
        strcpy(copy, lines[i]);
        if ((name = section_of(copy))) {
            if (in && line && !done) { fprintf(f, "%s\r\n", line); done = 1; }
            in = !strcasecmp(name, wapp);
            if (in && !key) continue;
        } else if (in) {
            if (!key) continue;
            if ((k = key_of(copy, &value)) && !strcasecmp(k, wkey)) {
                if (line && !done) fprintf(f, "%s\r\n", line);
                done = 1;
                continue;
            }
        }
        fprintf(f, "%s\r\n", lines[i]);
    }
    if (line && !done) {
        if (!in) fprintf(f, "[%s]\r\n", wapp);
        fprintf(f, "%s\r\n", line);
    }
    fclose(f);
    release(lines, n, path);
    return 1;
}
