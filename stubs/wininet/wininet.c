/*
 * Stand-in for the Windows Internet library wininet.dll, with only the calls VALRETRO makes to
 * check its connection (loaded through the <dllmap> in VALRETRO.exe.config). As WinINet does,
 * opening a session connects nowhere, an HTTP connect makes no connection yet, and an FTP
 * connect logs in to the server (anonymously when no user is given), so that a handle is
 * returned only when the login succeeded. Names resolve as this machine resolves them. The
 * strings are wide (UTF-16), as the W names take them.
 * Build: gcc -shared -fPIC -o libwininet.so wininet.c
 */
#include <netdb.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/socket.h>
#include <sys/time.h>
#include <unistd.h>

#define INTERNET_SERVICE_FTP 1
#define INTERNET_SERVICE_HTTP 3

typedef unsigned short wchar;

static int next_handle = 0x100;

/* The narrow form of a wide string of the ASCII a host or login name holds, or NULL. */
static const char *narrow(const wchar *wide, char *buffer, size_t size)
{
	size_t i;
	if (wide == NULL)
		return NULL;
	for (i = 0; i + 1 < size && wide[i] != 0; i++)
		buffer[i] = wide[i] < 128 ? (char)wide[i] : '?';
	buffer[i] = 0;
	return buffer;
}

int InternetOpenW(const wchar *agent, int access, const wchar *proxy, const wchar *bypass, int flags)
{
	(void)agent; (void)access; (void)proxy; (void)bypass; (void)flags;
	return next_handle += 4;
}

/* Reads one FTP reply (its last line when it has several) and returns its code, or -1. */
static int ftp_reply(FILE *in)
{
	char line[512];
	while (fgets(line, sizeof line, in) != NULL)
		if (strlen(line) >= 4 && line[3] == ' ')
			return atoi(line);
	return -1;
}

static int ftp_login(const char *server, int port, const char *user, const char *password)
{
	struct addrinfo hints = { 0 }, *found, *a;
	struct timeval timeout = { 5, 0 };
	char service[16];
	int fd = -1, code, logged_in = 0;
	FILE *in;

	hints.ai_socktype = SOCK_STREAM;
	snprintf(service, sizeof service, "%d", port);
	if (server == NULL || getaddrinfo(server, service, &hints, &found) != 0)
		return 0;
	for (a = found; a != NULL && fd < 0; a = a->ai_next) {
		fd = socket(a->ai_family, a->ai_socktype, a->ai_protocol);
		if (fd < 0)
			continue;
		setsockopt(fd, SOL_SOCKET, SO_RCVTIMEO, &timeout, sizeof timeout);
		setsockopt(fd, SOL_SOCKET, SO_SNDTIMEO, &timeout, sizeof timeout);
		if (connect(fd, a->ai_addr, a->ai_addrlen) != 0) {
			close(fd);
			fd = -1;
		}
	}
	freeaddrinfo(found);
	if (fd < 0 || (in = fdopen(dup(fd), "r")) == NULL) {
		if (fd >= 0)
			close(fd);
		return 0;
	}
	if (ftp_reply(in) == 220) {
		dprintf(fd, "USER %s\r\n", user != NULL ? user : "anonymous");
		code = ftp_reply(in);
		if (code == 331) {
			dprintf(fd, "PASS %s\r\n", password != NULL ? password : "guest@");
			code = ftp_reply(in);
		}
		logged_in = code == 230;
		dprintf(fd, "QUIT\r\n");
	}
	fclose(in);
	close(fd);
	return logged_in;
}

int InternetConnectW(int session, const wchar *server, int port, const wchar *user,
		     const wchar *password, int service, int flags, int context)
{
	char name[256], login[256], secret[256];
	(void)flags; (void)context;
	if (session == 0 || server == NULL)
		return 0;
	if (service == INTERNET_SERVICE_FTP &&
	    !ftp_login(narrow(server, name, sizeof name), port, narrow(user, login, sizeof login),
		       narrow(password, secret, sizeof secret)))
		return 0;
	if (service != INTERNET_SERVICE_FTP && service != INTERNET_SERVICE_HTTP)
		return 0;
	return next_handle += 4;
}

int InternetCloseHandle(int handle)
{
	return handle != 0;
}
