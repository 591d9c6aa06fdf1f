/* Stand-in for Windows' path rules, preloaded (LD_PRELOAD) into Mono as libwinpaths.so: "\" separates
 * path parts as "/" does, so the program's own paths such as C:\WINDOWS\pltQr01w.sys reach the
 * folder C: in the working folder. Mono's MONO_IOMAP maps only some file calls here (File.Exists,
 * Directory.CreateDirectory and File.Move, among others, take "\" as part of a name); this maps
 * every path that the runtime hands to the C library. */
#define _GNU_SOURCE
#include <dirent.h>
#include <dlfcn.h>
#include <fcntl.h>
#include <limits.h>
#include <stdarg.h>
#include <stdio.h>
#include <string.h>
#include <sys/stat.h>
#include <sys/statfs.h>
#include <sys/statvfs.h>
#include <sys/types.h>
#include <unistd.h>
#include <utime.h>

#define MAPPED(name) char name##_mapped[PATH_MAX]; name = map(name, name##_mapped)
#define REAL(ret, name, ...) static ret (*real)(__VA_ARGS__); \
    if (!real) real = (ret (*)(__VA_ARGS__))dlsym(RTLD_NEXT, #name)

static const char *map(const char *path, char *copy)
{
    size_t i;
    if (path == NULL || strchr(path, '\\') == NULL || strlen(path) >= PATH_MAX)
        return path;
    for (i = 0; path[i] != '\0'; i++)
        copy[i] = path[i] == '\\' ? '/' : path[i];
    copy[i] = '\0';
    return copy;
}

int open(const char *path, int flags, ...)
{
    va_list args;
    mode_t mode;
    REAL(int, open, const char *, int, ...);
    va_start(args, flags);
    mode = va_arg(args, mode_t);
    va_end(args);
    MAPPED(path);
    return real(path, flags, mode);
}

FILE *fopen(const char *path, const char *how)
{
    REAL(FILE *, fopen, const char *, const char *);
    MAPPED(path);
    return real(path, how);
}

DIR *opendir(const char *path)
{
    REAL(DIR *, opendir, const char *);
    MAPPED(path);
    return real(path);
}

#define ONE_PATH(ret, name, type) ret name(const char *path, type arg) \
    { REAL(ret, name, const char *, type); MAPPED(path); return real(path, arg); }
#define TWO_PATHS(name) int name(const char *from, const char *to) \
    { REAL(int, name, const char *, const char *); MAPPED(from); MAPPED(to); return real(from, to); }

ONE_PATH(int, stat, struct stat *)
ONE_PATH(int, lstat, struct stat *)
ONE_PATH(int, access, int)
ONE_PATH(int, chmod, mode_t)
ONE_PATH(int, statfs, struct statfs *)
ONE_PATH(int, statvfs, struct statvfs *)
ONE_PATH(int, utime, const struct utimbuf *)
ONE_PATH(int, utimes, const struct timeval *)
ONE_PATH(char *, realpath, char *)
TWO_PATHS(rename)
TWO_PATHS(link)
TWO_PATHS(symlink)

/* Mono makes "C:\a\b" as one folder whose parent is the working folder, so the folders that the
 * mapped path names before its last part are made first. */
int mkdir(const char *path, mode_t mode)
{
    char *cut;
    REAL(int, mkdir, const char *, mode_t);
    MAPPED(path);
    if (path == path_mapped)
        for (cut = strchr(path_mapped + 1, '/'); cut != NULL; cut = strchr(cut + 1, '/')) {
            *cut = '\0';
            real(path_mapped, mode);
            *cut = '/';
        }
    return real(path, mode);
}

int unlink(const char *path) { REAL(int, unlink, const char *); MAPPED(path); return real(path); }
int rmdir(const char *path) { REAL(int, rmdir, const char *); MAPPED(path); return real(path); }
int chdir(const char *path) { REAL(int, chdir, const char *); MAPPED(path); return real(path); }

ssize_t readlink(const char *path, char *buffer, size_t size)
{
    REAL(ssize_t, readlink, const char *, char *, size_t);
    MAPPED(path);
    return real(path, buffer, size);
}
