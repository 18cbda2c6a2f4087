/*
 * Stand-in for the user32.dll functions that PSTC for GRL3 + GR2A declares. Windows' user32.dll
 * can't be had under Mono on Linux, and Mono binds Declare/DllImport only to native libraries.
 *
 * Windows: the only top-level windows are those the GRLevelX viewer stand-in (stubs/grlevelx)
 * publishes in its folder ($GRLEVELX_STUB_DIR, by default /tmp/grlevelx-stub): one folder per
 * viewer process id, holding "title" (the main window's title), "cursor" (its status bar text)
 * and, while the Product/Tilt window is open, "tilt" (the volume time it shows).
 * Handles are pid * 8 + k: k = 1 main window, 2 its status bar, 3 Product/Tilt, 4 its time label.
 *
 * RegisterHotKey grabs the key combination on the X display and, when it is pressed, posts
 * WM_HOTKEY (wParam = id) to the registering form through Mono's X11 driver, as Windows does.
 */
#include <X11/Xlib.h>
#include <X11/keysym.h>
#include <pthread.h>
#include <poll.h>
#include <signal.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <dirent.h>
#include <unistd.h>

typedef int (*enum_proc)(void *hwnd, int lparam);

static const char *stub_dir(void)
{
    const char *d = getenv("GRLEVELX_STUB_DIR");
    return d && *d ? d : "/tmp/grlevelx-stub";
}

/* Reads one of a viewer's files into buf, without its trailing newline; 0 if it is missing. */
static int read_file(long pid, const char *name, char *buf, size_t size)
{
    char path[512];
    snprintf(path, sizeof path, "%s/%ld/%s", stub_dir(), pid, name);
    FILE *f = fopen(path, "r");
    if (!f) return 0;
    size_t n = fread(buf, 1, size - 1, f);
    fclose(f);
    buf[n] = 0;
    while (n > 0 && (buf[n - 1] == '\n' || buf[n - 1] == '\r')) buf[--n] = 0;
    return 1;
}

static int viewer_alive(long pid)
{
    char buf[8];
    return pid > 0 && kill((pid_t)pid, 0) == 0 && read_file(pid, "title", buf, sizeof buf);
}

static int window_exists(long hwnd)
{
    long pid = hwnd / 8, k = hwnd % 8;
    char buf[8];
    if (k < 1 || k > 4 || !viewer_alive(pid)) return 0;
    return k <= 2 || read_file(pid, "tilt", buf, sizeof buf);
}

/* The window's text, as GetWindowText gives it. */
static void window_text(long hwnd, char *buf, size_t size)
{
    long pid = hwnd / 8, k = hwnd % 8;
    buf[0] = 0;
    if (!window_exists(hwnd)) return;
    if (k == 1) read_file(pid, "title", buf, size);
    else if (k == 2) read_file(pid, "cursor", buf, size);
    else if (k == 3) snprintf(buf, size, "Product/Tilt");
    else read_file(pid, "tilt", buf, size);
}

static int copy_out(const char *text, char *out, int max)
{
    if (!out || max <= 0) return 0;
    int n = (int)strlen(text);
    if (n > max - 1) n = max - 1;
    memcpy(out, text, n);
    out[n] = 0;
    return n;
}

int EnumWindows(enum_proc proc, int lparam)
{
    DIR *dir = opendir(stub_dir());
    if (!dir) return 1;
    long pids[256];
    int count = 0;
    struct dirent *e;
    while ((e = readdir(dir)) && count < 256) {
        char *end;
        long pid = strtol(e->d_name, &end, 10);
        if (*end == 0 && viewer_alive(pid)) pids[count++] = pid;
    }
    closedir(dir);
    for (int i = 0; i < count; i++)
        for (long k = 1; k <= 3; k += 2)
            if (window_exists(pids[i] * 8 + k) && !proc((void *)(pids[i] * 8 + k), lparam)) return 1;
    return 1;
}

int EnumChildWindows(void *parent, enum_proc proc, int lparam)
{
    long hwnd = (long)parent;
    if (!hwnd) return EnumWindows(proc, lparam); /* as Windows does for a null parent */
    if ((hwnd % 8 == 1 || hwnd % 8 == 3) && window_exists(hwnd + 1)) proc((void *)(hwnd + 1), lparam);
    return 1;
}

int GetWindowText(void *hwnd, char *out, int max)
{
    char text[1024];
    window_text((long)hwnd, text, sizeof text);
    return copy_out(text, out, max);
}

int GetWindowTextLength(void *hwnd)
{
    char text[1024];
    window_text((long)hwnd, text, sizeof text);
    return (int)strlen(text);
}

int GetClassName(void *hwnd, char *out, int max)
{
    static const char *classes[] = {"", "GRLevelXFrame", "msctls_statusbar32", "GRLevelXTool", "Static"};
    return window_exists((long)hwnd) ? copy_out(classes[(long)hwnd % 8], out, max) : 0;
}

