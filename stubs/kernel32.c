/* Stand-in for the four kernel32 functions that frmNome calls, which cannot be had off
   Windows: Mono loads it as libkernel32.so from the program's folder. Errors are this system's
   errno codes, left in errno, which Mono keeps after each call for Err.LastDllError. */
#define _GNU_SOURCE
#include <fcntl.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

int CopyFileA(const char *from, const char *to, int failIfExists)
{
    char buffer[65536];
    ssize_t n = -1;
    int in = open(from, O_RDONLY), out = -1;
    if (in >= 0)
        out = open(to, O_WRONLY | O_CREAT | (failIfExists ? O_EXCL : O_TRUNC), 0644);
    if (out >= 0)
        while ((n = read(in, buffer, sizeof buffer)) > 0 && write(out, buffer, n) == n)
            ;
    if (in >= 0)
        close(in);
    if (out >= 0)
        close(out);
    return n == 0;
}

int DeleteFileA(const char *name)
{
    return unlink(name) == 0;
}

/* The system folder is $SystemRoot/system32, as on Windows. */
unsigned GetSystemDirectoryA(char *buffer, unsigned size)
{
    const char *root = getenv("SystemRoot");
    if (root == NULL || strlen(root) + sizeof "/system32" > size)
        return 0;
    return sprintf(buffer, "%s/system32", root);
}

int FormatMessageA(int flags, const void *source, int code, int language, char *buffer, int size, void *arguments)
{
    const char *text = strerrordesc_np(code);
    if (text == NULL || (int)strlen(text) >= size)
        return 0;
    return sprintf(buffer, "%s", text);
}
