/* Stand-in for the modem lines of a serial port, for a GPS receiver stand-in on a
 * pseudo-terminal (stubs/gps-receiver). Mono's SerialPort.Open sets RTS through
 * TIOCMGET/TIOCMSET, which a pseudo-terminal refuses with ENOTTY. Loaded with LD_PRELOAD,
 * this answers those modem-line requests as a line with no signals raised when the real
 * call fails with ENOTTY, and passes every other call through unchanged.
 * Build: gcc -shared -fPIC -o stubs/serial-lines.so stubs/serial-lines.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list args;
    void *arg;
    int result, saved;

    va_start(args, request);
    arg = va_arg(args, void *);
    va_end(args);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    result = real_ioctl(fd, request, arg);
    saved = errno;
    if (result == -1 && saved == ENOTTY) {
        switch (request) {
        case TIOCMGET:
            *(int *)arg = 0;
            return 0;
        case TIOCMSET:
        case TIOCMBIS:
        case TIOCMBIC:
            return 0;
        }
    }
    errno = saved;
    return result;
}
