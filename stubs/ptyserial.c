/* Stand-in for a serial driver's modem lines, preloaded (LD_PRELOAD) into Mono so that its
 * SerialPort can open one end of a socat pseudo-terminal pair. A pseudo-terminal has no modem
 * lines and no parity: TIOCMGET/TIOCMSET/TIOCMBIS/TIOCMBIC that it refuses with ENOTTY succeed
 * here (TIOCMGET reads 0), and tcsetattr passes the settings on without PARENB. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <termios.h>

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
    if (result == -1 && errno == ENOTTY && (request == TIOCMGET || request == TIOCMSET
                                            || request == TIOCMBIS || request == TIOCMBIC)) {
        if (request == TIOCMGET)
            *(int *)arg = 0;
        return 0;
    }
    return result;
}

int tcsetattr(int fd, int actions, const struct termios *settings)
{
    static int (*real_tcsetattr)(int, int, const struct termios *);
    struct termios without_parity = *settings;
    if (!real_tcsetattr)
        real_tcsetattr = (int (*)(int, int, const struct termios *))dlsym(RTLD_NEXT, "tcsetattr");
    without_parity.c_cflag &= ~PARENB;
    return real_tcsetattr(fd, actions, &without_parity);
}
