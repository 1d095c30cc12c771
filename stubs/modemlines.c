/* Stand-in for com0com's emulated modem lines, loaded with LD_PRELOAD: a pty has none, so where
   TIOCMGET fails with ENOTTY it answers DSR and DCD, and CTS only while the port can take more data.
   Like a com0com port, a read timeout on such a port runs out: Mono's serial read restarts its poll
   with the whole timeout each time a GC signal interrupts it, so a poll of one tty resumes instead
   with the time left. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <poll.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <time.h>
#include <unistd.h>

static long now_ms(void)
{
    struct timespec now;
    clock_gettime(CLOCK_MONOTONIC, &now);
    return now.tv_sec * 1000L + now.tv_nsec / 1000000L;
}

int poll(struct pollfd *fds, nfds_t nfds, int timeout)
{
    static int (*real_poll)(struct pollfd *, nfds_t, int);
    if (!real_poll)
        real_poll = (int (*)(struct pollfd *, nfds_t, int))dlsym(RTLD_NEXT, "poll");
    if (nfds != 1 || timeout <= 0 || !isatty(fds[0].fd))
        return real_poll(fds, nfds, timeout);
    long end = now_ms() + timeout;
    int result;
    while ((result = real_poll(fds, nfds, timeout)) == -1 && errno == EINTR) {
        timeout = (int)(end - now_ms());
        if (timeout <= 0) {
            fds[0].revents = 0;
            return 0;
        }
    }
    return result;
}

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
