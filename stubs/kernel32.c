/* Stand-in for Windows' kernel32 on Linux: the six calls that Timer3_Tick makes, built to
 * libkernel32.so, which Mono loads for Declare ... Lib "kernel32". Named shared memory is POSIX
 * shared memory (/dev/shm/NAME), and another process's memory is read from /proc/PID/mem. */
#define _GNU_SOURCE
#include <fcntl.h>
#include <stdint.h>
#include <stdio.h>
#include <sys/mman.h>
#include <sys/stat.h>
#include <unistd.h>

#define MAX 16
static void *views[MAX];
static size_t sizes[MAX];

/* A handle is a file descriptor, which CloseHandle closes. */
int OpenFileMappingA(int access, int inherit, const char *name)
{
    char path[80];
    snprintf(path, sizeof path, "/%s", name);
    int fd = shm_open(path, O_RDWR, 0);
    return fd < 0 ? 0 : fd;
}

void *MapViewOfFile(int handle, int access, int offsethigh, int offsetlow, int size)
{
    struct stat st;
    if (size == 0) {
        if (fstat(handle, &st) < 0)
            return NULL;
        size = st.st_size;
    }
    void *view = mmap(NULL, size, PROT_READ | PROT_WRITE, MAP_SHARED, handle,
                      ((off_t)offsethigh << 32) | (unsigned)offsetlow);
    if (view == MAP_FAILED)
        return NULL;
    for (int i = 0; i < MAX; i++)
        if (!views[i]) {
            views[i] = view;
            sizes[i] = size;
            break;
        }
    return view;
}

int UnmapViewOfFile(void *view)
{
    for (int i = 0; i < MAX; i++)
        if (views[i] == view) {
            views[i] = NULL;
            return munmap(view, sizes[i]) == 0;
        }
    return 0;
}

intptr_t OpenProcess(int access, int inherit, int pid)
{
    char path[40];
    snprintf(path, sizeof path, "/proc/%d/mem", pid);
    int fd = open(path, O_RDONLY);
    return fd < 0 ? 0 : fd;
}

int ReadProcessMemory(intptr_t process, int address, void *buffer, int size, int *read)
{
    ssize_t n = pread((int)process, buffer, size, (unsigned)address);
    if (read)
        *read = n < 0 ? 0 : n;
    return n == size;
}

int CloseHandle(intptr_t handle)
{
    return close((int)handle) == 0;
}
