/* Stand-in for the modem lines of a serial port on a pseudo-terminal, preloaded (LD_PRELOAD) into
 * the Mono process. Mono's SerialPort.Open sets DTR and RTS through TIOCMGET/TIOCMSET, which a pty
 * refuses (ENOTTY), so a pty linked as COM<n> could never be opened. This answers TIOCMGET,
 * TIOCMSET, TIOCMBIS and TIOCMBIC on a pty from a line state kept per pty, and passes every other
 * call to the real ioctl.
 * Build: gcc -shared -fPIC -O2 -o libptyline.so ptyline.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <sys/stat.h>
#include <sys/sysmacros.h>

#define MAX_LINES 64

static struct { dev_t dev; int bits; } lines[MAX_LINES];
static int line_count;

/* Unix98 pty slaves have majors 136-143; the master opened through /dev/ptmx is 5,2. */
static int is_pty(int fd, dev_t *dev)
{
    struct stat st;
    if (fstat(fd, &st) != 0 || !S_ISCHR(st.st_mode)) return 0;
    *dev = st.st_rdev;
    return (major(st.st_rdev) >= 136 && major(st.st_rdev) <= 143) || st.st_rdev == makedev(5, 2);
}

static int *line_bits(dev_t dev)
{
    for (int i = 0; i < line_count; i++)
        if (lines[i].dev == dev) return &lines[i].bits;
    if (line_count == MAX_LINES) return 0;
    lines[line_count].dev = dev;
    return &lines[line_count++].bits;
}

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl) real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");

    dev_t dev;
    int *bits;
    if ((request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)
        && is_pty(fd, &dev) && (bits = line_bits(dev)) != 0) {
        int *value = arg;
        switch (request) {
        case TIOCMGET: *value = *bits; break;
        case TIOCMSET: *bits = *value; break;
        case TIOCMBIS: *bits |= *value; break;
        case TIOCMBIC: *bits &= ~*value; break;
        }
        return 0;
    }
    return real_ioctl(fd, request, arg);
}
