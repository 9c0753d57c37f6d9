/* Stand-in for the USB serial adapter's modem lines. A pseudo-terminal has none, so Mono's
   SerialPort.Open fails there on ioctl TIOCMGET with ENOTTY. Loaded with LD_PRELOAD (link.sh
   builds it), this answers TIOCMGET with 0, no lines set, where the pty answers ENOTTY, and
   changes nothing else. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list args;
    va_start(args, request);
    void *arg = va_arg(args, void *);
    va_end(args);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    int result = real_ioctl(fd, request, arg);
    if (result == -1 && errno == ENOTTY && request == TIOCMGET) {
        *(int *)arg = 0;
        return 0;
    }
    return result;
}
