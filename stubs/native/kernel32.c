/* Stand-in for kernel32.dll's INI-file calls (GetPrivateProfileStringW, WritePrivateProfileStringW), which
   can't be had off Windows. The INI file is read and written for real, as UTF-8 text with CRLF lines;
   backslashes in the file name are taken as slashes.
   The callers are VB Declares, whose ByVal String parameters VB marks VBByRefStr: Mono 6.8 passes each
   as a UTF-8 buffer, whatever the Declare's charset, and afterwards reads back as many bytes as the
   string had characters. So counts returned are in characters, and each string passed in is left so
   that those bytes still read as UTF-8 (settle). */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

static int seq_len(unsigned char c) { return c >= 0xF0 ? 4 : c >= 0xE0 ? 3 : c >= 0xC0 ? 2 : 1; }

/* Characters (UTF-16 units) in n bytes of UTF-8. */
static uint32_t units(const char *s, size_t n)
{
    uint32_t u = 0;
    for (size_t i = 0; i < n; i += seq_len((unsigned char)s[i])) u += seq_len((unsigned char)s[i]) == 4 ? 2 : 1;
    return u;
}

/* Mono reads back as many bytes as the string had characters: cut those at a whole character. */
static void settle(char *s)
{
    if (!s) return;
    size_t n = strlen(s), keep = units(s, n), i = 0;
    while (i < n && i + seq_len((unsigned char)s[i]) <= keep) i += seq_len((unsigned char)s[i]);
    memset(s + i, ' ', keep - i);
}

/* Copies s into buf (size bytes in all) at *pos, whole characters only, leaving room for `room` NULs. */
static int put(char *buf, uint32_t size, uint32_t *pos, const char *s, uint32_t room)
{
    size_t n = strlen(s), i = 0;
    while (i < n && *pos + i + seq_len((unsigned char)s[i]) + room <= size) i += seq_len((unsigned char)s[i]);
    memcpy(buf + *pos, s, i);
    *pos += i;
    return i == n;
}

static char *trim(char *s)
{
    while (isspace((unsigned char)*s)) s++;
    char *e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
    return s;
}

/* The file as lines, without their line ends. */
typedef struct { char **line; int n; } Ini;

static char *unix_path(const char *file)
{
    char *p = strdup(file);
    for (char *c = p; *c; c++) if (*c == '\\') *c = '/';
    return p;
}

static void ini_read(Ini *ini, const char *path)
{
    ini->line = NULL; ini->n = 0;
    FILE *f = fopen(path, "rb");
    if (!f) return;
    char *l = NULL; size_t cap = 0; ssize_t len;
    while ((len = getline(&l, &cap, f)) >= 0) {
        while (len && (l[len - 1] == '\n' || l[len - 1] == '\r')) l[--len] = 0;
        ini->line = realloc(ini->line, (ini->n + 1) * sizeof(char *));
        ini->line[ini->n] = strdup(ini->n == 0 && !strncmp(l, "\xEF\xBB\xBF", 3) ? l + 3 : l);
        ini->n++;
    }
    free(l);
    fclose(f);
}

static void ini_free(Ini *ini)
{
    for (int i = 0; i < ini->n; i++) free(ini->line[i]);
    free(ini->line);
}

/* Section name of a "[name]" line into out, or 0. */
static int section_of(const char *line, char *out, size_t cap)
{
    char *t = strdup(line), *s = trim(t), *e;
    int ok = *s == '[' && (e = strchr(s, ']'));
    if (ok) { *e = 0; snprintf(out, cap, "%s", trim(s + 1)); }
    free(t);
    return ok;
}

/* Key of a "key=value" line into out, and the value's offset; -1 for other lines. */
static int key_of(const char *line, char *out, size_t cap)
{
    const char *eq = strchr(line, '=');
    if (!eq || *line == ';') return -1;
    char *t = strndup(line, eq - line);
    snprintf(out, cap, "%s", trim(t));
    free(t);
    return eq - line + 1;
}

/* Index of the section's header line, or -1; *end gets the index past its last line. */
static int find_section(Ini *ini, const char *app, int *end)
{
    char name[1024];
    int start = -1;
    for (int i = 0; i < ini->n; i++)
        if (section_of(ini->line[i], name, sizeof name)) {
            if (start >= 0) { *end = i; return start; }
            if (!strcasecmp(name, app)) start = i;
        }
    *end = ini->n;
    return start;
}

