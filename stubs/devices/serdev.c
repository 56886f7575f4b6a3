/* Stand-in for the serial devices ALDERIX talks to on COMn (9600 8N1): the IC card reader
 * (Pcoin_Data.ICreader_DATA), a ticket eater (EatCheck/EaterRead) and the LCD pole display
 * (Send_Display). It opens a pseudo-terminal pair, links the slave as LINK (e.g. <programdir>/COM3)
 * and serves one device on the master until SIGTERM, then removes the link.
 *   serdev ic LINK         card image: $ALDERIX_ICCARD (default /tmp/alderix/iccard.bin), MIFARE 1K
 *                          layout; the card is in the reader while the file exists
 *   serdev eater LINK COUNTFILE   ticket count the eater reports (reset to 0 when collected)
 *   serdev lcd LINK OUTFILE       every byte sent to the display is appended to OUTFILE
 * Mono needs libttyshim.so (LD_PRELOAD) to open the pty slave. */
#define _GNU_SOURCE
#include <fcntl.h>
#include <signal.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <termios.h>
#include <unistd.h>

static const char *link_path;
static char *pts;
static unsigned char buf[512];
static int len;

/* Removes the COM link unless it already points at a newer device's pty. */
static void quit(int sig)
{
	char cur[64] = "";
	(void)sig;
	if (readlink(link_path, cur, sizeof cur - 1) > 0 && strcmp(cur, pts) == 0)
		unlink(link_path);
	_exit(0);
}

static void consume(int n)
{
	memmove(buf, buf + n, len - n);
	len -= n;
}

/* ---- IC reader: frame 02, N, cmd, data..., sum (sum of N..data mod 256); reply alike ---- */
static const char *card_path;
static int st_rw_err, st_cmd_err;

static void ic_reply(int fd, const unsigned char *data, int n)
{
	unsigned char out[64];
	int i, sum = n + 1;
	out[0] = 2;
	out[1] = n + 1;
	for (i = 0; i < n; i++) {
		out[2 + i] = data[i];
		sum += data[i];
	}
	out[2 + n] = sum & 255;
	if (write(fd, out, n + 3) < 0)
		perror("serdev: write");
}

/* Reads (wr=0) or writes 24 bytes of the card image at offset off. */
static int card_io(long off, unsigned char *rec, int wr)
{
	int fd = open(card_path, wr ? O_WRONLY : O_RDONLY), n;
	if (fd < 0)
		return -1;
	n = wr ? pwrite(fd, rec, 24, off) : pread(fd, rec, 24, off);
	close(fd);
	return n == 24 ? 0 : -1;
}

static void ic_frame(int fd, const unsigned char *f, int n)
{
	static const unsigned char ok[] = "OK", ng[] = "NG";
	unsigned char rec[24];
	int i, sum = 0, present = access(card_path, F_OK) == 0;

	for (i = 1; i < n - 1; i++)
		sum += f[i];
	if ((sum & 255) != f[n - 1]) {
		st_cmd_err = 1;
		ic_reply(fd, ng, 2);
		return;
	}
	switch (f[2]) {
	case 'A': /* status: b3 read/write error, b2 command error, b1 card in, b0 busy */
		rec[0] = st_rw_err << 3 | st_cmd_err << 2 | present << 1;
		st_rw_err = st_cmd_err = 0;
		ic_reply(fd, rec, 1);
		return;
	case 'E': /* eject (E R F, E G F, E R O, E G O) */
	case 'J': /* close record / cancel */
		ic_reply(fd, ok, 2);
		return;
	case 'F': /* member record: sector 5 (block 20), bytes 0-23 */
	case 'R': /* purse record: sector 6 (block 24), bytes 0-23 */
		if (present && f[1] == 2 && card_io(f[2] == 'F' ? 20 * 16 : 24 * 16, rec, 0) == 0) {
			ic_reply(fd, rec, 24);
			return;
		}
		break;
	case 'I': /* write the purse record: 24 bytes into sector 6 bytes 0-23 */
		if (present && f[1] == 26 && card_io(24 * 16, (unsigned char *)f + 3, 1) == 0) {
			ic_reply(fd, ok, 2);
			return;
		}
		break;
	default:
		st_cmd_err = 1;
		ic_reply(fd, ng, 2);
		return;
	}
	st_rw_err = present;
	ic_reply(fd, ng, 2);
}

