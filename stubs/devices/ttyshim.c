/* Stand-in for a real serial port's modem lines (DTR/RTS/CTS/DSR/CD) on the pseudo-terminals that
 * the device stand-ins (serdev.c) link as COMn. LD_PRELOAD it into mono: Mono's SerialPort sets
 * DTR and RTS by ioctl on every Open, which a pty refuses ("Inappropriate ioctl for device").
 * Here the modem-line ioctls that the tty refuses succeed on a pty: the lines DTR/RTS are kept per
 * fd, and CTS, DSR and CD read as on (the device on the other end is always there).
 * Every other call, and every call on a real serial port, goes to libc unchanged. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <sys/stat.h>
#include <sys/sysmacros.h>
#include <termios.h>

static int lines[1024];

static int is_pty(int fd)
{
	struct stat st;
	if (fstat(fd, &st) != 0 || !S_ISCHR(st.st_mode))
		return 0;
	/* Unix98 pty slaves: majors 136-143; masters (/dev/ptmx): 5,2 */
	return (major(st.st_rdev) >= 136 && major(st.st_rdev) <= 143) ||
	       (major(st.st_rdev) == 5 && minor(st.st_rdev) == 2);
}

int ioctl(int fd, unsigned long req, ...)
{
	static int (*real)(int, unsigned long, ...);
	va_list ap;
	int *arg, r, e;

	va_start(ap, req);
	arg = va_arg(ap, int *);
	va_end(ap);
	if (!real)
		real = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
	r = real(fd, req, arg);
	if (r == 0 || (req != TIOCMGET && req != TIOCMSET && req != TIOCMBIS && req != TIOCMBIC))
		return r;
	e = errno;
	if ((e != ENOTTY && e != EINVAL) || fd < 0 || fd >= 1024 || !is_pty(fd)) {
		errno = e;
		return r;
	}
	switch (req) {
	case TIOCMGET: *arg = lines[fd] | TIOCM_CTS | TIOCM_DSR | TIOCM_CAR; break;
	case TIOCMSET: lines[fd] = *arg & (TIOCM_DTR | TIOCM_RTS); break;
	case TIOCMBIS: lines[fd] |= *arg & (TIOCM_DTR | TIOCM_RTS); break;
	case TIOCMBIC: lines[fd] &= ~*arg; break;
	}
	return 0;
}