static int find_key(Ini *ini, int start, int end, const char *key, int *value_at)
{
    char name[1024];
    for (int i = start + 1; i < end; i++)
        if ((*value_at = key_of(ini->line[i], name, sizeof name)) >= 0 && !strcasecmp(name, key)) return i;
    return -1;
}

uint32_t GetPrivateProfileStringW(char *app, char *key, char *def, char *ret, uint32_t size, char *file)
{
    uint32_t pos = 0, count = 0;
    char *path = unix_path(file), name[1024];
    Ini ini;
    ini_read(&ini, path);
    int end, start = app ? find_section(&ini, app, &end) : -1;
    if (!ret || !size) ;
    else if (!app || !key) {
        /* A list: the section names, or the section's keys, each ended by a NUL, with a NUL after;
           one that doesn't fit ends the list there, and the count is then size - 2. */
        for (int i = app ? start + 1 : 0; (app ? start >= 0 && i < end : i < ini.n); i++) {
            if (!(app ? key_of(ini.line[i], name, sizeof name) >= 0 : section_of(ini.line[i], name, sizeof name))) continue;
            uint32_t at = pos;
            if (!put(ret, size, &at, name, 2)) { count = pos = size >= 2 ? size - 2 : 0; ret[size - 1] = 0; break; }
            count += units(ret + pos, at - pos) + 1;
            pos = at;
            ret[pos++] = 0;
        }
        if (pos < size) ret[pos] = 0;
    } else {
        int at, line = start >= 0 ? find_key(&ini, start, end, key, &at) : -1;
        char *value, *d = NULL;
        if (line >= 0) {
            value = trim(ini.line[line] + at);
            size_t n = strlen(value);
            if (n >= 2 && (value[0] == '"' || value[0] == '\'') && value[n - 1] == value[0]) { value[n - 1] = 0; value++; }
        } else {
            /* A missing key gives the default, without its trailing blanks. */
            value = d = strdup(def ? def : "");
            for (char *e = d + strlen(d); e > d && isspace((unsigned char)e[-1]); ) *--e = 0;
        }
        put(ret, size, &pos, value, 1);
        ret[pos] = 0;
        count = units(ret, pos);
        free(d);
    }
    ini_free(&ini);
    free(path);
    settle(app); settle(key); settle(def); settle(file);
    return count;
}

int WritePrivateProfileStringW(char *app, char *key, char *str, char *file)
{
    int ok = 0;
    char *path = unix_path(file);
    Ini ini;
    ini_read(&ini, path);
    if (app) {
        int end, start = find_section(&ini, app, &end), at, line = -1, last = start, m = 0;
        char *newline = NULL, *header = NULL;
        if (key && str) {
            newline = malloc(strlen(key) + strlen(str) + 2);
            sprintf(newline, "%s=%s", key, str);
        }
        if (start >= 0 && key) {
            line = find_key(&ini, start, end, key, &at);
            for (int i = start + 1; i < end; i++) if (ini.line[i][strspn(ini.line[i], " \t")]) last = i;
        }
        /* The lines kept, with the change made: a section dropped (no key), a key dropped (no value),
           a key replaced, or added after its section's last line, or a new section at the end. */
        char **out = malloc((ini.n + 2) * sizeof(char *));
        for (int i = 0; i < ini.n; i++) {
            if (start >= 0 && !key && i >= start && i < end) continue;
            if (i == line) { if (newline) out[m++] = newline; continue; }
            out[m++] = ini.line[i];
            if (i == last && line < 0 && newline) out[m++] = newline;
        }
        if (start < 0 && newline) {
            header = malloc(strlen(app) + 3);
            sprintf(header, "[%s]", app);
            out[m++] = header;
            out[m++] = newline;
        }
        FILE *f = fopen(path, "wb");
        if (f) {
            for (int i = 0; i < m; i++) fprintf(f, "%s\r\n", out[i]);
            ok = fclose(f) == 0;
        }
        free(header); free(newline); free(out);
    }
    ini_free(&ini);
    free(path);
    settle(app); settle(key); settle(str); settle(file);
    return ok;
}
