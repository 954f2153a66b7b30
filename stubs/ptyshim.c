/*
 * ptyshim.c - stands in for the modem lines a pseudo-terminal does not have.
 *
 * Loaded with LD_PRELOAD into the program (under Mono) by start.sh. Mono's SerialPort.Open()
 * reads and sets the modem lines (DTR, RTS, ...) with TIOCMGET/TIOCMSET/TIOCMBIS/TIOCMBIC; a pty
 * (the socat line the device stand-in sits on) has none and answers ENOTTY, so Open() fails with
 * "Inappropriate ioctl for device". On a pty this shim answers those four requests with success
 * (TIOCMGET reports DSR, CTS and CD up) and passes every other ioctl, and every other file, on to
 * the real ioctl.
 *
 * Build: gcc -shared -fPIC -o ptyshim.so ptyshim.c -ldl
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <sys/stat.h>
#include <sys/sysmacros.h>

/* Unix98 pty slaves have majors 136-143; the master side is /dev/ptmx (5, 2). */
static int is_pty(int fd)
{
    struct stat st;
    if (fstat(fd, &st) != 0 || !S_ISCHR(st.st_mode))
        return 0;
    unsigned int ma = major(st.st_rdev), mi = minor(st.st_rdev);
    return (ma >= 136 && ma <= 143) || (ma == 5 && mi == 2);
}

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list ap;
    void *arg;

    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);

    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");

    switch (request) {
    case TIOCMGET:
    case TIOCMSET:
    case TIOCMBIS:
    case TIOCMBIC:
        if (is_pty(fd)) {
            if (request == TIOCMGET && arg)
                *(int *)arg = TIOCM_DSR | TIOCM_CTS | TIOCM_CD;
            return 0;
        }
        break;
    }
    return real_ioctl(fd, request, arg);
}
