/* Stand-in for a serial port's modem lines (RTS/DTR/CTS...): an LD_PRELOAD shim.
 * A pseudo-terminal has no modem lines, so Mono's SerialPort.Open with RtsEnable = True
 * fails ("Inappropriate ioctl for device"). Where the real ioctl refuses TIOCMGET/TIOCMSET/
 * TIOCMBIS/TIOCMBIC, this keeps the line bits in memory and reports success.
 * Build: gcc -shared -fPIC -o ptyshim.so ptyshim.c -ldl    Use: LD_PRELOAD=.../ptyshim.so mono ... */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

static int lines = TIOCM_DSR | TIOCM_CTS | TIOCM_CD;   /* what a connected device shows */

int ioctl(int fd, unsigned long req, ...)
{
    static int (*real)(int, unsigned long, ...);
    va_list ap; va_start(ap, req); void *arg = va_arg(ap, void *); va_end(ap);
    if (!real) real = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    int r = real(fd, req, arg);
    if (r == -1 && (errno == ENOTTY || errno == EINVAL) &&
        (req == TIOCMGET || req == TIOCMSET || req == TIOCMBIS || req == TIOCMBIC)) {
        int *v = arg;
        if (req == TIOCMGET) *v = lines;
        else if (req == TIOCMSET) lines = *v;
        else if (req == TIOCMBIS) lines |= *v;
        else lines &= ~*v;
        errno = 0;
        return 0;
    }
    return r;
}
