/* Stand-in for the Windows library kernel32, for Mono on Linux (see README.md).
 * Only the named file mapping that clsMemMap.vb calls: CreateFileMappingA, MapViewOfFile,
 * UnmapViewOfFile, CloseHandle and GetLastError. A mapping is a POSIX shared memory object, so
 * another process can open the same name. Handles and view addresses are pointer-sized, as in the
 * 64-bit library. Mono loads it as libkernel32.so beside the program. */
#define _GNU_SOURCE
#include <errno.h>
#include <fcntl.h>
#include <stdint.h>
#include <stdio.h>
#include <string.h>
#include <sys/mman.h>
#include <sys/stat.h>
#include <unistd.h>

#define ERROR_ALREADY_EXISTS 183
#define MAX_HANDLES 256

/* Kept in errno, where Mono reads the last error of a Declare (Marshal.GetLastWin32Error). */
#define last_error errno
static struct { int fd; size_t size; } handles[MAX_HANDLES];
static struct { void *addr; size_t size; } views[MAX_HANDLES];

int GetLastError(void) { return last_error; }

intptr_t CreateFileMappingA(intptr_t hFile, void *attributes, int protect, int sizeHigh, int sizeLow, const char *name)
{
    char shmName[256] = "/";
    int i, fd, created = 1;
    (void)hFile; (void)attributes; (void)protect; (void)sizeHigh;
    for (i = 1; name && *name && i < 255; name++, i++)
        shmName[i] = (*name == '/' || *name == '\\') ? '_' : *name;
    shmName[i] = 0;
    fd = shm_open(shmName, O_RDWR | O_CREAT | O_EXCL, 0666);
    if (fd < 0) { created = 0; fd = shm_open(shmName, O_RDWR, 0666); }
    if (fd < 0) { last_error = 5; return 0; }
    if (created && ftruncate(fd, (off_t)(unsigned)sizeLow) != 0) { close(fd); last_error = 8; return 0; }
    for (i = 1; i < MAX_HANDLES; i++)
        if (handles[i].fd == 0) {
            struct stat st;
            fstat(fd, &st);
            handles[i].fd = fd + 1;
            handles[i].size = (size_t)st.st_size;
            last_error = created ? 0 : ERROR_ALREADY_EXISTS;
            return i;
        }
    close(fd);
    last_error = 4;
    return 0;
}

void *MapViewOfFile(intptr_t handle, int access, int offsetHigh, int offsetLow, size_t bytes)
{
    int i;
    void *addr;
    size_t size;
    (void)access; (void)offsetHigh;
    if (handle <= 0 || handle >= MAX_HANDLES || handles[handle].fd == 0) { last_error = 6; return 0; }
    size = bytes ? bytes : handles[handle].size - (size_t)(unsigned)offsetLow;
    addr = mmap(NULL, size, PROT_READ | PROT_WRITE, MAP_SHARED, handles[handle].fd - 1, offsetLow);
    if (addr == MAP_FAILED) { last_error = 8; return 0; }
    for (i = 0; i < MAX_HANDLES; i++)
        if (views[i].addr == NULL) { views[i].addr = addr; views[i].size = size; break; }
    last_error = 0;
    return addr;
}

int UnmapViewOfFile(void *address)
{
    int i;
    for (i = 0; i < MAX_HANDLES; i++)
        if (views[i].addr != NULL && views[i].addr == address) {
            munmap(views[i].addr, views[i].size);
            views[i].addr = NULL;
            return 1;
        }
    last_error = 487;
    return 0;
}

int CloseHandle(intptr_t handle)
{
    if (handle <= 0 || handle >= MAX_HANDLES || handles[handle].fd == 0) { last_error = 6; return 0; }
    close(handles[handle].fd - 1);
    handles[handle].fd = 0;
    return 1;
}
