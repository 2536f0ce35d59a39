/*
 * Stand-in for the analyser's hardware: the four measuring modules (part 7319, one per
 * channel) and the backplane (part 7316), each on its own serial line. Not the real
 * firmware: a plain simulator that answers the command set the program sends, so the
 * program runs without the hardware.
 *
 * One process serves five lines: the device ends of socat pseudo-terminal pairs
 * (-d DIR serves DIR/ch1.dev..DIR/ch4.dev and DIR/bp.dev, or five paths are given).
 * Every command ends in CR (LF and NUL are ignored); every command gets a reply ending
 * in CR (backplane: CR LF). A channel without module reads and never answers.
 *
 * Readings (R) come from a simulated pump set per channel on the command line:
 * KEY:AUTO and KEY:START both start a test at t = 0 at once (no waiting for flow).
 * From then on, while running:
 *   MODE:FLOWLO/FLOWHI  pressure = back pressure (CONF:BP n: n/1000 PSI);
 *                       volume grows at rate mL/h plus the bolus pattern
 *   MODE:OCC            volume stands; pressure rises from 0 at rise PSI/s up to max,
 *                       where the pump stops (its occlusion alarm)
 *   leaving MODE:OCC    releases the line: pressure 0 and no more volume until the
 *                       next KEY:AUTO/KEY:START
 *   MODE:PUMP           (cleaning) pressure 0, volume stands
 * KEY:STOP freezes the readings, KEY:RESTART stops and clears them and the error.
 * An error status set with err=S@T is reported from T seconds into the test until
 * KEY:RESTART.
 */
#define _GNU_SOURCE
#include <errno.h>
#include <fcntl.h>
#include <math.h>
#include <poll.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <termios.h>
#include <time.h>
#include <unistd.h>

enum { MODE_FLOWHI, MODE_FLOWLO, MODE_OCC, MODE_PUMP };

typedef struct {
	const char *name;
	const char *path;
	int fd, present, is_bp;
	char buf[256];
	size_t len;
	/* identity */
	char sn[32], ver[64], hard[16], last[16], next[16];
	long odm, lc;
	/* pump */
	double rate, bolus_vol, bolus_int, bolus_rate, rise, pmax, err_at;
	int err_status;
	/* module state */
	int mode, running, released, err_latched;
	double bp;
	int64_t last_ns, elapsed_ns, flow_ns, occ_ns;
} Line;

static Line lines[5];
static FILE *cmdlog;

static int64_t now_ns(void)
{
	struct timespec ts;
	clock_gettime(CLOCK_MONOTONIC, &ts);
	return (int64_t)ts.tv_sec * 1000000000 + ts.tv_nsec;
}

static void copy(char *dst, size_t n, const char *src)
{
	snprintf(dst, n, "%s", src);
}

static double num(const char *s)
{
	char tmp[64], *p;
	copy(tmp, sizeof tmp, s);
	for (p = tmp; *p; p++)
		if (*p == ',')
			*p = '.';
	return strtod(tmp, NULL);
}

/* Volume in mL after tau seconds of flow: rate plus boluses of bolus_vol every bolus_int
 * seconds (the first at bolus_int), each delivered at bolus_rate mL/h. */
static double volume_at(const Line *l, double tau)
{
	double v = l->rate * tau / 3600.0;
	if (l->bolus_vol > 0 && l->bolus_int > 0 && l->bolus_rate > 0) {
		double d = l->bolus_vol * 3600.0 / l->bolus_rate;
		long n = (long)floor(tau / l->bolus_int), full = 0, k;
		if (tau >= d)
			full = (long)floor((tau - d) / l->bolus_int);
		if (full > n)
			full = n;
		if (full < 0)
			full = 0;
		v += full * l->bolus_vol;
		for (k = full + 1; k <= n; k++) {
			double run = tau - k * l->bolus_int;
			v += (run < d ? run : d) * l->bolus_rate / 3600.0;
		}
	}
	return v;
}

