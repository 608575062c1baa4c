/* Stand-in for serial hardware. A pseudo-terminal has no modem lines, so Mono's SerialPort.Open
 * fails there on TIOCMGET ("Inappropriate ioctl for device"). Loaded with LD_PRELOAD, this ioctl
 * passes every call through and, only where TIOCMGET or TIOCMSET fails with ENOTTY, answers
 * success (TIOCMGET with no signals set).
 * A pseudo-terminal also drops PARENB, so glibc's tcsetattr fails with EINVAL when even parity is
 * asked for; this tcsetattr passes every call through and answers success only in that case.
 * Build: gcc -shared -fPIC -o stubs/ptyshim.so stubs/ptyshim.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <termios.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, void *);
    va_list ap;
    void *arg;
    int rc;

    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    rc = real_ioctl(fd, request, arg);
    if (rc == -1 && errno == ENOTTY && (request == TIOCMGET || request == TIOCMSET)) {
        if (request == TIOCMGET)
            *(int *)arg = 0;
        return 0;
    }
    return rc;
}

int tcsetattr(int fd, int actions, const struct termios *t)
{
    static int (*real_tcsetattr)(int, int, const struct termios *);
    int rc;

    if (!real_tcsetattr)
        real_tcsetattr = (int (*)(int, int, const struct termios *))dlsym(RTLD_NEXT, "tcsetattr");
    rc = real_tcsetattr(fd, actions, t);
    if (rc == -1 && errno == EINVAL && (t->c_cflag & PARENB))
        return 0;
    return rc;
}
