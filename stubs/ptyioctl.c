/* ptyioctl.c - LD_PRELOAD helper for the mesh monitor stand-in line (stubs/monitor-line.sh).
 *
 * The stand-in line is a pseudo-terminal pair made by socat. Mono's SerialPort.Open sets the
 * DTR/RTS modem lines with TIOCMGET/TIOCMSET/TIOCMBIS/TIOCMBIC, which a Linux pty refuses
 * ("Inappropriate ioctl for device"), so Open throws. This library lets exactly those four
 * ioctls succeed on a pty slave (TIOCMGET then reports DTR, RTS, CTS, DSR and CD set) and
 * passes every other call, and these four on any other file, to the real ioctl.
 * Part of the stand-in line only, not of the program.
 *
 * Build: gcc -shared -fPIC -O2 -o ptyioctl.so ptyioctl.c -ldl
 * Use:   LD_PRELOAD=/path/to/ptyioctl.so mono Program.exe
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <sys/stat.h>
#include <sys/sysmacros.h>
#include <termios.h>

static int (*real_ioctl)(int, unsigned long, ...);

/* Unix98 pty slaves (/dev/pts/N) have major numbers 136 to 143. */
static int is_pty(int fd)
{
    struct stat st;
    if (fstat(fd, &st) != 0 || !S_ISCHR(st.st_mode))
        return 0;
    return major(st.st_rdev) >= 136 && major(st.st_rdev) <= 143;
}

int ioctl(int fd, unsigned long request, ...)
{
    va_list ap;
    void *arg;
    int rc, saved;

    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");

    rc = real_ioctl(fd, request, arg);
    if (rc == 0)
        return rc;
    if (request != TIOCMGET && request != TIOCMSET && request != TIOCMBIS && request != TIOCMBIC)
        return rc;
    saved = errno;
    if (!is_pty(fd)) {
        errno = saved;
        return rc;
    }
    if (request == TIOCMGET && arg)
        *(int *)arg = TIOCM_DTR | TIOCM_RTS | TIOCM_CTS | TIOCM_DSR | TIOCM_CD;
    errno = 0;
    return 0;
}
