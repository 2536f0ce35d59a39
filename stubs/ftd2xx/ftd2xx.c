/*
 * Stand-in for FTD2XX.DLL, the FTDI D2XX driver of the analyser's PC remote-control link
 * (009_VALRETRO D2XX_mod.vb), loaded by Mono through the dllmap in VALRETRO.exe.config.
 * It serves the FT_* calls the program makes on a serial line instead of a USB device:
 * device 0 is the terminal named by the environment variable VALRETRO_FTDI (e.g. one end of a
 * socat pseudo-terminal pair whose other end a test holds as the PC). With it unset there is
 * no device. The program's Declares pass handles as 32-bit Integers, so a handle here is a
 * small number (1 + the slot in a table of open lines), never a pointer.
 *   gcc -shared -fPIC -O2 -o stubs/ftd2xx/libftd2xx.so stubs/ftd2xx/ftd2xx.c
 */
#include <fcntl.h>
#include <poll.h>
#include <stdlib.h>
#include <sys/ioctl.h>
#include <termios.h>
#include <unistd.h>

enum { FT_OK, FT_INVALID_HANDLE, FT_DEVICE_NOT_FOUND, FT_DEVICE_NOT_OPENED, FT_IO_ERROR };

#define MAX_LINES 8
static int lines[MAX_LINES]; /* fd + 1 of each open line, 0 = free */

static int line_fd(int handle)
{
	if (handle < 1 || handle > MAX_LINES || lines[handle - 1] == 0)
		return -1;
	return lines[handle - 1] - 1;
}

int FT_Open(int deviceNumber, int *pHandle)
{
	const char *path = getenv("VALRETRO_FTDI");
	struct termios tio;
	int fd, i;

	*pHandle = 0;
	if (deviceNumber != 0 || path == NULL || *path == 0)
		return FT_DEVICE_NOT_FOUND;
	for (i = 0; i < MAX_LINES && lines[i] != 0; i++)
		;
	if (i == MAX_LINES)
		return FT_DEVICE_NOT_OPENED;
	fd = open(path, O_RDWR | O_NOCTTY);
	if (fd < 0)
		return FT_DEVICE_NOT_OPENED;
	if (tcgetattr(fd, &tio) == 0) {
		cfmakeraw(&tio);
		tcsetattr(fd, TCSANOW, &tio);
	}
	lines[i] = fd + 1;
	*pHandle = i + 1;
	return FT_OK;
}

/* The bytes waiting to be read. */
int FT_GetQueueStatus(int handle, int *dwRxBytes)
{
	int fd = line_fd(handle);
	*dwRxBytes = 0;
	if (fd < 0)
		return FT_INVALID_HANDLE;
	return ioctl(fd, FIONREAD, dwRxBytes) == 0 ? FT_OK : FT_IO_ERROR;
}

/* Reads what is waiting, up to nBufferSize bytes; waits for nothing that has not come. */
int FT_Read(int handle, unsigned char *lpBuffer, int nBufferSize, int *lpBytesReturned)
{
	int fd = line_fd(handle);
	struct pollfd p;
	ssize_t n;

	*lpBytesReturned = 0;
	if (fd < 0)
		return FT_INVALID_HANDLE;
	p.fd = fd;
	p.events = POLLIN;
	if (nBufferSize <= 0 || poll(&p, 1, 0) <= 0 || !(p.revents & POLLIN))
		return FT_OK;
	n = read(fd, lpBuffer, nBufferSize);
	if (n < 0)
		return FT_IO_ERROR;
	*lpBytesReturned = (int)n;
	return FT_OK;
}

int FT_Write(int handle, const unsigned char *lpBuffer, int nBufferSize, int *lpBytesWritten)
{
	int fd = line_fd(handle);
	int done = 0;
	ssize_t n;

	*lpBytesWritten = 0;
	if (fd < 0)
		return FT_INVALID_HANDLE;
	while (done < nBufferSize) {
		n = write(fd, lpBuffer + done, nBufferSize - done);
		if (n < 0)
			return FT_IO_ERROR;
		done += (int)n;
	}
	*lpBytesWritten = done;
	return FT_OK;
}
