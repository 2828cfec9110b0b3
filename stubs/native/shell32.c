/* Stand-in for shell32.dll (ShellExecuteEx, SHGetFileInfo), which can't be had off Windows.
   ShellExecuteEx starts this machine's own tools without waiting: "open" (or none) with xdg-open, for a
   file or a URL, "print" with lp, "properties" with the desktop's file manager (its FileManager1 ShowItemProperties
   call, through gdbus). SHGetFileInfo gives the file's small or large icon, drawn for its type (folder,
   or a page marked by the extension's colour), as an HICON of libgdiplus, which Mono's
   Icon.FromHandle takes. Strings come as UTF-8, as Mono passes them for an Ansi Declare; backslashes in
   paths are taken as slashes. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <fcntl.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>
#include <sys/wait.h>
#include <unistd.h>

typedef struct {
    int32_t cbSize, fMask;
    void *hwnd;
    char *lpVerb, *lpFile, *lpParameters, *lpDirectory;
    int32_t nShow;
    intptr_t hInstApp;
    void *lpIDList;
    char *lpClass;
    void *hkeyClass;
    int32_t dwHotKey;
    void *hIcon, *hProcess;
} SHELLEXECUTEINFO;

enum { SE_ERR_FNF = 2, SE_ERR_NOASSOC = 31, SE_OK = 33 };

static char *unix_path(const char *p)
{
    char *s = strdup(p ? p : "");
    for (char *c = s; *c; c++) if (*c == '\\') *c = '/';
    return s;
}

/* Starts argv in dir, detached (a grandchild, so no child is left to reap); 0, or the errno of exec. */
static int spawn(char *const argv[], const char *dir)
{
    int fd[2], err = 0;
    if (pipe2(fd, O_CLOEXEC)) return errno;
    pid_t pid = fork();
    if (pid == 0) {
        if (fork() == 0) {
            setsid();
            if (dir && *dir && chdir(dir)) _exit(127);
            execvp(argv[0], argv);
            err = errno;
            if (write(fd[1], &err, sizeof err) < 0) _exit(127);
            _exit(127);
        }
        _exit(0);
    }
    close(fd[1]);
    if (pid > 0) waitpid(pid, NULL, 0);
    else err = errno;
    if (read(fd[0], &err, sizeof err) != sizeof err && pid > 0) err = 0;
    close(fd[0]);
    return err;
}

int ShellExecuteEx(SHELLEXECUTEINFO *info)
{
    char *file = unix_path(info->lpFile), *dir = info->lpDirectory ? unix_path(info->lpDirectory) : NULL;
    const char *verb = info->lpVerb && *info->lpVerb ? info->lpVerb : "open";
    int err = 0;
    struct stat st;
    if (!strstr(file, "://") && stat(file, &st)) { info->hInstApp = SE_ERR_FNF; err = ENOENT; }
    else if (!strcasecmp(verb, "open")) {
        char *argv[] = { "xdg-open", file, NULL };
        err = spawn(argv, dir);
    } else if (!strcasecmp(verb, "print")) {
        char *argv[] = { "lp", file, NULL };
        err = spawn(argv, dir);
    } else if (!strcasecmp(verb, "properties")) {
        char *abs = realpath(file, NULL), *uri = malloc(strlen(abs) * 3 + 16), *q = uri;
        q += sprintf(q, "['file://");
        for (unsigned char *c = (unsigned char *)abs; *c; c++)
            q += strchr("/-_.~", *c) || (*c >= '0' && *c <= '9') || ((*c | 32) >= 'a' && (*c | 32) <= 'z') ? sprintf(q, "%c", *c) : sprintf(q, "%%%02X", *c);
        sprintf(q, "']");
        char *argv[] = { "gdbus", "call", "--session", "--dest", "org.freedesktop.FileManager1", "--object-path",
                         "/org/freedesktop/FileManager1", "--method", "org.freedesktop.FileManager1.ShowItemProperties", uri, "", NULL };
        err = spawn(argv, dir);
        free(abs); free(uri);
    } else { info->hInstApp = SE_ERR_NOASSOC; err = EINVAL; }
    if (!err) info->hInstApp = SE_OK;
    else if (info->hInstApp != SE_ERR_FNF && info->hInstApp != SE_ERR_NOASSOC) info->hInstApp = SE_ERR_NOASSOC;
    free(file); free(dir);
    errno = err;
    return !err;
}