static double pressure(const Line *l)
{
	double p;
	switch (l->mode) {
	case MODE_OCC:
		p = l->rise * l->occ_ns / 1e9;
		return p < l->pmax ? p : l->pmax;
	case MODE_PUMP:
		return 0;
	default:
		return l->released ? 0 : l->bp;
	}
}

static void advance(Line *l, int64_t now)
{
	int64_t dt = now - l->last_ns;
	l->last_ns = now;
	if (!l->running)
		return;
	l->elapsed_ns += dt;
	if ((l->mode == MODE_FLOWHI || l->mode == MODE_FLOWLO) && !l->released)
		l->flow_ns += dt;
	else if (l->mode == MODE_OCC)
		l->occ_ns += dt;
	if (l->err_status && l->elapsed_ns >= (int64_t)(l->err_at * 1e9))
		l->err_latched = 1;
}

static void clear_test(Line *l)
{
	l->elapsed_ns = l->flow_ns = l->occ_ns = 0;
	l->released = l->err_latched = 0;
}

static int is(const char *cmd, const char *word)
{
	return strcasecmp(cmd, word) == 0;
}

static const char *arg_of(const char *cmd, const char *prefix)
{
	size_t n = strlen(prefix);
	return strncasecmp(cmd, prefix, n) == 0 ? cmd + n : NULL;
}

static void module_command(Line *l, const char *cmd, char *out, size_t n)
{
	const char *a;
	advance(l, now_ns());
	if (is(cmd, "R")) {
		snprintf(out, n, "%lld,%lld,%lld,0,%d", (long long)(l->elapsed_ns / 1000000),
			 llround(pressure(l) * 1000), llround(volume_at(l, l->flow_ns / 1e9) * 1000),
			 l->err_latched ? l->err_status : 0);
	} else if (is(cmd, "sys:ver?")) {
		copy(out, n, l->ver);
	} else if (is(cmd, "sys:sn?")) {
		copy(out, n, l->sn);
	} else if (is(cmd, "sys:last?")) {
		copy(out, n, l->last);
	} else if (is(cmd, "sys:next?")) {
		copy(out, n, l->next);
	} else if (is(cmd, "sys:odm?")) {
		snprintf(out, n, "%ld", l->odm);
	} else if (is(cmd, "sys:lc?")) {
		snprintf(out, n, "%ld", l->lc);
	} else if (is(cmd, "sys:hard?")) {
		copy(out, n, l->hard);
	} else if ((a = arg_of(cmd, "SYS:ODM "))) {
		l->odm = strtol(a, NULL, 10);
		copy(out, n, "OK");
	} else if ((a = arg_of(cmd, "SYS:LC "))) {
		l->lc = strtol(a, NULL, 10);
		copy(out, n, "OK");
	} else if ((a = arg_of(cmd, "MODE:"))) {
		int m = is(a, "FLOWHI") ? MODE_FLOWHI : is(a, "FLOWLO") ? MODE_FLOWLO
			: is(a, "OCC") ? MODE_OCC : is(a, "PUMP") ? MODE_PUMP : -1;
		if (m < 0) {
			copy(out, n, "ERR");
			return;
		}
		if (l->mode == MODE_OCC && m != MODE_OCC && l->occ_ns > 0)
			l->released = 1;
		l->mode = m;
		copy(out, n, "OK");
	} else if ((a = arg_of(cmd, "CONF:BP "))) {
		l->bp = num(a) / 1000.0;
		copy(out, n, "OK");
	} else if (arg_of(cmd, "CONF:PUMP")) {
		copy(out, n, "OK");
	} else if (is(cmd, "KEY:AUTO") || is(cmd, "KEY:START")) {
		clear_test(l);
		l->running = 1;
		copy(out, n, "OK");
	} else if (is(cmd, "KEY:STOP")) {
		l->running = 0;
		copy(out, n, "OK");
	} else if (is(cmd, "KEY:RESTART")) {
		l->running = 0;
		clear_test(l);
		copy(out, n, "OK");
	} else {
		copy(out, n, "ERR");
	}
}

