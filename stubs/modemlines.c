/* Stand-in, not part of PrintDaemon: a pseudo-terminal has no modem lines, so Mono's
 * SerialPort.Open fails on one with "Inappropriate ioctl for device" when it sets DTR and RTS.
 * Built by stubs/host.sh and loaded with LD_PRELOAD by stubs/start.sh, this answers the
 * modem-line ioctls with success on a terminal that lacks them; every other call goes to the
 * real ioctl unchanged. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <unistd.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    int rc = real_ioctl(fd, request, arg);
    if (rc < 0 && isatty(fd) && (request == TIOCMBIS || request == TIOCMBIC ||
                                 request == TIOCMSET || request == TIOCMGET)) {
        if (request == TIOCMGET)
            *(int *)arg = TIOCM_DTR | TIOCM_RTS | TIOCM_CTS | TIOCM_DSR | TIOCM_CAR;
        return 0;
    }
    return rc;
}
