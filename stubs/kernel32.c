/*
 * Stand-in for the Windows kernel32.dll, which Mono has not: built into libkernel32.so
 * beside OzMkTN.exe, where Mono finds it for the program's Declare ... Lib "kernel32".
 * Only the functions the program declares, done over POSIX calls.
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <fcntl.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/mman.h>
#include <sys/stat.h>
#include <unistd.h>

/* A file handle is the file descriptor; a mapping handle is a duplicate of it. */
int CreateFileA(const char *name, int access, int share, int security, int disposition, int flags, int templ)
{
    int fd = open(name, O_RDONLY);
    return fd < 0 ? -1 : fd;
}

int CreateFileMappingA(int file, int attributes, int protect, int sizeHigh, int sizeLow, const char *name)
{
    return dup(file);
}

/* Views and their lengths, so that UnmapViewOfFile can hand munmap the length. */
static struct { void *addr; size_t len; } views[64];

void *MapViewOfFile(int mapping, int access, int offsetHigh, int offsetLow, int bytes)
{
    struct stat st;
    off_t offset = ((off_t)(unsigned)offsetHigh << 32) | (unsigned)offsetLow;
    size_t len = (size_t)(unsigned)bytes;
    if (len == 0) {
        if (fstat(mapping, &st) != 0) return NULL;
        len = st.st_size - offset;
    }
    void *addr = mmap(NULL, len, PROT_READ, MAP_PRIVATE, mapping, offset);
    if (addr == MAP_FAILED) return NULL;
    for (int i = 0; i < 64; i++)
        if (views[i].addr == NULL) { views[i].addr = addr; views[i].len = len; break; }
    return addr;
}

int UnmapViewOfFile(void *addr)
{
    for (int i = 0; i < 64; i++)
        if (views[i].addr == addr && addr != NULL) {
            views[i].addr = NULL;
            return munmap(addr, views[i].len) == 0;
        }
    return 0;
}

int CloseHandle(int handle)
{
    return close(handle) == 0;
}

/* The folder that an open handle names, links resolved; returns its length, or the size needed. */
int GetFinalPathNameByHandleA(int file, char *buf, int size, int flags)
{
    char proc[64], path[4096];
    snprintf(proc, sizeof proc, "/proc/self/fd/%d", file);
    ssize_t len = readlink(proc, path, sizeof path - 1);
    if (len < 0) return 0;
    if (len >= size) return (int)len + 1;
    memcpy(buf, path, len);
    buf[len] = '\0';
    return (int)len;
}

void *LoadLibraryA(const char *name)
{
    return dlopen(name, RTLD_NOW | RTLD_LOCAL);
}

void *GetProcAddress(void *module, const char *name)
{
    return dlsym(module, name);
}

/* Plug-ins hand fixed memory (malloc), whose handle is its address. */
void *LocalLock(void *mem)
{
    return mem;
}

void *LocalFree(void *mem)
{
    free(mem);
    return NULL;
}
