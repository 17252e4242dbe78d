/* Stand-in for the phone's system library coredll.dll: only the functions SmartProfile calls.
   There are no input-mode windows here, so the window calls answer 0; the others print what
   they were asked. CeRunAppAtTime also keeps one pending wake-up per program, on a thread that
   lives as long as the program that asked, and runs the program at that time. */
#include <pthread.h>
#include <spawn.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/wait.h>
#include <time.h>

extern char **environ;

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

/* The pending wake-ups, one per program: a request bumps the program's generation, so a waiting
   thread whose generation is no longer current gives up. */
static struct { char app[512]; unsigned generation; } pending[32];
static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;
static pthread_cond_t changed = PTHREAD_COND_INITIALIZER;

struct wakeup { int slot; unsigned generation; time_t when; };

static void run_app(const char *app)
{
    char path[512], *managed[] = { "mono", path, NULL }, *native[] = { path, NULL };
    size_t length = strlen(app);
    pid_t pid;
    int status;
    for (size_t i = 0; i <= length; i++)
        path[i] = app[i] == '\\' ? '/' : app[i];
    printf("coredll: CeRunAppAtTime running %s\n", path);
    fflush(stdout);
    if (length > 4 && strcasecmp(path + length - 4, ".exe") == 0
            ? posix_spawnp(&pid, "mono", NULL, NULL, managed, environ) == 0
            : posix_spawn(&pid, path, NULL, NULL, native, environ) == 0)
        waitpid(pid, &status, 0);
}

static void *wait_and_run(void *argument)
{
    struct wakeup *wakeup = argument;
    struct timespec at = { wakeup->when, 0 };
    int current;
    pthread_mutex_lock(&lock);
    while ((current = pending[wakeup->slot].generation == wakeup->generation) && time(NULL) < wakeup->when)
        pthread_cond_timedwait(&changed, &lock, &at);
    pthread_mutex_unlock(&lock);
    if (current)
        run_app(pending[wakeup->slot].app);
    free(wakeup);
    return NULL;
}

int CeRunAppAtTime(const char *app, const SYSTEMTIME *time)
{
    int slot = 0;
    pthread_t thread;
    if (time == NULL)
        printf("coredll: CeRunAppAtTime %s wake-up cleared\n", app);
    else
        printf("coredll: CeRunAppAtTime %s at %04d-%02d-%02d %02d:%02d:%02d\n", app, time->year,
               time->month, time->day, time->hour, time->minute, time->second);
    fflush(stdout);
    if (strlen(app) >= sizeof pending[0].app)
        return 0;
    pthread_mutex_lock(&lock);
    while (slot < 31 && pending[slot].app[0] && strcmp(pending[slot].app, app) != 0)
        slot++;
    strcpy(pending[slot].app, app);
    pending[slot].generation++;
    pthread_cond_broadcast(&changed);
    if (time != NULL) {
        struct tm local = { .tm_year = time->year - 1900, .tm_mon = time->month - 1, .tm_mday = time->day,
                            .tm_hour = time->hour, .tm_min = time->minute, .tm_sec = time->second, .tm_isdst = -1 };
        struct wakeup *wakeup = malloc(sizeof *wakeup);
        *wakeup = (struct wakeup) { slot, pending[slot].generation, mktime(&local) };
        pthread_create(&thread, NULL, wait_and_run, wakeup);
        pthread_detach(thread);
    }
    pthread_mutex_unlock(&lock);
    return 1;
}
