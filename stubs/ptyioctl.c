/* Stand-in for a real serial port's modem lines: preloaded (LD_PRELOAD) into Mono, it lets the
 * modem-line ioctls that SerialPort.Open sends succeed on a pseudo-terminal, which has no such
 * lines (TIOCMGET reports none set). Every other call passes through unchanged. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <sys/stat.h>
#include <sys/sysmacros.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real)(int, unsigned long, ...);
    struct stat st;
    va_list ap;
    void *arg;
    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);
    /* Unix98 pty slaves have the majors 136 to 143 */
    if ((request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)
        && fstat(fd, &st) == 0 && S_ISCHR(st.st_mode) && major(st.st_rdev) >= 136
        && major(st.st_rdev) <= 143) {
        if (request == TIOCMGET) *(int *)arg = 0;
        return 0;
    }
    if (!real) real = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    return real(fd, request, arg);
}
