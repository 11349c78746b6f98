/*
 * Stand-in for the Windows host of the programs (not the real Windows API): a launcher that
 * runs a .NET program under Mono with every allocation below 2 GiB, so addresses fit the
 * programs' 32-bit Integers, and that exports the user32/kernel32 functions they import.
 * Build: gcc -no-pie -rdynamic launcher.c $(pkg-config --cflags --libs monosgen-2) -lX11 -lpthread
 */
#include <malloc.h>
#include <pthread.h>
#include <stdlib.h>
#include <string.h>
#include <sys/personality.h>
#include <time.h>
#include <unistd.h>
#include <X11/Xlib.h>

extern void mono_dllmap_insert(void *assembly, const char *dll, const char *func, const char *tdll, const char *tfunc);
extern int mono_main(int argc, char *argv[]);

/* PostMessageA: an X11 ClientMessage that Mono's WinForms turns into the message at WndProc. */
static pthread_mutex_t x_lock = PTHREAD_MUTEX_INITIALIZER;
static Display *x_display;
static Atom post_atom;

int PostMessageA(int hwnd, int msg, int wparam, int lparam)
{
    XEvent ev;
    int ok;

    pthread_mutex_lock(&x_lock);
    if (!x_display && (x_display = XOpenDisplay(NULL)))
        post_atom = XInternAtom(x_display, "_SWF_PostMessageAtom", False);
    if (!x_display) {
        pthread_mutex_unlock(&x_lock);
        return 0;
    }
    memset(&ev, 0, sizeof ev);
    ev.xclient.type = ClientMessage;
    ev.xclient.window = (Window)(unsigned int)hwnd;
    ev.xclient.message_type = post_atom;
    ev.xclient.format = 32;
    ev.xclient.data.l[0] = hwnd;
    ev.xclient.data.l[1] = msg;
    ev.xclient.data.l[2] = wparam;
    ev.xclient.data.l[3] = lparam;
    ok = XSendEvent(x_display, (Window)(unsigned int)hwnd, False, 0, &ev) != 0;
    XFlush(x_display);
    pthread_mutex_unlock(&x_lock);
    return ok;
}

/* Events: a flag behind a mutex and a condition variable. */
typedef struct {
    pthread_mutex_t lock;
    pthread_cond_t cond;
    int manual, signalled;
} event_t;

void *CreateEventA(void *attributes, int manual_reset, int initial_state, const char *name)
{
    event_t *e = calloc(1, sizeof *e);

    pthread_mutex_init(&e->lock, NULL);
    pthread_cond_init(&e->cond, NULL);
    e->manual = manual_reset;
    e->signalled = initial_state;
    return e;
}

static int set_state(event_t *e, int signalled)
{
    pthread_mutex_lock(&e->lock);
    e->signalled = signalled;
    if (signalled)
        pthread_cond_broadcast(&e->cond);
    pthread_mutex_unlock(&e->lock);
    return 1;
}

int SetEvent(event_t *e) { return set_state(e, 1); }

int ResetEvent(event_t *e) { return set_state(e, 0); }

int WaitForSingleObject(event_t *e, int milliseconds)
{
    struct timespec until;
    int rc = 0;

    clock_gettime(CLOCK_REALTIME, &until);
    until.tv_sec += milliseconds / 1000;
    until.tv_nsec += (long)(milliseconds % 1000) * 1000000;
    if (until.tv_nsec >= 1000000000) {
        until.tv_sec++;
        until.tv_nsec -= 1000000000;
    }
    pthread_mutex_lock(&e->lock);
    while (!e->signalled && rc == 0)
        rc = milliseconds == -1 ? pthread_cond_wait(&e->cond, &e->lock)
                                : pthread_cond_timedwait(&e->cond, &e->lock, &until);
    rc = e->signalled ? 0 : 258;
    if (rc == 0 && !e->manual)
        e->signalled = 0;
    pthread_mutex_unlock(&e->lock);
    return rc;
}

int CloseHandle(event_t *e)
{
    pthread_cond_destroy(&e->cond);
    pthread_mutex_destroy(&e->lock);
    free(e);
    return 1;
}

void RtlMoveMemory(void *destination, const void *source, int length) { memmove(destination, source, length); }

void RtlFillMemory(void *destination, int length, unsigned char fill) { memset(destination, fill, length); }

int GetCurrentProcessId(void) { return getpid(); }

int GetTickCount(void)
{
    struct timespec now;

    clock_gettime(CLOCK_MONOTONIC, &now);
    return (int)(unsigned int)(now.tv_sec * 1000ULL + now.tv_nsec / 1000000);
}

int main(int argc, char *argv[])
{
    /* Without address randomization the heap starts right after the launcher, far below the
     * code Mono maps from 1 GiB up; a heap started just below that code can't grow, and malloc
     * then takes addresses above 4 GiB. */
    if (!(personality(0xffffffff) & ADDR_NO_RANDOMIZE) && personality(ADDR_NO_RANDOMIZE) != -1)
        execv("/proc/self/exe", argv);
    mallopt(M_ARENA_MAX, 1);
    mono_dllmap_insert(NULL, "user32", NULL, "__Internal", NULL);
    mono_dllmap_insert(NULL, "kernel32", NULL, "__Internal", NULL);
    mono_dllmap_insert(NULL, "kernel32.dll", NULL, "__Internal", NULL);
    mono_dllmap_insert(NULL, "ws2_32.dll", NULL, "libc.so.6", NULL);
    mono_dllmap_insert(NULL, "wsock32.dll", NULL, "libc.so.6", NULL);
    return mono_main(argc, argv);
}
