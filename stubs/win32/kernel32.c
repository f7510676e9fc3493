/*
 * Stand-in for the parts of kernel32.dll that the Visual Basic parts call, for Mono on Linux.
 * Loaded with LD_PRELOAD: Mono sends kernel32.dll to the process's own symbols.
 * - GetPrivateProfileString / WritePrivateProfileString read and write INI files; backslashes in
 *   a Windows path are separators; sections and keys match without regard to case.
 * - CreateFile("COMn") opens $COM_PORTS/COMn (unset: no port exists); the Comm calls, ReadFile
 *   and WriteFile drive it with termios and ioctl. Handles are this file's own; 0 and unknown
 *   handles fail.
 */
#define _GNU_SOURCE
#include <ctype.h>
#include <fcntl.h>
#include <poll.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/ioctl.h>
#include <termios.h>
#include <time.h>
#include <unistd.h>

#define MAX_PORTS 64
#define HANDLE_BASE 0x100
#define INVALID_HANDLE ((intptr_t)-1)

/* ---------- INI files ---------- */

static char *unix_path(const char *path)
{
	char *p = strdup(path);
	for (char *c = p; *c; c++)
		if (*c == '\\')
			*c = '/';
	return p;
}

static char *trim(char *s)
{
	while (isspace((unsigned char)*s))
		s++;
	char *e = s + strlen(s);
	while (e > s && isspace((unsigned char)e[-1]))
		*--e = '\0';
	return s;
}

/* A section header "[name]" gives name; otherwise NULL. */
static char *section_of(char *line)
{
	char *s = trim(line);
	char *e = strchr(s, ']');
	if (*s != '[' || !e)
		return NULL;
	*e = '\0';
	return trim(s + 1);
}

/* "key=value" (a line that is not a section header): sets *value and returns the key. */
static char *key_of(char *line, char **value)
{
	char *eq = strchr(line, '=');
	if (!eq)
		return NULL;
	*eq = '\0';
	*value = trim(eq + 1);
	return trim(line);
}

int GetPrivateProfileString(const char *section, const char *key, const char *def, char *buf,
			    int size, const char *file)
{
	const char *found = def ? def : "";
	char line[4096], *value = NULL, *copy = NULL;
	int in_section = 0;
	char *path = unix_path(file);
	FILE *f = fopen(path, "r");
	free(path);
	while (f && fgets(line, sizeof line, f)) {
		char tmp[4096], *name, *k;
		strcpy(tmp, line);
		if ((name = section_of(tmp))) {
			in_section = strcasecmp(name, section) == 0;
		} else if (in_section && (k = key_of(line, &value)) && strcasecmp(k, key) == 0) {
			found = copy = strdup(value);
			break;
		}
	}
	if (f)
		fclose(f);
	if (size <= 0)
		return 0;
	int n = (int)strlen(found);
	if (n > size - 1)
		n = size - 1;
	memcpy(buf, found, n);
	buf[n] = '\0';
	free(copy);
	return n;
}

int WritePrivateProfileString(const char *section, const char *key, const char *value, const char *file)
{
	char *path = unix_path(file);
	FILE *f = fopen(path, "r");
	size_t cap = 1 << 16, len = 0;
	char *out = malloc(cap), line[4096];
	int in_section = 0, seen_section = 0, done = 0;
#define EMIT(...) do { \
		int need = snprintf(NULL, 0, __VA_ARGS__); \
		while (len + need + 1 > cap) out = realloc(out, cap *= 2); \
		len += sprintf(out + len, __VA_ARGS__); \
	} while (0)
	while (f && fgets(line, sizeof line, f)) {
		char tmp[4096], *name, *k, *v;
		strcpy(tmp, line);
		if ((name = section_of(tmp))) {
			if (in_section && !done) {
				EMIT("%s=%s\n", key, value);
				done = 1;
			}
			in_section = strcasecmp(name, section) == 0;
			seen_section |= in_section;
		} else if (in_section && !done && (k = key_of(strcpy(tmp, line), &v)) && strcasecmp(k, key) == 0) {
			EMIT("%s=%s\n", k, value);
			done = 1;
			continue;
		}
		EMIT("%s%s", line, strchr(line, '\n') ? "" : "\n");
	}
	if (f)
		fclose(f);
	if (!done && !seen_section)
		EMIT("[%s]\n", section);
	if (!done)
		EMIT("%s=%s\n", key, value);
	f = fopen(path, "w");
	free(path);
	int ok = f && fwrite(out, 1, len, f) == len;
	if (f)
		ok &= fclose(f) == 0;
	free(out);
	return ok;
}

/* ---------- serial ports ---------- */