unsigned int GetWindowThreadProcessId(void *hwnd, unsigned int *pid)
{
    unsigned int owner = window_exists((long)hwnd) ? (unsigned int)((long)hwnd / 8) : 0;
    if (pid) *pid = owner;
    return owner;
}

int IsWindowVisible(void *hwnd)
{
    return window_exists((long)hwnd);
}

void *GetShellWindow(void)
{
    return NULL;
}

/* ---- Hotkeys ---- */

struct hotkey { Window window; int id; unsigned int mods; int keycode; int vk; };

static Display *display;
static Atom post_message_atom;
static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;
static struct hotkey hotkeys[64];
static int hotkey_count;

static int ignore_x_errors(Display *d, XErrorEvent *e) { (void)d; (void)e; return 0; }

/* Sends WM_HOTKEY to the form the way Mono's X11 driver posts messages between its threads. */
static void post_hotkey(const struct hotkey *h)
{
    XEvent ev;
    memset(&ev, 0, sizeof ev);
    ev.xclient.type = ClientMessage;
    ev.xclient.window = h->window;
    ev.xclient.message_type = post_message_atom;
    ev.xclient.format = 32;
    ev.xclient.data.l[0] = (long)h->window;
    ev.xclient.data.l[1] = 0x312; /* WM_HOTKEY */
    ev.xclient.data.l[2] = h->id;
    ev.xclient.data.l[3] = (long)((h->vk << 16) | h->mods);
    XSendEvent(display, h->window, False, 0, &ev);
    XFlush(display);
}

static void *hotkey_thread(void *arg)
{
    (void)arg;
    struct pollfd pfd = { ConnectionNumber(display), POLLIN, 0 };
    for (;;) {
        pthread_mutex_lock(&lock);
        while (XPending(display)) {
            XEvent ev;
            XNextEvent(display, &ev);
            if (ev.type != KeyPress) continue;
            unsigned int state = ev.xkey.state & (ShiftMask | ControlMask | Mod1Mask | Mod4Mask);
            for (int i = 0; i < hotkey_count; i++)
                if (hotkeys[i].keycode == (int)ev.xkey.keycode && hotkeys[i].mods == state) post_hotkey(&hotkeys[i]);
        }
        pthread_mutex_unlock(&lock);
        poll(&pfd, 1, 50);
    }
    return NULL;
}

static KeySym vk_to_keysym(int vk)
{
    if (vk >= 'A' && vk <= 'Z') return XK_a + (vk - 'A');
    if (vk >= '0' && vk <= '9') return XK_0 + (vk - '0');
    if (vk >= 0x60 && vk <= 0x69) return XK_KP_0 + (vk - 0x60); /* Keys.NumPad0-9 */
    return NoSymbol;
}

int RegisterHotKey(void *hwnd, int id, int modifiers, int vk)
{
    KeySym sym = vk_to_keysym(vk);
    if (sym == NoSymbol) return 0;
    pthread_mutex_lock(&lock);
    if (!display) {
        XInitThreads();
        display = XOpenDisplay(NULL);
        if (!display) { pthread_mutex_unlock(&lock); return 0; }
        XSetErrorHandler(ignore_x_errors);
        post_message_atom = XInternAtom(display, "_SWF_PostMessageAtom", False);
        pthread_t thread;
        pthread_create(&thread, NULL, hotkey_thread, NULL);
        pthread_detach(thread);
    }
    unsigned int mods = 0;
    if (modifiers & 1) mods |= Mod1Mask;    /* MOD_ALT */
    if (modifiers & 2) mods |= ControlMask; /* MOD_CONTROL */
    if (modifiers & 4) mods |= ShiftMask;   /* MOD_SHIFT */
    if (modifiers & 8) mods |= Mod4Mask;    /* MOD_WIN */
    struct hotkey h = { (Window)hwnd, id, mods, XKeysymToKeycode(display, sym), vk };
    /* A form opened again takes over its combination from the closed one. */
    int slot = 0;
    while (slot < hotkey_count && !(hotkeys[slot].keycode == h.keycode && hotkeys[slot].mods == mods)) slot++;
    if (slot == 64) { pthread_mutex_unlock(&lock); return 0; }
    if (slot == hotkey_count) hotkey_count++;
    hotkeys[slot] = h;
    Window root = DefaultRootWindow(display);
    unsigned int extra[] = { 0, Mod2Mask, LockMask, Mod2Mask | LockMask }; /* NumLock, CapsLock */
    for (int i = 0; i < 4; i++) XGrabKey(display, h.keycode, mods | extra[i], root, True, GrabModeAsync, GrabModeAsync);
    XSync(display, False);
    pthread_mutex_unlock(&lock);
    return 1;
}
