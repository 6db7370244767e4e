/* ptyfix.c - LD_PRELOAD helper for the stand-in device link (not part of BelraTra).
 * Mono's SerialPort.Open() sets DTR/RTS and reads the modem lines with ioctls that a
 * pseudo-terminal rejects (ENOTTY/EINVAL), so Open() throws on a pty such as the
 * /dev/ttyUSB0 link made by stubs/link.sh. This wrapper lets those ioctls succeed on a tty fd;
 * every other call goes to the real ioctl unchanged.
 * Build: gcc -shared -fPIC -O2 -o ptyfix.so ptyfix.c -ldl
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <unistd.h>
#include <sys/ioctl.h>
#include <string.h>
#include <termios.h>
#include <linux/serial.h>

static int (*real_ioctl)(int, unsigned long, void *);

int ioctl(int fd, unsigned long req, ...)
{
    va_list ap;
    void *arg;
    int rc, saved;

    va_start(ap, req);
    arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    rc = real_ioctl(fd, req, arg);
    if (rc != -1 || (errno != ENOTTY && errno != EINVAL))
        return rc;
    saved = errno;
    switch (req) {
    case TIOCMGET: case TIOCMSET: case TIOCMBIS: case TIOCMBIC:
    case TIOCGSERIAL: case TIOCSSERIAL: case TIOCSBRK: case TIOCCBRK:
        if (!isatty(fd))
            break;
        if (req == TIOCMGET && arg)     /* report DTR, RTS, CTS, DSR and CD as up */
            *(int *)arg = TIOCM_DTR | TIOCM_RTS | TIOCM_CTS | TIOCM_DSR | TIOCM_CD;
        if (req == TIOCGSERIAL && arg)
            memset(arg, 0, sizeof(struct serial_struct));
        errno = 0;
        return 0;
    }
    errno = saved;
    return rc;
}