typedef struct {
	int32_t DcbLength, BaudRate;
	uint32_t Flags;
	int16_t Reserved1, XonLimit, XoffLimit;
	uint8_t ByteSize, Parity, StopBits;
	char XonChar, XoffChar, ErrorChar, EofChar, EvtChar;
	int16_t Reserved2;
} DCB;

typedef struct {
	int32_t ReadIntervalTimeout, ReadTotalTimeoutMultiplier, ReadTotalTimeoutConstant,
		WriteTotalTimeoutMultiplier, WriteTotalTimeoutConstant;
} COMMTIMEOUTS;

typedef struct {
	int32_t Flags, InputCount, OutputCount;
} COMSTAT;

static struct {
	int used, fd;
	COMMTIMEOUTS timeouts;
} ports[MAX_PORTS];

static int fd_of(intptr_t h)
{
	intptr_t i = h - HANDLE_BASE;
	return i >= 0 && i < MAX_PORTS && ports[i].used ? ports[i].fd : -1;
}

intptr_t CreateFile(const char *name, uint32_t access, int share, int security, int disposition,
		    int flags, intptr_t templ)
{
	const char *dir = getenv("COM_PORTS");
	char path[4096];
	if (!dir || strncasecmp(name, "COM", 3) != 0)
		return INVALID_HANDLE;
	snprintf(path, sizeof path, "%s/%s", dir, name);
	for (int i = 0; i < MAX_PORTS; i++) {
		if (ports[i].used)
			continue;
		int fd = open(path, O_RDWR | O_NOCTTY);
		if (fd < 0)
			return INVALID_HANDLE;
		if (!isatty(fd)) {
			close(fd);
			return INVALID_HANDLE;
		}
		ports[i].used = 1;
		ports[i].fd = fd;
		memset(&ports[i].timeouts, 0, sizeof ports[i].timeouts);
		return HANDLE_BASE + i;
	}
	return INVALID_HANDLE;
}

int CloseHandle(intptr_t h)
{
	int fd = fd_of(h);
	if (fd < 0)
		return 0;
	ports[h - HANDLE_BASE].used = 0;
	return close(fd) == 0;
}

static speed_t speed_of(int baud)
{
	static const struct { int baud; speed_t speed; } table[] = {
		{110, B110}, {300, B300}, {600, B600}, {1200, B1200}, {2400, B2400}, {4800, B4800},
		{9600, B9600}, {19200, B19200}, {38400, B38400}, {57600, B57600}, {115200, B115200},
		{230400, B230400}, {460800, B460800}, {500000, B500000}, {576000, B576000},
		{921600, B921600}, {1000000, B1000000}, {1152000, B1152000}, {1500000, B1500000},
		{2000000, B2000000}, {2500000, B2500000}, {3000000, B3000000}, {3500000, B3500000},
		{4000000, B4000000}};
	for (size_t i = 0; i < sizeof table / sizeof table[0]; i++)
		if (table[i].baud == baud)
			return table[i].speed;
	return (speed_t)-1;
}

/* Raises or drops a modem line; fails (non-zero) where the device has none, as a pty */
static int set_line(int fd, int line, int on)
{
	return ioctl(fd, on ? TIOCMBIS : TIOCMBIC, &line);
}

int SetCommState(intptr_t h, const DCB *dcb)
{
	int fd = fd_of(h);
	struct termios t;
	speed_t speed = speed_of(dcb->BaudRate);
	static const tcflag_t sizes[] = {CS5, CS6, CS7, CS8};
	if (fd < 0 || speed == (speed_t)-1 || dcb->ByteSize < 5 || dcb->ByteSize > 8 ||
	    dcb->Parity > 4 || dcb->StopBits > 2 || tcgetattr(fd, &t) != 0)
		return 0;
	cfmakeraw(&t);
	cfsetispeed(&t, speed);
	cfsetospeed(&t, speed);
	t.c_cflag &= ~(CSIZE | PARENB | PARODD | CMSPAR | CSTOPB | CRTSCTS);
	t.c_cflag |= sizes[dcb->ByteSize - 5] | CREAD | CLOCAL;
	if (dcb->Parity != 0)
		t.c_cflag |= PARENB;
	if (dcb->Parity == 1 || dcb->Parity == 3)
		t.c_cflag |= PARODD;
	if (dcb->Parity >= 3)
		t.c_cflag |= CMSPAR;
	if (dcb->Flags & 0x2) /* fParity */
		t.c_iflag |= INPCK;
	if (dcb->StopBits != 0)
		t.c_cflag |= CSTOPB;
	if (dcb->Flags & 0x4) /* fOutxCtsFlow */
		t.c_cflag |= CRTSCTS;
	if (dcb->Flags & 0x100) /* fOutX */
		t.c_iflag |= IXON;
	if (dcb->Flags & 0x200) /* fInX */
		t.c_iflag |= IXOFF;
	t.c_cc[VSTART] = dcb->XonChar;
	t.c_cc[VSTOP] = dcb->XoffChar;
	t.c_cc[VMIN] = 0;
	t.c_cc[VTIME] = 0;
	if (tcsetattr(fd, TCSANOW, &t) != 0)
		return 0;
	/* fDtrControl and fRtsControl: 1 raises the line, 0 drops it; devices without lines ignore it */
	set_line(fd, TIOCM_DTR, ((dcb->Flags >> 4) & 3) == 1);
	set_line(fd, TIOCM_RTS, ((dcb->Flags >> 12) & 3) == 1);
	return 1;
}

