/*
 * Stand-in for a serial cable's modem lines, for the radio link in this folder.
 * A pty has no DTR/RTS/CTS lines, so the modem-line ioctls fail on it ("Inappropriate ioctl
 * for device") and Mono's SerialPort.Open gives up. Loaded with LD_PRELOAD, this makes
 * TIOCMGET/TIOCMSET/TIOCMBIS/TIOCMBIC succeed on a pty (TIOCMGET reports CTS, DSR and CD up);
 * every other ioctl goes to the C library as before.
 * Build: gcc -shared -fPIC -o modemlines.so modemlines.c -ldl
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real)(int, unsigned long, void *);
    va_list ap;
    void *arg;
    int rc;

    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);
    if (!real)
        real = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    rc = real(fd, request, arg);
    if (rc == -1 && (errno == ENOTTY || errno == EINVAL)) {
        switch (request) {
        case TIOCMGET:
            *(int *)arg = TIOCM_CTS | TIOCM_DSR | TIOCM_CD;
            return 0;
        case TIOCMSET:
        case TIOCMBIS:
        case TIOCMBIC:
            return 0;
        }
    }
    return rc;
}
