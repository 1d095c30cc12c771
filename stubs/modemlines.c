/* Stand-in for com0com's emulated modem lines, loaded with LD_PRELOAD: a pty has none, so where
   TIOCMGET fails with ENOTTY it answers DSR and DCD, and CTS only while the port can take more data. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <poll.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, void *);
    va_list args;
    va_start(args, request);
    void *arg = va_arg(args, void *);
    va_end(args);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    int result = real_ioctl(fd, request, arg);
    if (result == -1 && errno == ENOTTY && request == TIOCMGET) {
        struct pollfd port = { fd, POLLOUT, 0 };
        *(int *)arg = TIOCM_DSR | TIOCM_CAR | (poll(&port, 1, 0) == 1 && (port.revents & POLLOUT) ? TIOCM_CTS : 0);
        return 0;
    }
    return result;
}