/* SHFILEINFO with 8-bit (A) or 16-bit (W) names: only hIcon and iIcon are filled. */
typedef struct { void *hIcon; int32_t iIcon; uint32_t dwAttributes; } SHFILEINFO_HEAD;

enum { SHGFI_ICON = 0x100, SHGFI_LARGEICON = 0, SHGFI_SMALLICON = 1, SHGFI_USEFILEATTRIBUTES = 0x10, FILE_ATTRIBUTE_DIRECTORY = 0x10 };

/* The page colours by extension; the folder and other files come after the list. */
static const struct { const char *ext; uint32_t argb; } kinds[] = {
    { "pdf", 0xFFD03030 }, { "doc", 0xFF2B579A }, { "docx", 0xFF2B579A }, { "dot", 0xFF2B579A }, { "dotm", 0xFF2B579A },
    { "rtf", 0xFF2B579A }, { "xls", 0xFF217346 }, { "xlsx", 0xFF217346 }, { "csv", 0xFF217346 }, { "msg", 0xFFE0A020 },
    { "eml", 0xFFE0A020 }, { "txt", 0xFF707070 }, { "png", 0xFF8040A0 }, { "jpg", 0xFF8040A0 }, { "jpeg", 0xFF8040A0 },
    { "gif", 0xFF8040A0 }, { "bmp", 0xFF8040A0 }, { "tif", 0xFF8040A0 }, { "tiff", 0xFF8040A0 }, { "zip", 0xFF806040 },
};
#define KINDS (int)(sizeof kinds / sizeof kinds[0])

/* Pixel (x, y) of the 16-point glyph: kind KINDS is a folder, KINDS + 1 a plain page. */
static uint32_t glyph(int kind, int x, int y)
{
    if (kind == KINDS) {
        if ((y == 2 && x >= 1 && x <= 6) || (y >= 3 && y <= 13 && (x == 1 || x == 14)) || (y == 13 && x >= 1 && x <= 14) || (y == 4 && x >= 7 && x <= 14) || (y == 3 && x == 6))
            return 0xFF9A7420;
        return (y >= 3 && y <= 12 && x >= 2 && x <= 13 && (y >= 5 || x <= 6)) ? 0xFFF0C850 : 0;
    }
    if (x < 2 || x > 13 || y < 1 || y > 14 || (x > 13 - (y - 1) && y < 5 && x > 9)) return 0;
    if (x == 2 || x == 13 || y == 1 || y == 14 || (x == 9 + (y - 1) && y < 5) || (x == 9 && y < 5) || (y == 4 && x >= 10)) return 0xFF606060;
    if (y >= 9 && y <= 12 && x >= 4 && x <= 11) return kind < KINDS ? kinds[kind].argb : 0xFFB0B0B0;
    return 0xFFFFFFFF;
}

typedef int (*Gdip_New)(int, int, int, int, void *, void **);
typedef int (*Gdip_SetPixel)(void *, int, int, uint32_t);
typedef int (*Gdip_Icon)(void *, void **);
typedef int (*Gdip_Dispose)(void *);
typedef int (*Gdip_Startup)(uintptr_t *, const void *, void *);

