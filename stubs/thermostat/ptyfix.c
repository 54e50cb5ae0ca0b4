/*
 * Preload for the thermostat stand-in: lets Mono's SerialPort open a pseudo-terminal.
 * Mono's SerialPort.Open sets DTR/RTS with TIOCMGET/TIOCMSET and fails when they fail; a pseudo-terminal
 * has no modem lines (ENOTTY), so for it these requests succeed with all lines low.
 * Build: gcc -shared -fPIC -o stubs/thermostat/libptyfix.so stubs/thermostat/ptyfix.c -ldl
 * Use:   LD_PRELOAD=/path/to/libptyfix.so mono CalmeVo.exe
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, void *);
    va_list ap;
    void *arg;
    int r;

    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    r = real_ioctl(fd, request, arg);
    if (r == -1 && errno == ENOTTY && (request == TIOCMGET || request == TIOCMSET)) {
        if (request == TIOCMGET)
            *(int *)arg = 0;
        return 0;
    }
    return r;
}
