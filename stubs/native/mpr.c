/* Stand-in for Windows mpr.dll (network connections): WNetAddConnection2, WNetCancelConnection2
 * and WNetGetUniversalName, where a share is a folder. A connection succeeds when the remote
 * name is a folder this user can read and write; a local name (e.g. "X:") maps onto it. */
#include <stdlib.h>
#include <string.h>
#include <unistd.h>
#include <sys/stat.h>

#define NO_ERROR 0
#define ERROR_ACCESS_DENIED 5
#define ERROR_BAD_NET_NAME 67
#define ERROR_MORE_DATA 234
#define ERROR_NOT_CONNECTED 2250

typedef struct { int dwScope, dwType, dwDisplayType, dwUsage; char *lpLocalName, *lpRemoteName, *lpComment, *lpProvider; } NETRESOURCE;
typedef struct conn { char *local, *remote; struct conn *next; } conn;
static conn *conns;

static char *unix_path(const char *p)
{
    char *s = strdup(p), *c;
    for (c = s; *c; c++) if (*c == '\\') *c = '/';
    return s;
}

int WNetAddConnection2(NETRESOURCE *nr, const char *password, const char *user, int flags)
{
    struct stat st;
    char *p;
    int rc = NO_ERROR;
    conn *c;
    (void)password; (void)user; (void)flags;
    if (!nr || !nr->lpRemoteName) return ERROR_BAD_NET_NAME;
    p = unix_path(nr->lpRemoteName);
    if (stat(p, &st) != 0 || !S_ISDIR(st.st_mode)) rc = ERROR_BAD_NET_NAME;
    else if (access(p, R_OK | W_OK | X_OK) != 0) rc = ERROR_ACCESS_DENIED;
    free(p);
    if (rc != NO_ERROR) return rc;
    c = calloc(1, sizeof *c);
    c->remote = strdup(nr->lpRemoteName);
    c->local = nr->lpLocalName && *nr->lpLocalName ? strdup(nr->lpLocalName) : NULL;
    c->next = conns;
    conns = c;
    return NO_ERROR;
}

int WNetCancelConnection2(const char *name, int flags, int force)
{
    conn **pc, *c;
    (void)flags; (void)force;
    for (pc = &conns; name && (c = *pc); pc = &c->next)
        if (strcmp(c->remote, name) == 0 || (c->local && strcmp(c->local, name) == 0)) {
            *pc = c->next;
            free(c->remote); free(c->local); free(c);
            return NO_ERROR;
        }
    return ERROR_NOT_CONNECTED;
}

/* Level 1 (UNIVERSAL_NAME_INFO): a pointer to the universal name, the name after it in the buffer. */
int WNetGetUniversalName(const char *local, int level, void *buffer, int *size)
{
    conn *c;
    (void)level;
    for (c = conns; local && c; c = c->next) {
        size_t n = c->local ? strlen(c->local) : 0;
        if (n && strncasecmp(local, c->local, n) == 0) {
            int need = (int)(sizeof(char *) + strlen(c->remote) + strlen(local + n) + 1);
            char *s = (char *)buffer + sizeof(char *);
            if (*size < need) { *size = need; return ERROR_MORE_DATA; }
            strcpy(s, c->remote);
            strcat(s, local + n);
            *(char **)buffer = s;
            return NO_ERROR;
        }
    }
    return ERROR_NOT_CONNECTED;
}
