/* Part of the scale (bascula) stand-in: a pseudo-terminal has no modem-control lines, so the TIOCMGET/TIOCMSET/
 * TIOCMBIS/TIOCMBIC ioctls that Mono's SerialPort.Open sends (DTR and RTS) fail there with ENOTTY and the port does
 * not open. Preloaded into the program (LD_PRELOAD), this keeps the lines of such a terminal in memory instead,
 * as a real serial port would report them; every other ioctl goes through unchanged. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <unistd.h>

static int lineas[4096];

int ioctl(int fd, unsigned long req, ...)
{
    static int (*real)(int, unsigned long, ...);
    va_list ap;
    va_start(ap, req);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real)
        real = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    int r = real(fd, req, arg);
    if (r == -1 && (errno == ENOTTY || errno == EINVAL) && fd >= 0 && fd < 4096 && isatty(fd)) {
        int *bits = (int *)arg;
        switch (req) {
        case TIOCMGET: *bits = lineas[fd]; return 0;
        case TIOCMSET: lineas[fd] = *bits; return 0;
        case TIOCMBIS: lineas[fd] |= *bits; return 0;
        case TIOCMBIC: lineas[fd] &= ~*bits; return 0;
        }
    }
    return r;
}
