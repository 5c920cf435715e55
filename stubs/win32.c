/* Stand-in for the Windows DLL calls that PhotoWizz makes, for Linux under Mono.
 * kernel32: CopyFileEx and MoveFileWithProgressA copy or move a file in chunks and report
 * each chunk to the caller's progress routine. Paths may use "\" as on Windows.
 * user32: GetAsyncKeyState reads the X keyboard; IsIconic and ShowWindow act on the X window
 * whose id they are given.
 * Built as libuser32.so; Mono maps kernel32.dll to its own process, so the library is also
 * preloaded (LD_PRELOAD) for those calls to be found. */
#include <errno.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <X11/keysym.h>

typedef int32_t (*progress_routine)(int64_t total, int64_t done, int64_t stream_size,
    int64_t stream_done, int32_t stream, int32_t reason, int32_t source, int32_t destination,
    int32_t data);

#define COPY_FILE_FAIL_IF_EXISTS 1
#define MOVEFILE_REPLACE_EXISTING 1
#define MOVEFILE_COPY_ALLOWED 2
#define CALLBACK_STREAM_SWITCH 1
#define VK_CONTROL 0x11
#define SW_RESTORE 9

static char *unix_path(const char *path)
{
    char *p = strdup(path), *c;
    for (c = p; *c; c++)
        if (*c == '\\')
            *c = '/';
    return p;
}

static int copy_file(const char *from, const char *to, int fail_if_exists,
    progress_routine progress, int32_t data)
{
    char buffer[1 << 20];
    size_t n;
    int64_t total, done = 0;
    FILE *in, *out;

    if (fail_if_exists && access(to, F_OK) == 0)
        return 0;
    if (!(in = fopen(from, "rb")))
        return 0;
    if (!(out = fopen(to, "wb"))) {
        fclose(in);
        return 0;
    }
    fseek(in, 0, SEEK_END);
    total = ftell(in);
    rewind(in);
    /* As on Windows, the routine hears of the stream before any of it is copied. */
    if (progress)
        progress(total, 0, total, 0, 1, CALLBACK_STREAM_SWITCH, 0, 0, data);
    while ((n = fread(buffer, 1, sizeof buffer, in)) > 0) {
        fwrite(buffer, 1, n, out);
        done += n;
        if (progress)
            progress(total, done, total, done, 1, 0, 0, 0, data);
    }
    fclose(in);
    return fclose(out) == 0 && done == total;
}

int32_t CopyFileEx(const char *existing, const char *new_name, progress_routine progress,
    int32_t data, int32_t cancel, int32_t flags)
{
    char *from = unix_path(existing), *to = unix_path(new_name);
    int ok = copy_file(from, to, flags & COPY_FILE_FAIL_IF_EXISTS, progress, data);
    free(from);
    free(to);
    return ok;
}

int32_t MoveFileWithProgressA(const char *existing, const char *new_name,
    progress_routine progress, int32_t data, int32_t flags)
{
    char *from = unix_path(existing), *to = unix_path(new_name);
    FILE *moved;
    int64_t size;
    int ok = 0;

    if ((flags & MOVEFILE_REPLACE_EXISTING) || access(to, F_OK) != 0) {
        if (rename(from, to) == 0) {
            ok = 1;
            /* A move within one volume is done at once: report the whole file. */
            if (progress && (moved = fopen(to, "rb"))) {
                fseek(moved, 0, SEEK_END);
                if ((size = ftell(moved)) > 0)
                    progress(size, size, size, size, 1, 0, 0, 0, data);
                fclose(moved);
            }
        } else if (errno == EXDEV && (flags & MOVEFILE_COPY_ALLOWED)) {
            /* As on Windows, a copy whose original cannot be deleted still succeeds. */
            if ((ok = copy_file(from, to, 0, progress, data)))
                unlink(from);
        }
    }
    free(from);
    free(to);
    return ok;
}

int32_t GetAsyncKeyState(int32_t key)
{
    Display *display = XOpenDisplay(NULL);
    char keys[32];
    int down = 0;

    if (!display)
        return 0;
    XQueryKeymap(display, keys);
    if (key == VK_CONTROL) {
        KeyCode left = XKeysymToKeycode(display, XK_Control_L);
        KeyCode right = XKeysymToKeycode(display, XK_Control_R);
        down = (keys[left / 8] >> (left % 8) & 1) || (keys[right / 8] >> (right % 8) & 1);
    }
    XCloseDisplay(display);
    return down ? 0x8000 : 0;
}

/* A window id that no longer exists must not end the program. */
static int ignore_error(Display *display, XErrorEvent *error)
{
    return 0;
}

int32_t IsIconic(int32_t window)
{
    Display *display = XOpenDisplay(NULL);
    XWindowAttributes attributes;
    int iconic = 0;

    if (!display)
        return 0;
    /* A window that the window manager has iconified is unmapped. */
    XErrorHandler previous = XSetErrorHandler(ignore_error);
    if (window && XGetWindowAttributes(display, window, &attributes))
        iconic = attributes.map_state == IsUnmapped;
    XSetErrorHandler(previous);
    XCloseDisplay(display);
    return iconic;
}

int32_t ShowWindow(int32_t window, int32_t command)
{
    Display *display = XOpenDisplay(NULL);

    if (!display)
        return 0;
    XErrorHandler previous = XSetErrorHandler(ignore_error);
    if (window && command == SW_RESTORE)
        XMapRaised(display, window);
    XSync(display, False);
    XSetErrorHandler(previous);
    XCloseDisplay(display);
    return 1;
}
