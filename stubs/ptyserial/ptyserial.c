/*
 * Stand-in for the modem-signal lines of a real serial port (LD_PRELOAD library).
 * The measuring modules are reached here over pseudo-terminal pairs made with socat.
 * Mono's SerialPort refuses to open a pseudo-terminal because the modem-signal ioctls
 * (TIOCMGET, TIOCMSET, TIOCMBIS, TIOCMBIC) fail on it; this library answers those
 * ioctls for pseudo-terminals (DTR, RTS, CTS, DSR and CD reported on) and hands every
 * other call to the real ioctl.
 * Mono's SerialPort also polls before every read with the port's read timeout (infinite by
 * default), even when ReadExisting reads the 0 bytes that are waiting, where .NET returns ""
 * at once. A poll for input on one pseudo-terminal with no timeout therefore reports it
 * readable when nothing waits, so that a read of 0 bytes returns at once.
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <poll.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <sys/stat.h>
#include <sys/sysmacros.h>

static int is_pty(int fd)
{
	struct stat st;
	if (fstat(fd, &st) != 0 || !S_ISCHR(st.st_mode))
		return 0;
	/* Unix98 pty slaves have majors 136-143. */
	return major(st.st_rdev) >= 136 && major(st.st_rdev) <= 143;
}

int ioctl(int fd, unsigned long request, ...)
{
	static int (*real_ioctl)(int, unsigned long, void *);
	static int lines = TIOCM_DTR | TIOCM_RTS | TIOCM_CTS | TIOCM_DSR | TIOCM_CD;
	va_list ap;
	void *arg;

	va_start(ap, request);
	arg = va_arg(ap, void *);
	va_end(ap);
	if (!real_ioctl)
		real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");

	if ((request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC) && is_pty(fd)) {
		int *bits = (int *)arg;
		switch (request) {
		case TIOCMGET: *bits = lines; break;
		case TIOCMSET: lines = *bits | TIOCM_CTS | TIOCM_DSR | TIOCM_CD; break;
		case TIOCMBIS: lines |= *bits; break;
		case TIOCMBIC: lines &= ~*bits; break;
		}
		return 0;
	}
	return real_ioctl(fd, request, arg);
}

int poll(struct pollfd *fds, nfds_t nfds, int timeout)
{
	static int (*real_poll)(struct pollfd *, nfds_t, int);
	int n;

	if (!real_poll)
		real_poll = (int (*)(struct pollfd *, nfds_t, int))dlsym(RTLD_NEXT, "poll");
	if (nfds != 1 || timeout >= 0 || !(fds[0].events & POLLIN) || !is_pty(fds[0].fd))
		return real_poll(fds, nfds, timeout);
	n = real_poll(fds, nfds, 0);
	if (n == 0) {
		fds[0].revents = POLLIN;
		n = 1;
	}
	return n;
}
