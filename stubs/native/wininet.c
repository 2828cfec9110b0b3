/* Stand-in for wininet.dll's InternetGetCookieEx, which can't be had off Windows. The cookie store is a
   cookies.txt file in the Netscape format that curl and browsers write ($WININET_COOKIES, or else
   ~/.local/share/wininet/cookies.txt); HttpOnly cookies (lines "#HttpOnly_...") are given only with
   INTERNET_COOKIE_HTTPONLY. Strings are UTF-8, as Mono passes them for an Ansi DllImport; errors go
   to errno, which Mono gives as the last Win32 error. */
#define _GNU_SOURCE
#include <errno.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <time.h>

enum { INTERNET_COOKIE_HTTPONLY = 0x2000, ERROR_INSUFFICIENT_BUFFER = 122, ERROR_INVALID_PARAMETER = 87, ERROR_NO_MORE_ITEMS = 259 };

int InternetGetCookieEx(const char *url, const char *name, char *data, int *size, int flags, void *reserved)
{
    char host[256] = "", path[2048] = "/";
    int secure = !strncasecmp(url ? url : "", "https://", 8);
    if (!url || !size || sscanf(url, "%*[a-zA-Z]://%255[^/:?#]%2047[^?#]", host, path) < 1) { errno = ERROR_INVALID_PARAMETER; return 0; }
    const char *file = getenv("WININET_COOKIES"), *home = getenv("HOME");
    char fallback[4096];
    if (!file) { snprintf(fallback, sizeof fallback, "%s/.local/share/wininet/cookies.txt", home ? home : ""); file = fallback; }
    FILE *f = fopen(file, "r");
    char *line = NULL, *out = calloc(1, 1);
    size_t cap = 0, len = 0;
    while (f && getline(&line, &cap, f) > 0) {
        char *l = line, dom[256], sub[8], cpath[2048], sec[8], cname[1024], value[4096] = "";
        long long expires;
        int httponly = !strncmp(l, "#HttpOnly_", 10);
        if (httponly) l += 10;
        else if (*l == '#') continue;
        if (sscanf(l, "%255[^\t]\t%7[^\t]\t%2047[^\t]\t%7[^\t]\t%lld\t%1023[^\t]\t%4095[^\r\n]", dom, sub, cpath, sec, &expires, cname, value) < 6) continue;
        const char *d = dom[0] == '.' ? dom + 1 : dom;
        size_t hl = strlen(host), dl = strlen(d);
        int domain_ok = !strcasecmp(host, d) || (!strcasecmp(sub, "TRUE") && hl > dl && host[hl - dl - 1] == '.' && !strcasecmp(host + hl - dl, d));
        if (!domain_ok || strncmp(path, cpath, strlen(cpath)) || (!strcasecmp(sec, "TRUE") && !secure)
            || (expires && expires < time(NULL)) || (httponly && !(flags & INTERNET_COOKIE_HTTPONLY)) || (name && strcmp(name, cname)))
            continue;
        out = realloc(out, len + strlen(cname) + strlen(value) + 4);
        len += sprintf(out + len, "%s%s=%s", len ? "; " : "", cname, value);
    }
    free(line);
    if (f) fclose(f);
    int ok = 0;
    if (!len) errno = ERROR_NO_MORE_ITEMS;
    else if (!data || *size < (int)len + 1) { *size = len + 1; errno = ERROR_INSUFFICIENT_BUFFER; }
    else { memcpy(data, out, len + 1); *size = len + 1; ok = 1; }
    free(out);
    return ok;
}
