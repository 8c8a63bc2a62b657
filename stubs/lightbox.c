/* Stand-in for the device on the serial line: the light and gauge box, or the Simlight unit.
 * It opens a pseudo-terminal and prints the path of its other end on its first line. It answers
 * the box's probe "A0100000000000Q" with the same 15 characters, after the milliseconds given as
 * its argument (none by default), and prints every other chunk that it receives on a line of
 * its own, after the line's baud rate, with unprintable bytes escaped as \xNN, until it is ended. */
#define _GNU_SOURCE
#include <fcntl.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <termios.h>
#include <unistd.h>

#define PROBE "A0100000000000Q"

static const struct { speed_t code; int baud; } bauds[] = {
    {B1200, 1200}, {B2400, 2400}, {B4800, 4800}, {B9600, 9600},
    {B19200, 19200}, {B38400, 38400}, {B57600, 57600}, {B115200, 115200}};

int main(int argc, char **argv)
{
    int answer = argc > 1 ? atoi(argv[1]) : 0;
    int master = posix_openpt(O_RDWR | O_NOCTTY);
    if (master < 0 || grantpt(master) < 0 || unlockpt(master) < 0) {
        perror("posix_openpt");
        return 1;
    }
    printf("%s\n", ptsname(master));
    fflush(stdout);
    /* Holding the other end open keeps the line up while the program closes and opens it. */
    int keep = open(ptsname(master), O_RDWR | O_NOCTTY);
    struct termios line;
    tcgetattr(keep, &line);
    cfmakeraw(&line);
    tcsetattr(keep, TCSANOW, &line);
    char chunk[256];
    ssize_t n;
    while ((n = read(master, chunk, sizeof chunk)) > 0) {
        if (n == strlen(PROBE) && memcmp(chunk, PROBE, n) == 0) {
            usleep(answer * 1000);
            write(master, chunk, n);
            continue;
        }
        int baud = 0;
        tcgetattr(master, &line);
        for (int i = 0; i < sizeof bauds / sizeof bauds[0]; i++)
            if (bauds[i].code == cfgetospeed(&line))
                baud = bauds[i].baud;
        printf("%d ", baud);
        for (int i = 0; i < n; i++) {
            unsigned char c = chunk[i];
            printf(c >= 32 && c < 127 && c != '\\' ? "%c" : "\\x%02X", c);
        }
        printf("\n");
        fflush(stdout);
    }
    return 0;
}
