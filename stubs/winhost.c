/*
 * Stand-in for the Windows host's file system and kernel32, loaded into mono with LD_PRELOAD.
 *
 * - A path holding a backslash, as the program builds them ("C:\VelmeRel\..."), has every
 *   backslash turned into "/"; in it, and in any path on the stand-in drive (a folder named like
 *   "C:", which MONO_IOMAP may have turned into slashes already), each name is matched without
 *   regard to case, as Windows does. Other paths pass unchanged.
 * - A .bat file passes the execute check and runs with /bin/sh, its CR line ends dropped and
 *   %% read as %, as cmd.exe would.
 * - GetShortPathName (kernel32): Linux has no 8.3 names, so the long path is copied back, as
 *   Windows does on a volume without short names.
 * - The shell's opening of a URL, a folder or a document (Process.Start): Mono 6.8 finds
 *   xdg-open for it but never runs it, so inside mono this hands the name to xdg-open itself.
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
#include <sys/wait.h>
#include <unistd.h>

#define REAL(name) static __typeof__(name) *real_##name; \
    if (!real_##name) real_##name = (__typeof__(name) *)dlsym(RTLD_NEXT, #name)

/* What Process.ShellExecuteEx_internal fills in: the process handle and id. */
typedef struct { void *process_handle; int pid; } ProcInfo;

#define MONO(ret, name, ...) ret (*name)(__VA_ARGS__) = (ret (*)(__VA_ARGS__))dlsym(RTLD_DEFAULT, #name)

/* Process.Start of a file, folder or URL with UseShellExecute: runs "xdg-open name [arguments]". */
static unsigned char shell_execute(void *info, ProcInfo *result)
{
    MONO(void *, mono_object_get_class, void *);
    MONO(void *, mono_class_get_property_from_name, void *, const char *);
    MONO(void *, mono_property_get_value, void *, void *, void **, void **);
    MONO(char *, mono_string_to_utf8, void *);
    void *klass = mono_object_get_class(info);
    void *name = mono_property_get_value(mono_class_get_property_from_name(klass, "FileName"), info, NULL, NULL);
    void *arguments = mono_property_get_value(mono_class_get_property_from_name(klass, "Arguments"), info, NULL, NULL);
    char *argv[] = { "xdg-open", mono_string_to_utf8(name), arguments ? mono_string_to_utf8(arguments) : NULL, NULL };
    if (argv[2] && !*argv[2]) argv[2] = NULL;
    int status = -1;
    pid_t pid = fork();
    if (pid == 0) {
        execvp(argv[0], argv);
        _exit(127);
    }
    if (pid > 0) waitpid(pid, &status, 0);
    result->process_handle = (void *)-1;
    result->pid = status == 0 ? pid : -2; /* ERROR_FILE_NOT_FOUND, as Mono gives */
    return status == 0;
}

/* Inside mono, once its runtime is up, puts shell_execute in place of Mono's own. */
static void shell(void)
{
    static int done;
    if (done) return;
    MONO(void *, mono_get_root_domain, void);
    MONO(void, mono_add_internal_call, const char *, const void *);
    if (!mono_get_root_domain || !mono_add_internal_call) {
        done = 1;
    } else if (mono_get_root_domain()) {
        mono_add_internal_call("System.Diagnostics.Process::ShellExecuteEx_internal", (const void *)shell_execute);
        done = 1;
    }
}

/* Whether path holds a name like "C:" (a drive) or a backslash. */
static int windows(const char *path)
{
    for (const char *p = path; *p; p++)
        if (*p == '\\' || (p - path >= 2 && *p == ':' && (p[-2] == '/' || p[-2] == '\\')
                && ((p[-1] | 32) >= 'a' && (p[-1] | 32) <= 'z') && (p[1] == '/' || p[1] == '\\' || !p[1])))
            return 1;
    return 0;
}

/* Returns path, or its Linux form in buf when it is a Windows path. */
static const char *winpath(const char *path, char *buf)
{
    REAL(opendir);
    REAL(access);
    shell();
    if (!path || strlen(path) >= PATH_MAX || !windows(path))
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
            /* Its folder: "." for a first name that is relative, "/" for one under the root. */
            const char *dir = start == buf ? "." : start - 1 == buf ? "/" : buf;
            if (start - 1 > buf) start[-1] = 0;
            DIR *d = real_opendir(dir);
            if (start - 1 > buf) start[-1] = '/';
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
PATH1(DIR *, opendir, (const char *path), (path))
PATH1(char *, realpath, (const char *path, char *resolved), (path, resolved))
PATH1(ssize_t, readlink, (const char *path, char *out, size_t size), (path, out, size))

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

/* Mono moves a file with link and unlink. */
int link(const char *from, const char *to)
{
    REAL(link);
    char b1[PATH_MAX], b2[PATH_MAX];
    return real_link(winpath(from, b1), winpath(to, b2));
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
