/* Stands in for the modem-control lines of a real serial port: an LD_PRELOAD shim that lets Mono 6.8's
   SerialPort open a pseudo-terminal (socat's /dev/ttyUSB9 bridged to the device stand-in).
   libMonoPosixHelper's set_signal/get_signals call ioctl TIOCMGET/TIOCMSET/TIOCMBIS/TIOCMBIC, which a pty
   answers with ENOTTY; here those calls succeed (lines reported up).
   Build: gcc -shared -fPIC -o ptyshim.so ptyshim.c -ldl ; run: LD_PRELOAD=/path/ptyshim.so mono ... */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

static int (*real_ioctl)(int, unsigned long, void *);

int ioctl(int fd, unsigned long req, ...)
{
    va_list ap;
    va_start(ap, req);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl) real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    int r = real_ioctl(fd, req, arg);
    if (r == -1 && errno == ENOTTY &&
        (req == TIOCMGET || req == TIOCMSET || req == TIOCMBIS || req == TIOCMBIC)) {
        if (req == TIOCMGET && arg) *(int *)arg = TIOCM_DTR | TIOCM_RTS | TIOCM_CTS | TIOCM_DSR | TIOCM_CAR;
        errno = 0;
        return 0;
    }
    return r;
}
