/* Stand-in for the modem-control lines of a real UART, for serial stand-ins on socat ptys.
 * Preloaded (LD_PRELOAD) into Mono, it answers TIOCMGET/TIOCMSET/TIOCMBIS/TIOCMBIC on a
 * pseudo-terminal, where Linux refuses them, from a line state kept per file descriptor, so
 * that SerialPort can open a pty and set DTR/RTS. Every other call goes to the real ioctl. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <termios.h>

#define MAXFD 1024
static int lines[MAXFD];

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real)(int, unsigned long, ...);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real)
        real = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    int r = real(fd, request, arg);
    if (r == 0 || fd < 0 || fd >= MAXFD || (errno != ENOTTY && errno != EINVAL))
        return r;
    int *bits = (int *)arg;
    switch (request) {
    case TIOCMGET: *bits = lines[fd] | TIOCM_CTS | TIOCM_DSR | TIOCM_CD; return 0;
    case TIOCMSET: lines[fd] = *bits; return 0;
    case TIOCMBIS: lines[fd] |= *bits; return 0;
    case TIOCMBIC: lines[fd] &= ~*bits; return 0;
    }
    return r;
}
