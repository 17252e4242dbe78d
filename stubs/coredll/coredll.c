/* Stand-in for the phone's system library coredll.dll: only the functions SmartProfile calls.
   There are no input-mode windows here, so the window calls answer 0; the others print what
   they were asked. */
#include <stdio.h>

typedef struct {
    short year, month, day_of_week, day, hour, minute, second, milliseconds;
} SYSTEMTIME;

int SendMessage(int hwnd, int msg, short wparam, int lparam) { return 0; }
int GetCapture(void) { return 0; }
int GetWindow(int hwnd, int command) { return 0; }

void keybd_event(unsigned char vk, unsigned char scan, int flags, int extra)
{
    printf("coredll: keybd_event key %d %s\n", vk, (flags & 2) ? "up" : "down");
    fflush(stdout);
}

void SystemIdleTimerReset(void)
{
    printf("coredll: SystemIdleTimerReset\n");
    fflush(stdout);
}

int CeRunAppAtTime(const char *app, const SYSTEMTIME *time)
{
    if (time == NULL)
        printf("coredll: CeRunAppAtTime %s wake-up cleared\n", app);
    else
        printf("coredll: CeRunAppAtTime %s at %04d-%02d-%02d %02d:%02d:%02d\n", app, time->year,
               time->month, time->day, time->hour, time->minute, time->second);
    fflush(stdout);
    return 1;
}
