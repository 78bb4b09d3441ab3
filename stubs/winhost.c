/*
 * Stand-in for the Windows host's file system and kernel32, loaded into mono with LD_PRELOAD.
 *
 * - A path holding a backslash, as the program builds them ("C:\VelmeRel\..."), has every
 *   backslash turned into "/", and each name in it is matched without regard to case, as
 *   Windows does. Paths without a backslash pass unchanged.
 * - A .bat file passes the execute check and runs with /bin/sh, its CR line ends dropped and
 *   %% read as %, as cmd.exe would.
 * - GetShortPathName (kernel32): Linux has no 8.3 names, so the long path is copied back, as
 *   Windows does on a volume without short names.
 */
#define _GNU_SOURCE
#include <dirent.h>
#include <dlfcn.h>
#include <fcntl.h>
#include <limits.h>
#include <stdarg.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>
#include <unistd.h>

#define REAL(name) static __typeof__(name) *real_##name; \
    if (!real_##name) real_##name = (__typeof__(name) *)dlsym(RTLD_NEXT, #name)

/* Returns path, or its Linux form in buf when it holds a backslash. */
static const char *winpath(const char *path, char *buf)
{
    REAL(opendir);
    REAL(access);
    if (!path || !strchr(path, '\\') || strlen(path) >= PATH_MAX)
        return path;
    size_t n = 0;
    for (const char *p = path; *p; p++)
        buf[n++] = *p == '\\' ? '/' : *p;
    buf[n] = 0;
    /* Walk the names; one that does not exist is replaced by an entry of the same name in
       another case, when its folder holds one. */
    for (char *start = buf; *start; ) {
        while (*start == '/') start++;
        char *end = start;
        while (*end && *end != '/') end++;
        if (end == start) break;
        char keep = *end;
        *end = 0;
        if (real_access(buf, F_OK) != 0) {
            char *dir = start == buf ? "." : buf;
            char saved = start[-1];
            if (start != buf) start[-1] = 0;
            if (start - 1 == buf) dir = "/";
            DIR *d = real_opendir(dir);
            if (start != buf) start[-1] = saved;
            struct dirent *e;
            while (d && (e = readdir(d)))
                if (strlen(e->d_name) == (size_t)(end - start) && strcasecmp(e->d_name, start) == 0) {
                    memcpy(start, e->d_name, end - start);
                    break;
                }
            if (d) closedir(d);
        }
        *end = keep;
        start = end;
    }
    return buf;
}

static int is_bat(const char *path)
{
    size_t n = strlen(path);
    return n > 4 && strcasecmp(path + n - 4, ".bat") == 0;
}

#define PATH1(ret, name, params, args) \
    ret name params { REAL(name); char b[PATH_MAX]; path = winpath(path, b); return real_##name args; }

PATH1(FILE *, fopen, (const char *path, const char *mode), (path, mode))
PATH1(FILE *, fopen64, (const char *path, const char *mode), (path, mode))
PATH1(int, stat, (const char *path, struct stat *st), (path, st))
PATH1(int, stat64, (const char *path, struct stat64 *st), (path, st))
PATH1(int, lstat, (const char *path, struct stat *st), (path, st))
PATH1(int, lstat64, (const char *path, struct stat64 *st), (path, st))
PATH1(int, __xstat, (int v, const char *path, struct stat *st), (v, path, st))
PATH1(int, __xstat64, (int v, const char *path, struct stat64 *st), (v, path, st))
PATH1(int, __lxstat, (int v, const char *path, struct stat *st), (v, path, st))
PATH1(int, __lxstat64, (int v, const char *path, struct stat64 *st), (v, path, st))
PATH1(int, fstatat, (int fd, const char *path, struct stat *st, int flags), (fd, path, st, flags))
PATH1(int, fstatat64, (int fd, const char *path, struct stat64 *st, int flags), (fd, path, st, flags))
PATH1(int, statx, (int fd, const char *path, int flags, unsigned int mask, struct statx *st), (fd, path, flags, mask, st))
PATH1(int, mkdir, (const char *path, mode_t mode), (path, mode))
PATH1(int, rmdir, (const char *path), (path))
PATH1(int, unlink, (const char *path), (path))
PATH1(int, unlinkat, (int fd, const char *path, int flags), (fd, path, flags))
PATH1(int, chmod, (const char *path, mode_t mode), (path, mode))
PATH1(int, chdir, (const char *path), (path))
PATH1(DIR *, opendir, (const char *path), (path))
PATH1(char *, realpath, (const char *path, char *resolved), (path, resolved))

int access(const char *path, int mode)
{
    REAL(access);
    char b[PATH_MAX];
    path = winpath(path, b);
    int r = real_access(path, mode);
    if (r != 0 && (mode & X_OK) && is_bat(path) && real_access(path, F_OK) == 0)
        return 0;
    return r;
}

int faccessat(int fd, const char *path, int mode, int flags)
{
    REAL(faccessat);
    char b[PATH_MAX];
    path = winpath(path, b);
    int r = real_faccessat(fd, path, mode, flags);
    if (r != 0 && (mode & X_OK) && is_bat(path) && real_faccessat(fd, path, F_OK, flags) == 0)
        return 0;
    return r;
}

#define OPEN(name, params, args) \
    int name params { REAL(name); char b[PATH_MAX]; mode_t mode = 0; \
        if (flags & (O_CREAT | O_TMPFILE)) { va_list ap; va_start(ap, flags); mode = va_arg(ap, mode_t); va_end(ap); } \
        path = winpath(path, b); return real_##name args; }

OPEN(open, (const char *path, int flags, ...), (path, flags, mode))
OPEN(open64, (const char *path, int flags, ...), (path, flags, mode))
OPEN(openat, (int fd, const char *path, int flags, ...), (fd, path, flags, mode))
OPEN(openat64, (int fd, const char *path, int flags, ...), (fd, path, flags, mode))

int rename(const char *from, const char *to)
{
    REAL(rename);
    char b1[PATH_MAX], b2[PATH_MAX];
    return real_rename(winpath(from, b1), winpath(to, b2));
}

int execve(const char *path, char *const argv[], char *const envp[])
{
    REAL(execve);
    char b[PATH_MAX];
    path = winpath(path, b);
    if (!is_bat(path))
        return real_execve(path, argv, envp);
    /* cmd.exe reads the batch file: its text, CR dropped and %% read as %, goes to sh. */
    FILE *f = fopen(path, "rb");
    if (!f)
        return -1;
    size_t cap = 4096, n = 0;
    char *script = malloc(cap);
    int c, last = 0;
    while ((c = fgetc(f)) != EOF) {
        if (c == '\r' || (c == '%' && last == '%')) {
            last = 0;
            continue;
        }
        if (n + 2 > cap) script = realloc(script, cap *= 2);
        script[n++] = (char)c;
        last = c;
    }
    fclose(f);
    script[n] = 0;
    char *args[] = { "sh", "-c", script, NULL };
    return real_execve("/bin/sh", args, envp);
}

int GetShortPathName(const char *longpath, char *shortpath, int size)
{
    int n = (int)strlen(longpath);
    if (access(longpath, F_OK) != 0)
        return 0;
    if (n + 1 > size)
        return n + 1;
    memcpy(shortpath, longpath, n + 1);
    return n;
}
