/* Stand-in for Windows' kernel32 on Linux: the five calls that Timer3_Tick makes, built to
 * libkernel32.so, which Mono loads for Declare ... Lib "kernel32". Named shared memory is POSIX
 * shared memory (/dev/shm/NAME), and another process's memory is read from /proc/PID/mem. */
#define _GNU_SOURCE
#include <fcntl.h>
#include <signal.h>
#include <stdint.h>
#include <stdio.h>
#include <string.h>
#include <sys/mman.h>
#include <sys/stat.h>
#include <unistd.h>

#define MAX 16
static char names[MAX][64];
static int fds[MAX];
static void *views[MAX];
static size_t sizes[MAX];

/* The program opens the mapping on every tick and never closes it: each name keeps one
 * descriptor, pointed at the newest object of that name. */
int OpenFileMappingA(int access, int inherit, const char *name)
{
    char path[80];
    snprintf(path, sizeof path, "/%s", name);
    int fd = shm_open(path, O_RDWR, 0);
    if (fd < 0)
        return 0;
    for (int i = 0; i < MAX; i++) {
        if (fds[i] && strcmp(names[i], name) == 0) {
            dup2(fd, fds[i]);
            close(fd);
            return fds[i];
        }
        if (!fds[i]) {
            snprintf(names[i], sizeof names[i], "%s", name);
            return fds[i] = fd;
        }
    }
    close(fd);
    return 0;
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

/* The handle of a process is its id. */
intptr_t OpenProcess(int access, int inherit, int pid)
{
    return pid > 0 && kill(pid, 0) == 0 ? pid : 0;
}

int ReadProcessMemory(intptr_t process, int address, void *buffer, int size, int *read)
{
    char path[40];
    snprintf(path, sizeof path, "/proc/%d/mem", (int)process);
    int fd = open(path, O_RDONLY);
    if (fd < 0)
        return 0;
    ssize_t n = pread(fd, buffer, size, (unsigned)address);
    close(fd);
    if (read)
        *read = n < 0 ? 0 : n;
    return n == size;
}
