/*
 * Stand-in for a GPS receiver's modem lines (the receiver is a device, not rebuilt here).
 * Loaded with LD_PRELOAD into the program: where a pty refuses the modem-control ioctls that
 * Mono's SerialPort.Open makes (TIOCMGET, TIOCMSET, TIOCMBIS, TIOCMBIC), they succeed instead,
 * with no lines set for TIOCMGET. Every other call goes through untouched.
 * Build: gcc -shared -fPIC -o stubs/gps/ptymodem.so stubs/gps/ptymodem.c -ldl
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
    int result;

    va_start(args, request);
    arg = va_arg(args, void *);
    va_end(args);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    result = real_ioctl(fd, request, arg);
    if (result == -1 && errno == ENOTTY &&
        (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        if (request == TIOCMGET)
            *(int *)arg = 0;
        return 0;
    }
    return result;
}
