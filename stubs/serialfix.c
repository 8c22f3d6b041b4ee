/* Stand-in for a null-modem cable on the handler's serial line (see stubs/start.sh).
 * The program's serial port is one end of a pseudo-terminal pair made by socat, and Mono's
 * SerialPort needs three things a pty does not give: the modem-line ioctls (TIOCMGET reads
 * CTS, DSR and CD as present; TIOCMSET, TIOCMBIS and TIOCMBIC are accepted) and a read of
 * nothing that returns at once (a poll with POLLIN and no timeout on one tty fd polls once
 * and, when nothing is ready, reports POLLIN so the zero-length read returns).
 * Loaded with LD_PRELOAD into mono; build: gcc -shared -fPIC -o serialfix.so serialfix.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <poll.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <termios.h>
#include <unistd.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list ap;
    void *arg;

    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);
    if (request == TIOCMGET && isatty(fd)) {
        *(int *)arg = TIOCM_CTS | TIOCM_DSR | TIOCM_CD | TIOCM_RTS | TIOCM_DTR;
        return 0;
    }
    if ((request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC) && isatty(fd))
        return 0;
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    return real_ioctl(fd, request, arg);
}

int poll(struct pollfd *fds, nfds_t nfds, int timeout)
{
    static int (*real_poll)(struct pollfd *, nfds_t, int);
    int n;

    if (!real_poll)
        real_poll = (int (*)(struct pollfd *, nfds_t, int))dlsym(RTLD_NEXT, "poll");
    if (nfds == 1 && timeout < 0 && (fds[0].events & POLLIN) && isatty(fds[0].fd)) {
        n = real_poll(fds, nfds, 0);
        if (n == 0) {
            fds[0].revents = POLLIN;
            n = 1;
        }
        return n;
    }
    return real_poll(fds, nfds, timeout);
}
