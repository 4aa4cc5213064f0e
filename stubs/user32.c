/* Stand-in for user32.dll on Linux (Mono) with X11: RegisterHotKey, UnregisterHotKey,
   GetForegroundWindow and GetWindowRect. Hotkeys are passive key grabs on the root window, held by
   a display connection and thread of this library; a press is posted to the window as WM_HOTKEY
   through the ClientMessage that Mono's X11 driver turns into a window message. */
#include <X11/Xlib.h>
#include <X11/keysym.h>
#include <poll.h>
#include <pthread.h>
#include <stdint.h>

#define MOD_ALT 1
#define MOD_CONTROL 2
#define MOD_SHIFT 4
#define MOD_WIN 8
#define WM_HOTKEY 0x312
#define MAX_HOTKEYS 64
#define MOD_MASK (ShiftMask | ControlMask | Mod1Mask | Mod4Mask)

typedef struct { int left, top, right, bottom; } RECT;

static struct hotkey { Window hwnd; int id; KeyCode code; unsigned int mods; } hotkeys[MAX_HOTKEYS];
static int hotkey_count;
static Display *dpy;
static Atom post_atom;
static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;
/* NumLock and CapsLock must not stop a hotkey, so each one is grabbed with them too. */
static const unsigned int lock_masks[] = { 0, LockMask, Mod2Mask, LockMask | Mod2Mask };

static void post_hotkey(Window hwnd, int id)
{
    XEvent ev = { 0 };
    ev.xclient.type = ClientMessage;
    ev.xclient.window = hwnd;
    ev.xclient.message_type = post_atom;
    ev.xclient.format = 32;
    ev.xclient.data.l[0] = (long)hwnd;
    ev.xclient.data.l[1] = WM_HOTKEY;
    ev.xclient.data.l[2] = (long)id;
    ev.xclient.data.l[3] = 0;
    XSendEvent(dpy, hwnd, False, NoEventMask, &ev);
    XFlush(dpy);
}

static void *event_loop(void *unused)
{
    struct pollfd pfd = { ConnectionNumber(dpy), POLLIN, 0 };
    for (;;) {
        pthread_mutex_lock(&lock);
        while (XPending(dpy)) {
            XEvent ev;
            int i;
            XNextEvent(dpy, &ev);
            if (ev.type != KeyPress)
                continue;
            /* End the grab at once, so that the releases of the keys reach the focused window. */
            XUngrabKeyboard(dpy, ev.xkey.time);
            for (i = 0; i < hotkey_count; i++)
                if (hotkeys[i].code == ev.xkey.keycode && hotkeys[i].mods == (ev.xkey.state & MOD_MASK))
                    post_hotkey(hotkeys[i].hwnd, hotkeys[i].id);
        }
        pthread_mutex_unlock(&lock);
        poll(&pfd, 1, 50);
    }
    return unused;
}

/* Opens this library's display connection and starts its thread once. Called with the lock held. */
static int connect_display(void)
{
    pthread_t thread;
    if (dpy)
        return 1;
    dpy = XOpenDisplay(NULL);
    if (!dpy)
        return 0;
    post_atom = XInternAtom(dpy, "_SWF_PostMessageAtom", False);
    pthread_create(&thread, NULL, event_loop, NULL);
    pthread_detach(thread);
    return 1;
}

/* The virtual-key codes that the settings window can record: PrtSc, A to Z, 0 to 9, F1 to F24. */
static KeySym keysym_of(int vk)
{
    if (vk == 0x2C) return XK_Print;
    if (vk >= 'A' && vk <= 'Z') return XK_a + (vk - 'A');
    if (vk >= '0' && vk <= '9') return XK_0 + (vk - '0');
    if (vk >= 0x70 && vk <= 0x87) return XK_F1 + (vk - 0x70);
    return NoSymbol;
}

int RegisterHotKey(void *hwnd, int id, unsigned int modifiers, unsigned int vk)
{
    unsigned int mods = (modifiers & MOD_ALT ? Mod1Mask : 0) | (modifiers & MOD_CONTROL ? ControlMask : 0)
                      | (modifiers & MOD_SHIFT ? ShiftMask : 0) | (modifiers & MOD_WIN ? Mod4Mask : 0);
    KeySym sym = keysym_of(vk);
    KeyCode code;
    int i, ok = 0;
    pthread_mutex_lock(&lock);
    if (sym == NoSymbol || hotkey_count == MAX_HOTKEYS || !connect_display())
        goto done;
    code = XKeysymToKeycode(dpy, sym);
    if (!code)
        goto done;
    for (i = 0; i < hotkey_count; i++)
        if (hotkeys[i].code == code && hotkeys[i].mods == mods)
            goto done;
    for (i = 0; i < 4; i++)
        XGrabKey(dpy, code, mods | lock_masks[i], DefaultRootWindow(dpy), False, GrabModeAsync, GrabModeAsync);
    XSync(dpy, False);
    hotkeys[hotkey_count++] = (struct hotkey){ (Window)(uintptr_t)hwnd, id, code, mods };
    ok = 1;
done:
    pthread_mutex_unlock(&lock);
    return ok;
}

int UnregisterHotKey(void *hwnd, int id)
{
    int i, k, ok = 0;
    pthread_mutex_lock(&lock);
    for (i = 0; i < hotkey_count; i++) {
        if (hotkeys[i].hwnd != (Window)(uintptr_t)hwnd || hotkeys[i].id != id)
            continue;
        for (k = 0; k < 4; k++)
            XUngrabKey(dpy, hotkeys[i].code, hotkeys[i].mods | lock_masks[k], DefaultRootWindow(dpy));
        XSync(dpy, False);
        hotkeys[i] = hotkeys[--hotkey_count];
        ok = 1;
        break;
    }
    pthread_mutex_unlock(&lock);
    return ok;
}

/* The top-level window (a child of the root) that holds the window with the keyboard focus. */
void *GetForegroundWindow(void)
{
    Window focus = None, root, parent, *children;
    unsigned int n, mask;
    int revert, x, y;
    pthread_mutex_lock(&lock);
    if (connect_display()) {
        XGetInputFocus(dpy, &focus, &revert);
        /* With PointerRoot the keys go to the window under the pointer. */
        if (focus == PointerRoot)
            XQueryPointer(dpy, DefaultRootWindow(dpy), &root, &focus, &x, &y, &x, &y, &mask);
        /* Over no window it is the desktop, which is the root window here. */
        if (focus == None)
            focus = DefaultRootWindow(dpy);
        while (focus != DefaultRootWindow(dpy) && XQueryTree(dpy, focus, &root, &parent, &children, &n)) {
            if (children)
                XFree(children);
            if (parent == root)
                break;
            focus = parent;
        }
    }
    pthread_mutex_unlock(&lock);
    return (void *)(uintptr_t)focus;
}

/* Fills RECT with the window's rectangle in screen coordinates. */
int GetWindowRect(void *hwnd, RECT *rect)
{
    XWindowAttributes attr;
    Window child;
    int x, y, ok = 0;
    pthread_mutex_lock(&lock);
    if (hwnd && connect_display() && XGetWindowAttributes(dpy, (Window)(uintptr_t)hwnd, &attr)
        && XTranslateCoordinates(dpy, (Window)(uintptr_t)hwnd, attr.root, 0, 0, &x, &y, &child)) {
        rect->left = x;
        rect->top = y;
        rect->right = x + attr.width;
        rect->bottom = y + attr.height;
        ok = 1;
    }
    pthread_mutex_unlock(&lock);
    return ok;
}