static void ic_serve(int fd)
{
	while (len > 0) {
		if (buf[0] != 2 || (len > 1 && buf[1] < 2)) {
			consume(1);
			continue;
		}
		if (len < 2 || len < buf[1] + 2)
			return;
		ic_frame(fd, buf, buf[1] + 2);
		consume(buf[1] + 2);
	}
}

/* ---- Ticket eater: frame 02, 5 ASCII chars, 03, SUM, XOR; reply 02, status(5), count(8), 03, SUM, XOR ---- */
static const char *count_path;

static long count_get(void)
{
	FILE *f = fopen(count_path, "r");
	long n = 0;
	if (f) {
		if (fscanf(f, "%ld", &n) != 1)
			n = 0;
		fclose(f);
	}
	return n;
}

static void count_zero(void)
{
	char tmp[4096];
	FILE *f;
	snprintf(tmp, sizeof tmp, "%s.tmp", count_path);
	f = fopen(tmp, "w");
	if (!f)
		return;
	fputs("0\n", f);
	fclose(f);
	rename(tmp, count_path);
}

static void eater_reply(int fd, const char *status, long count)
{
	unsigned char out[24];
	int i, sum = 3, x = 3;
	out[0] = 2;
	snprintf((char *)out + 1, 20, "%.5s%08ld", status, count < 0 ? 0 : count % 100000000);
	for (i = 1; i <= 13; i++) {
		sum += out[i];
		x ^= out[i];
	}
	out[14] = 3;
	out[15] = sum & 255;
	out[16] = x ^ out[15];
	if (write(fd, out, 17) < 0)
		perror("serdev: write");
}

static void eater_serve(int fd)
{
	int i, sum, x;
	while (len > 0) {
		if (buf[0] != 2) {
			consume(1);
			continue;
		}
		if (len < 9)
			return;
		for (i = 1, sum = 0, x = 0; i <= 6; i++) {
			sum += buf[i];
			x ^= buf[i];
		}
		if (buf[6] != 3 || buf[7] != (sum & 255) || buf[8] != (x ^ buf[7]))
			eater_reply(fd, "00500", 0);
		else if (memcmp(buf + 1, "00000", 5) == 0)
			eater_reply(fd, "00000", count_get());
		else if (memcmp(buf + 1, "00800", 5) == 0) {
			count_zero();
			eater_reply(fd, "00600", 0);
		} else
			eater_reply(fd, "00500", 0);
		consume(9);
	}
}

int main(int argc, char **argv)
{
	int m, s, n, out = -1;
	struct termios t;
	char *kind = argc > 2 ? argv[1] : "";

	if (!(strcmp(kind, "ic") == 0 && argc == 3) && !(strcmp(kind, "eater") == 0 && argc == 4) &&
	    !(strcmp(kind, "lcd") == 0 && argc == 4)) {
		fprintf(stderr, "usage: serdev ic LINK | eater LINK COUNTFILE | lcd LINK OUTFILE\n");
		return 2;
	}
	link_path = argv[2];
	card_path = getenv("ALDERIX_ICCARD") ? getenv("ALDERIX_ICCARD") : "/tmp/alderix/iccard.bin";
	count_path = argv[3];
	if (kind[0] == 'l' && (out = open(argv[3], O_WRONLY | O_CREAT | O_APPEND, 0644)) < 0) {
		perror(argv[3]);
		return 1;
	}
	m = posix_openpt(O_RDWR | O_NOCTTY);
	if (m < 0 || grantpt(m) || unlockpt(m) || !(pts = strdup(ptsname(m))) || (s = open(pts, O_RDWR | O_NOCTTY)) < 0) {
		perror("serdev: pty");
		return 1;
	}
	/* Keep a slave fd open, so the master never sees a hang-up between the program's opens, and
	 * start the line raw (no echo, no CR/LF or XON/XOFF handling) at 9600 8N1. */
	tcgetattr(s, &t);
	cfmakeraw(&t);
	cfsetspeed(&t, B9600);
	tcsetattr(s, TCSANOW, &t);
	signal(SIGTERM, quit);
	signal(SIGINT, quit);
	signal(SIGHUP, quit);
	unlink(link_path);
	if (symlink(pts, link_path)) {
		perror(link_path);
		return 1;
	}
	while ((n = read(m, buf + len, sizeof buf - len)) > 0) {
		if (out >= 0) {
			if (write(out, buf, n) != n)
				perror(argv[3]);
			continue;
		}
		len += n;
		if (kind[0] == 'i')
			ic_serve(m);
		else
			eater_serve(m);
		if (len == sizeof buf)
			len = 0;
	}
	perror("serdev: read");
	quit(0);
	return 1;
}
