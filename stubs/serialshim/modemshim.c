/*
 * Stand-in for a serial port's modem-control lines (DTR, RTS, CTS...). The stand-in PB-100 box
 * sits on a pseudo-terminal, which has none, and Mono's SerialPort.Open always sets DTR, so the
 * open fails with "Inappropriate ioctl for device". Loaded with LD_PRELOAD, this lets the four
 * modem-control ioctls succeed where the device refuses them (TIOCMGET then reports no lines
 * set); every other call, and every real serial port, is left as it is.
 */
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
    int rc;

    va_start(args, request);
    arg = va_arg(args, void *);
    va_end(args);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    rc = real_ioctl(fd, request, arg);
    if (rc == -1 && (errno == ENOTTY || errno == EINVAL)) {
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
    return rc;
}
