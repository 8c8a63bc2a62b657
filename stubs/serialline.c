/* Stand-in for what a Windows serial port gives Mono's SerialPort, for a pseudo-terminal such as
 * the device stand-in's (stubs/lightbox.c). Loaded with LD_PRELOAD. On a pseudo-terminal the
 * modem-line ioctls succeed and keep that descriptor's RTS and DTR, printing each change to
 * standard error ("RTS=1 DTR=0"), and a poll for input with nothing to read answers at once, so
 * that ReadExisting returns "" as on Windows. Everything else passes through. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <poll.h>
#include <stdarg.h>
#include <stdio.h>
#include <sys/ioctl.h>
#include <sys/stat.h>
#include <sys/sysmacros.h>

static int lines[1024];

static int pseudo_terminal(int fd)
{
    struct stat st;
    return fd >= 0 && fd < 1024 && fstat(fd, &st) == 0 && S_ISCHR(st.st_mode)
        && major(st.st_rdev) >= 136 && major(st.st_rdev) <= 143;
}

int ioctl(int fd, unsigned long request, ...)
{
    static int (*next)(int, unsigned long, void *);
    va_list args;
    va_start(args, request);
    int *arg = va_arg(args, int *);
    va_end(args);
    if (!next)
        next = dlsym(RTLD_NEXT, "ioctl");
    if ((request != TIOCMGET && request != TIOCMSET && request != TIOCMBIS && request != TIOCMBIC)
        || !pseudo_terminal(fd))
        return next(fd, request, arg);
    int old = lines[fd];
    if (request == TIOCMGET)
        *arg = old;
    else if (request == TIOCMSET)
        lines[fd] = *arg;
    else if (request == TIOCMBIS)
        lines[fd] |= *arg;
    else
        lines[fd] &= ~*arg;
    if ((old ^ lines[fd]) & (TIOCM_RTS | TIOCM_DTR))
        fprintf(stderr, "RTS=%d DTR=%d\n", !!(lines[fd] & TIOCM_RTS), !!(lines[fd] & TIOCM_DTR));
    return 0;
}

int poll(struct pollfd *fds, nfds_t count, int timeout)
{
    static int (*next)(struct pollfd *, nfds_t, int);
    if (!next)
        next = dlsym(RTLD_NEXT, "poll");
    if (count == 1 && (fds[0].events & POLLIN) && pseudo_terminal(fds[0].fd) && next(fds, 1, 0) == 0) {
        fds[0].revents = POLLIN;
        return 1;
    }
    return next(fds, count, timeout);
}