static void backplane_command(Line *l, const char *cmd, char *out, size_t n)
{
	const char *a;
	if (is(cmd, "sys:sn?"))
		copy(out, n, l->sn);
	else if (is(cmd, "sys:hw?:") || is(cmd, "sys:hw?"))
		copy(out, n, l->hard);
	else if (is(cmd, "sys:ver?"))
		copy(out, n, l->ver);
	else if ((a = arg_of(cmd, "cal:sn "))) {
		copy(l->sn, sizeof l->sn, a);
		copy(out, n, "OK");
	} else
		copy(out, n, "ERR");
}

static void command(Line *l, char *cmd)
{
	char out[160];
	size_t n;
	while (*cmd == ' ')
		cmd++;
	if (!*cmd)
		return;
	if (cmdlog) {
		fprintf(cmdlog, "%s %s\n", l->name, cmd);
		fflush(cmdlog);
	}
	for (n = strlen(cmd); n > 0 && cmd[n - 1] == ' '; n--)
		cmd[n - 1] = 0;
	if (l->is_bp)
		backplane_command(l, cmd, out, sizeof out - 2);
	else
		module_command(l, cmd, out, sizeof out - 2);
	strcat(out, l->is_bp ? "\r\n" : "\r");
	if (write(l->fd, out, strlen(out)) < 0)
		perror(l->name);
}

static void serve(Line *l)
{
	char chunk[256];
	ssize_t r = read(l->fd, chunk, sizeof chunk), i;
	if (r <= 0) {
		if (r < 0 && (errno == EAGAIN || errno == EINTR))
			return;
		fprintf(stderr, "modulesim: %s closed, stopping\n", l->path);
		exit(0);
	}
	if (!l->present)
		return;
	for (i = 0; i < r; i++) {
		char c = chunk[i];
		if (c == '\r') {
			l->buf[l->len] = 0;
			command(l, l->buf);
			l->len = 0;
		} else if (c != '\n' && c != 0 && l->len < sizeof l->buf - 1) {
			l->buf[l->len++] = c;
		}
	}
}

/* key=value[,key=value...] for one line */
static int set(Line *l, char *spec)
{
	char *item, *save = NULL;
	for (item = strtok_r(spec, ",", &save); item; item = strtok_r(NULL, ",", &save)) {
		char *v = strchr(item, '=');
		if (!v)
			return -1;
		*v++ = 0;
		if (!strcmp(item, "sn"))
			copy(l->sn, sizeof l->sn, v);
		else if (!strcmp(item, "ver"))
			copy(l->ver, sizeof l->ver, v);
		else if (!strcmp(item, "hard") || !strcmp(item, "hw"))
			copy(l->hard, sizeof l->hard, v);
		else if (!strcmp(item, "last"))
			copy(l->last, sizeof l->last, v);
		else if (!strcmp(item, "next"))
			copy(l->next, sizeof l->next, v);
		else if (!strcmp(item, "odm"))
			l->odm = atol(v);
		else if (!strcmp(item, "lc"))
			l->lc = atol(v);
		else if (!strcmp(item, "rate"))
			l->rate = atof(v);
		else if (!strcmp(item, "bolus")) {
			/* volume/interval[/rate] */
			l->bolus_rate = 1000;
			if (sscanf(v, "%lf/%lf/%lf", &l->bolus_vol, &l->bolus_int, &l->bolus_rate) < 2)
				return -1;
		} else if (!strcmp(item, "rise"))
			l->rise = atof(v);
		else if (!strcmp(item, "max"))
			l->pmax = atof(v);
		else if (!strcmp(item, "err")) {
			/* status[@seconds] */
			l->err_at = 0;
			if (sscanf(v, "%d@%lf", &l->err_status, &l->err_at) < 1)
				return -1;
		} else
			return -1;
	}
	return 0;
}

