/* Part of the stand-in serial link for the TMS sensor (see README). Mono's SerialPort.Open sets
 * and reads the RTS and DTR modem lines, and a pseudo-terminal has no modem lines, so the kernel
 * answers those requests with ENOTTY and Open throws "Inappropriate ioctl for device". Loaded
 * into the program with LD_PRELOAD, this ioctl() answers TIOCMGET, TIOCMSET, TIOCMBIS and TIOCMBIC
 * with success where the device says ENOTTY (TIOCMGET reports no lines set); every other call is
 * passed through unchanged. */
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
