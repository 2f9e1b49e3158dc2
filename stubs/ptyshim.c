/*
 * ptyshim.c - the serial-line stand-in's helper: a small LD_PRELOAD library that lets Mono's
 * System.IO.Ports.SerialPort open one end of a socat pty pair, for running and testing the
 * program on a machine without the sensor's serial line.
 *
 * SerialPort.Open reads and sets the modem lines (DTR, RTS) with ioctl TIOCMGET / TIOCMSET
 * (TIOCMBIS / TIOCMBIC are covered too). A pty has no modem lines and refuses those requests
 * with ENOTTY, and Mono then throws "Inappropriate ioctl for device". This library wraps ioctl:
 * when one of those four modem-line requests fails with ENOTTY it returns success instead, and
 * TIOCMGET reports no line set (*arg = 0). Every other call passes through untouched.
 *
 * Build:  gcc -shared -fPIC -O2 -o ptyshim.so ptyshim.c -ldl   (the .so goes to bin/ or /tmp)
 * Use:    LD_PRELOAD=/path/to/ptyshim.so mono Program.exe
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

typedef int (*ioctl_fn)(int, unsigned long, ...);

int ioctl(int fd, unsigned long request, ...)
{
    static ioctl_fn real_ioctl;
    va_list ap;
    void *arg;
    int rc;

    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);

    if (!real_ioctl) {
        real_ioctl = (ioctl_fn)dlsym(RTLD_NEXT, "ioctl");
        if (!real_ioctl) {
            errno = ENOSYS;
            return -1;
        }
    }

    rc = real_ioctl(fd, request, arg);
    if (rc == -1 && errno == ENOTTY) {
        switch (request) {
        case TIOCMGET:
            if (arg)
                *(int *)arg = 0;
            return 0;
        case TIOCMSET:
        case TIOCMBIS:
        case TIOCMBIC:
            return 0;
        default:
            break;
        }
    }
    return rc;
}
