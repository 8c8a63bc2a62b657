/* Stand-in for the game, Race 07, built to an executable named Race_Steam (the process name the
 * program looks for). It creates the shared memory "$Race$" with the SLOTSTRUCT layout of
 * src/Module1.vb (36 four-byte floats, all 0 at start), and holds ignition, slot, pit and pit
 * limiter as 4-byte integers at the addresses that Timer3_Tick reads. Each line on standard
 * input sets one value, "name value": slotstarted0 to slotstarted35, ign, slot, pit, limiter.
 * It runs on after its input ends, until it is ended, and then removes the shared memory. */
#define _GNU_SOURCE
#include <fcntl.h>
#include <signal.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/mman.h>
#include <unistd.h>

#define SHM "/$Race$"
#define IGN 14121418
#define SLOT 10558288
#define PIT 10587588
#define LIMITER 10574752
#define SLOTSIZE 33672
#define LOW 0xA00000
#define HIGH 0xE00000
#define AT(address) (*(int *)(long)(address))

static void quit(int sig)
{
    shm_unlink(SHM);
    _exit(0);
}

int main(void)
{
    int fd = shm_open(SHM, O_RDWR | O_CREAT | O_TRUNC, 0666);
    if (fd < 0 || ftruncate(fd, 36 * sizeof(float)) < 0) {
        perror("shm_open " SHM);
        return 1;
    }
    float *slots = mmap(NULL, 36 * sizeof(float), PROT_READ | PROT_WRITE, MAP_SHARED, fd, 0);
    char *memory = mmap((void *)LOW, HIGH - LOW, PROT_READ | PROT_WRITE,
                        MAP_PRIVATE | MAP_ANONYMOUS | MAP_FIXED_NOREPLACE, -1, 0);
    if (slots == MAP_FAILED || memory != (char *)LOW) {
        perror("mmap");
        shm_unlink(SHM);
        return 1;
    }
    signal(SIGTERM, quit);
    signal(SIGINT, quit);
    signal(SIGHUP, quit);
    int ign = 0, slot = 0, pit = 0, limiter = 0;
    char line[128], name[64];
    double value;
    while (fgets(line, sizeof line, stdin)) {
        int n;
        AT(PIT + slot * SLOTSIZE) = AT(LIMITER + slot * SLOTSIZE) = 0;
        if (sscanf(line, "%63s %lf", name, &value) != 2)
            continue;
        if (sscanf(name, "slotstarted%d", &n) == 1 && n >= 0 && n < 36)
            slots[n] = value;
        else if (strcmp(name, "ign") == 0)
            ign = value;
        else if (strcmp(name, "pit") == 0)
            pit = value;
        else if (strcmp(name, "limiter") == 0)
            limiter = value;
        else if (strcmp(name, "slot") == 0 && PIT + value * SLOTSIZE + 4 <= HIGH && value >= 0)
            slot = value;
        else
            fprintf(stderr, "unknown: %s", line);
        AT(IGN) = ign;
        AT(SLOT) = slot;
        AT(PIT + slot * SLOTSIZE) = pit;
        AT(LIMITER + slot * SLOTSIZE) = limiter;
    }
    for (;;)
        pause();
}
