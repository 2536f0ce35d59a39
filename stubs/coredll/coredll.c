/*
 * Stand-in for the Windows CE system library coredll.dll, with only the calls VALRETRO makes
 * (loaded through the <dllmap> in VALRETRO.exe.config). There is no device here to reboot or
 * touch screen to calibrate: each request is accepted and, when VALRETRO_COREDLL_LOG names a
 * file, written to it as one line ("KernelIoControl 0x0101003C", "TouchCalibrate"), so that a
 * run shows what the device was asked to do.
 * Build: gcc -shared -fPIC -o libcoredll.so coredll.c
 */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>

#define IOCTL_HAL_REBOOT 0x0101003C

static void note(const char *call, long long code)
{
	const char *path = getenv("VALRETRO_COREDLL_LOG");
	FILE *log;
	if (path == NULL || (log = fopen(path, "a")) == NULL)
		return;
	if (code < 0)
		fprintf(log, "%s\n", call);
	else
		fprintf(log, "%s 0x%08llX\n", call, code);
	fclose(log);
}

/* The numbers are 32-bit DWORDs, the byte count is handed by reference, and a BOOL is returned.
 * Only the reboot is a request this stand-in knows; any other code is refused, as a HAL does for
 * a code it lacks. */
int KernelIoControl(uint32_t code, const char *in, uint32_t in_size, const char *out,
		    uint32_t out_size, uint32_t *bytes_returned)
{
	(void)in; (void)in_size; (void)out; (void)out_size; (void)bytes_returned;
	note("KernelIoControl", (long long)code);
	return code == IOCTL_HAL_REBOOT;
}

int TouchCalibrate(void)
{
	note("TouchCalibrate", -1);
	return 1;
}

/* Mono's registry writes each change to its files at once: there is nothing left to flush. */
int RegFlushKey(int key)
{
	(void)key;
	return 0;
}
