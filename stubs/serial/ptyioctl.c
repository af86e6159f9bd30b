/*
 * Stand-in for a serial port's modem lines on a pseudo-terminal (socat pty pair).
 * Loaded with LD_PRELOAD. Mono's SerialPort sets and reads DTR/RTS, which a pseudo-terminal
 * lacks: those ioctl calls fail with ENOTTY. This library passes every ioctl on and answers
 * success where a TIOCMGET/TIOCMSET/TIOCMBIS/TIOCMBIC fails with ENOTTY (TIOCMGET: no line set).
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <termios.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*next_ioctl)(int, unsigned long, ...);
    va_list args;
    void *arg;
    int result;

    va_start(args, request);
    arg = va_arg(args, void *);
    va_end(args);

    if (!next_ioctl)
        next_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    result = next_ioctl(fd, request, arg);

    if (result == -1 && errno == ENOTTY &&
        (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        if (request == TIOCMGET && arg)
            *(int *)arg = 0;
        errno = 0;
        return 0;
    }
    return result;
}