int SetupComm(intptr_t h, int in_queue, int out_queue)
{
	return fd_of(h) >= 0 && in_queue >= 0 && out_queue >= 0;
}

int SetCommTimeouts(intptr_t h, const COMMTIMEOUTS *timeouts)
{
	if (fd_of(h) < 0)
		return 0;
	ports[h - HANDLE_BASE].timeouts = *timeouts;
	return 1;
}

int PurgeComm(intptr_t h, int flags)
{
	int fd = fd_of(h);
	if (fd < 0)
		return 0;
	if (flags & 0x4) /* PURGE_TXCLEAR */
		tcflush(fd, TCOFLUSH);
	if (flags & 0x8) /* PURGE_RXCLEAR */
		tcflush(fd, TCIFLUSH);
	return 1;
}

int ClearCommError(intptr_t h, int *errors, COMSTAT *stat)
{
	int fd = fd_of(h), in = 0, out = 0;
	if (fd < 0 || ioctl(fd, FIONREAD, &in) != 0)
		return 0;
	ioctl(fd, TIOCOUTQ, &out);
	*errors = 0;
	stat->Flags = 0;
	stat->InputCount = in;
	stat->OutputCount = out;
	return 1;
}

static long now_ms(void)
{
	struct timespec ts;
	clock_gettime(CLOCK_MONOTONIC, &ts);
	return ts.tv_sec * 1000L + ts.tv_nsec / 1000000L;
}

/* Waits for the count or the total timeout (multiplier * count + constant; both 0: no limit). */
int ReadFile(intptr_t h, uint8_t *buf, int count, int *read_count, int overlapped)
{
	int fd = fd_of(h), got = 0;
	*read_count = 0;
	if (fd < 0)
		return 0;
	COMMTIMEOUTS *t = &ports[h - HANDLE_BASE].timeouts;
	long total = (long)t->ReadTotalTimeoutMultiplier * count + t->ReadTotalTimeoutConstant;
	long end = now_ms() + total;
	while (got < count) {
		long left = total ? end - now_ms() : -1;
		if (total && left <= 0)
			break;
		struct pollfd p = {fd, POLLIN, 0};
		if (poll(&p, 1, (int)left) <= 0)
			break;
		ssize_t n = read(fd, buf + got, count - got);
		if (n <= 0)
			break;
		got += n;
	}
	*read_count = got;
	return 1;
}

int WriteFile(intptr_t h, const uint8_t *buf, int count, int *written, int overlapped)
{
	int fd = fd_of(h), done = 0;
	*written = 0;
	if (fd < 0)
		return 0;
	while (done < count) {
		ssize_t n = write(fd, buf + done, count - done);
		if (n <= 0)
			return 0;
		done += n;
		*written = done;
	}
	return 1;
}

/* 3 SETRTS, 4 CLRRTS, 5 SETDTR, 6 CLRDTR: fails where the device has no modem lines (a pty) */
int EscapeCommFunction(intptr_t h, int func)
{
	int fd = fd_of(h), line = func <= 4 ? TIOCM_RTS : TIOCM_DTR;
	if (fd < 0 || func < 3 || func > 6)
		return 0;
	return set_line(fd, line, func % 2) == 0;
}

int GetCommModemStatus(intptr_t h, int *status)
{
	int fd = fd_of(h), lines = 0;
	if (fd < 0 || ioctl(fd, TIOCMGET, &lines) != 0)
		return 0;
	*status = (lines & TIOCM_CTS ? 0x10 : 0) | (lines & TIOCM_DSR ? 0x20 : 0) |
		  (lines & TIOCM_RNG ? 0x40 : 0) | (lines & TIOCM_CAR ? 0x80 : 0);
	return 1;
}

int SetCommBreak(intptr_t h)
{
	int fd = fd_of(h);
	return fd >= 0 && ioctl(fd, TIOCSBRK) == 0;
}

int ClearCommBreak(intptr_t h)
{
	int fd = fd_of(h);
	return fd >= 0 && ioctl(fd, TIOCCBRK) == 0;
}
