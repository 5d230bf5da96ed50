/* Mono pty shim (LD_PRELOAD): stands in for the modem-line ioctls that a pseudo-terminal lacks, so that
   Mono's SerialPort.Open() (which sets DTR/RTS) works on the pty of a stand-in drive such as stubs/mdrive.py.
   Build: gcc -shared -fPIC -o build/ptyshim.so stubs/ptyshim.c -ldl
   Use:   LD_PRELOAD=$PWD/build/ptyshim.so mono program.exe */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long req, ...)
{
	static int (*real)(int, unsigned long, void *);
	va_list ap;
	va_start(ap, req);
	void *arg = va_arg(ap, void *);
	va_end(ap);
	if (!real) real = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
	int r = real(fd, req, arg);
	if (r < 0 && (req == TIOCMGET || req == TIOCMSET || req == TIOCMBIS || req == TIOCMBIC)) {
		if (req == TIOCMGET) *(int *)arg = 0;
		return 0;
	}
	return r;
}
