/* Preload library (LD_PRELOAD) for the program's Windows paths. Liquid Dream joins paths with
 * '\'; MONO_IOMAP=all maps them for managed file calls, but libgdiplus opens image files itself
 * with fopen, so Image.FromFile fails. When fopen fails on a path holding '\', this tries it
 * once more with each '\' turned into '/'. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

typedef FILE *(*opener)(const char *, const char *);

static FILE *open_either(opener real, const char *path, const char *mode)
{
    FILE *file = real(path, mode);
    if (file || !path || !strchr(path, '\\'))
        return file;
    char *unix_path = strdup(path);
    if (!unix_path)
        return NULL;
    for (char *c = unix_path; *c; c++)
        if (*c == '\\')
            *c = '/';
    file = real(unix_path, mode);
    free(unix_path);
    return file;
}

FILE *fopen(const char *path, const char *mode)
{
    static opener real;
    if (!real)
        real = (opener)dlsym(RTLD_NEXT, "fopen");
    return open_either(real, path, mode);
}

FILE *fopen64(const char *path, const char *mode)
{
    static opener real;
    if (!real)
        real = (opener)dlsym(RTLD_NEXT, "fopen64");
    return open_either(real, path, mode);
}