static void usage(void)
{
	fputs("usage: modulesim [-l LOG] [-m 1,3|none] [-c N|all:key=val,...]... [-b key=val,...]\n"
	      "                 (-d DIR | CH1 CH2 CH3 CH4 BP)\n"
	      "  -d DIR   serve DIR/ch1.dev..DIR/ch4.dev and DIR/bp.dev\n"
	      "  -m LIST  channels with a module (default 1,2,3,4); the others never answer\n"
	      "  -c N:... channel N (1-4 or all): rate=mL/h bolus=mL/s[/mL/h] rise=PSI/s max=PSI\n"
	      "           err=status[@s] sn= ver= hard= last=YYYYMMDD next=YYYYMMDD odm= lc=\n"
	      "  -b ...   backplane: sn= ver= hw=\n"
	      "  -l LOG   append every command received as '<line> <command>'\n", stderr);
	exit(2);
}

int main(int argc, char **argv)
{
	static const char *names[5] = { "ch1", "ch2", "ch3", "ch4", "bp" };
	char paths[5][4096];
	const char *dir = NULL;
	struct pollfd pfd[5];
	int i, opt;

	for (i = 0; i < 5; i++) {
		Line *l = &lines[i];
		l->name = names[i];
		l->present = 1;
		l->is_bp = i == 4;
		if (l->is_bp) {
			copy(l->sn, sizeof l->sn, "00100");
			copy(l->ver, sizeof l->ver, "DT7316103");
			copy(l->hard, sizeof l->hard, "1");
		} else {
			snprintf(l->sn, sizeof l->sn, "0010%d", i + 1);
			copy(l->ver, sizeof l->ver, "DT7319105");
			copy(l->hard, sizeof l->hard, "0");
		}
		copy(l->last, sizeof l->last, "20260101");
		copy(l->next, sizeof l->next, "20270101");
		l->rate = 100;
		l->rise = 2;
		l->pmax = 20;
		l->bp = 0.2;
	}
	while ((opt = getopt(argc, argv, "l:m:c:b:d:h")) != -1) {
		switch (opt) {
		case 'l':
			if (!(cmdlog = fopen(optarg, "a"))) {
				perror(optarg);
				return 1;
			}
			break;
		case 'm':
			for (i = 0; i < 4; i++)
				lines[i].present = strchr(optarg, '1' + i) != NULL;
			break;
		case 'c': {
			char *colon = strchr(optarg, ':');
			int ch;
			if (!colon)
				usage();
			*colon = 0;
			ch = !strcmp(optarg, "all") ? 0 : atoi(optarg);
			if (ch < 0 || ch > 4)
				usage();
			for (i = 0; i < 4; i++) {
				char spec[512];
				copy(spec, sizeof spec, colon + 1);
				if ((ch == 0 || ch == i + 1) && set(&lines[i], spec))
					usage();
			}
			break;
		}
		case 'b':
			if (set(&lines[4], optarg))
				usage();
			break;
		case 'd':
			dir = optarg;
			break;
		default:
			usage();
		}
	}
	if (dir ? optind != argc : argc - optind != 5)
		usage();
	for (i = 0; i < 5; i++) {
		struct termios t;
		Line *l = &lines[i];
		if (dir)
			snprintf(paths[i], sizeof paths[i], "%s/%s.dev", dir, names[i]);
		else
			copy(paths[i], sizeof paths[i], argv[optind + i]);
		l->path = paths[i];
		if ((l->fd = open(l->path, O_RDWR | O_NOCTTY)) < 0) {
			perror(l->path);
			return 1;
		}
		if (tcgetattr(l->fd, &t) == 0) {
			cfmakeraw(&t);
			tcsetattr(l->fd, TCSANOW, &t);
		}
		l->last_ns = now_ns();
		pfd[i].fd = l->fd;
		pfd[i].events = POLLIN;
	}
	for (;;) {
		if (poll(pfd, 5, -1) < 0) {
			if (errno == EINTR)
				continue;
			perror("poll");
			return 1;
		}
		for (i = 0; i < 5; i++)
			if (pfd[i].revents & (POLLIN | POLLHUP | POLLERR))
				serve(&lines[i]);
	}
}
