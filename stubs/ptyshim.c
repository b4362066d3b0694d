/* Stands in for the modem control lines of a real serial port: a pseudo-terminal has none, so
 * Mono's SerialPort.Open fails on one (the kernel answers ENOTTY to TIOCMGET/TIOCMSET/TIOCMBIS/
 * TIOCMBIC, Mono accepts only EINVAL). Loaded with LD_PRELOAD into the program and into the Telit
 * module stand-in, it makes those four ioctls succeed on a pty and keeps the lines per descriptor.
 * Built by stubs/start-module.sh: gcc -shared -fPIC -o ptyshim.so ptyshim.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <sys/stat.h>
#include <sys/sysmacros.h>

static int lines[1024];

static int is_pty(int fd)
{
    struct stat st;
    if (fstat(fd, &st) != 0 || !S_ISCHR(st.st_mode)) return 0;
    /* Unix98 pty slaves (136-143) and the master multiplexer /dev/ptmx (5,2). */
    return (major(st.st_rdev) >= 136 && major(st.st_rdev) <= 143) ||
           (major(st.st_rdev) == 5 && minor(st.st_rdev) == 2);
}

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real)(int, unsigned long, void *);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real) real = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");

    int rc = real(fd, request, arg);
    if (rc == -1 && (errno == ENOTTY || errno == EINVAL) && fd >= 0 && fd < 1024 &&
        (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC) &&
        is_pty(fd)) {
        int *bits = (int *)arg;
        /* The far end is always there: CTS, DSR and CD stay on. */
        if (request == TIOCMGET) *bits = lines[fd] | TIOCM_CTS | TIOCM_DSR | TIOCM_CD;
        else if (request == TIOCMSET) lines[fd] = *bits & (TIOCM_DTR | TIOCM_RTS);
        else if (request == TIOCMBIS) lines[fd] |= *bits & (TIOCM_DTR | TIOCM_RTS);
        else lines[fd] &= ~*bits;
        errno = 0;
        return 0;
    }
    return rc;
}