static void *make_icon(int kind, int size)
{
    void *gdi = dlopen("libgdiplus.so.0", RTLD_LAZY);
    if (!gdi) return NULL;
    Gdip_New create = (Gdip_New)dlsym(gdi, "GdipCreateBitmapFromScan0");
    Gdip_SetPixel set = (Gdip_SetPixel)dlsym(gdi, "GdipBitmapSetPixel");
    Gdip_Icon icon = (Gdip_Icon)dlsym(gdi, "GdipCreateHICONFromBitmap");
    Gdip_Dispose dispose = (Gdip_Dispose)dlsym(gdi, "GdipDisposeImage");
    void *bmp = NULL, *hicon = NULL;
    int status = create(size, size, 0, 0x26200A /* 32bpp ARGB */, NULL, &bmp);
    if (status == 18 /* GdiplusNotInitialized */) {
        struct { uint32_t version; void *callback; int suppress_thread, suppress_codecs; } input = { 1, NULL, 0, 0 };
        uintptr_t token;
        ((Gdip_Startup)dlsym(gdi, "GdiplusStartup"))(&token, &input, NULL);
        status = create(size, size, 0, 0x26200A, NULL, &bmp);
    }
    if (status == 0) {
        for (int y = 0; y < size; y++)
            for (int x = 0; x < size; x++) set(bmp, x, y, glyph(kind, x * 16 / size, y * 16 / size));
        icon(bmp, &hicon);
        dispose(bmp);
    }
    return hicon;
}

/* wide: the path is UTF-16 (W); the info's layout matters only past the fields filled. */
static uintptr_t file_info(const char *name, uint32_t attributes, SHFILEINFO_HEAD *info, uint32_t flags)
{
    char *path = unix_path(name);
    struct stat st;
    int folder;
    if (flags & SHGFI_USEFILEATTRIBUTES) folder = attributes & FILE_ATTRIBUTE_DIRECTORY;
    else if (stat(path, &st)) { free(path); return 0; }
    else folder = S_ISDIR(st.st_mode);
    int kind = KINDS + 1;
    const char *dot = strrchr(path, '.'), *slash = strrchr(path, '/');
    if (folder) kind = KINDS;
    else if (dot && (!slash || dot > slash))
        for (int i = 0; i < KINDS; i++) if (!strcasecmp(dot + 1, kinds[i].ext)) kind = i;
    free(path);
    if (!(flags & SHGFI_ICON)) return 1;
    info->hIcon = make_icon(kind, flags & SHGFI_SMALLICON ? 16 : 32);
    info->iIcon = kind;
    return info->hIcon != NULL;
}

uintptr_t SHGetFileInfoA(const char *path, uint32_t attributes, SHFILEINFO_HEAD *info, uint32_t size, uint32_t flags)
{
    return file_info(path, attributes, info, flags);
}

uintptr_t SHGetFileInfoW(const uint16_t *path, uint32_t attributes, SHFILEINFO_HEAD *info, uint32_t size, uint32_t flags)
{
    size_t n = 0;
    while (path[n]) n++;
    char *s = malloc(n * 3 + 1), *p = s;
    for (size_t i = 0; i < n; i++) {
        uint32_t c = path[i];
        if (c < 0x80) *p++ = c;
        else if (c < 0x800) { *p++ = 0xC0 | c >> 6; *p++ = 0x80 | (c & 0x3F); }
        else { *p++ = 0xE0 | c >> 12; *p++ = 0x80 | (c >> 6 & 0x3F); *p++ = 0x80 | (c & 0x3F); }
    }
    *p = 0;
    uintptr_t r = file_info(s, attributes, info, flags);
    free(s);
    return r;
}

/* Without a suffix: the W layout when the caller's SHFILEINFO has room for 16-bit names (696 bytes). */
uintptr_t SHGetFileInfo(const void *path, uint32_t attributes, SHFILEINFO_HEAD *info, uint32_t size, uint32_t flags)
{
    return size >= 696 ? SHGetFileInfoW(path, attributes, info, size, flags) : SHGetFileInfoA(path, attributes, info, size, flags);
}
