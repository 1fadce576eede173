/* Stand-in for Windows' user32.dll, which Linux lacks: only the calls frmKey and frmCurColor make.
   SetWindowsHookEx does the work of Windows' low-level keyboard hook (WH_KEYBOARD_LL, thread id 0):
   it watches every key press and release on the X display ($DISPLAY) through the X RECORD extension,
   on a thread of its own, and calls the hook procedure with WM_KEYDOWN/WM_KEYUP and a KBDLLHOOKSTRUCT
   holding Windows' virtual-key code. Keys that have no virtual-key code here are not passed on.
   The window and device-context calls hand out placeholder handles: gdi32's GetPixel reads the
   screen whatever handle it gets (see stubs/gdi32). */
#include <X11/Xlib.h>
#include <X11/XKBlib.h>
#include <X11/keysym.h>
#include <X11/extensions/record.h>
#include <pthread.h>
#include <stdlib.h>

#define WH_KEYBOARD_LL 13
#define WM_KEYDOWN 0x100
#define WM_KEYUP 0x101

typedef void *(*HookProc)(int code, void *w_param, void *l_param);

typedef struct {
    unsigned int vkCode, scanCode, flags, time;
    void *dwExtraInfo;
} KBDLLHOOKSTRUCT;

typedef struct {
    Display *control, *data;
    XRecordContext context;
    HookProc proc;
    unsigned char vk[256];
} Hook;

/* Windows' virtual-key code of an X keysym, 0 where there is none. */
static unsigned char VirtualKey(KeySym ks, KeySym numlock_ks)
{
    if (numlock_ks >= XK_KP_0 && numlock_ks <= XK_KP_9) return 0x60 + (numlock_ks - XK_KP_0);
    if (numlock_ks == XK_KP_Decimal) return 0x6E;
    if (ks >= XK_a && ks <= XK_z) return 'A' + (ks - XK_a);
    if (ks >= XK_A && ks <= XK_Z) return 'A' + (ks - XK_A);
    if (ks >= XK_0 && ks <= XK_9) return '0' + (ks - XK_0);
    if (ks >= XK_F1 && ks <= XK_F24) return 0x70 + (ks - XK_F1);
    switch (ks) {
    case XK_BackSpace: return 0x08;
    case XK_Tab: return 0x09;
    case XK_Return: case XK_KP_Enter: return 0x0D;
    case XK_Escape: return 0x1B;
    case XK_space: return 0x20;
    case XK_Prior: return 0x21;
    case XK_Next: return 0x22;
    case XK_End: return 0x23;
    case XK_Home: return 0x24;
    case XK_Left: return 0x25;
    case XK_Up: return 0x26;
    case XK_Right: return 0x27;
    case XK_Down: return 0x28;
    case XK_Insert: return 0x2D;
    case XK_Delete: return 0x2E;
    case XK_Super_L: return 0x5B;
    case XK_Super_R: return 0x5C;
    case XK_KP_Multiply: return 0x6A;
    case XK_KP_Add: return 0x6B;
    case XK_KP_Separator: return 0x6C;
    case XK_KP_Subtract: return 0x6D;
    case XK_KP_Divide: return 0x6F;
    case XK_Shift_L: return 0xA0;
    case XK_Shift_R: return 0xA1;
    case XK_Control_L: return 0xA2;
    case XK_Control_R: return 0xA3;
    case XK_Alt_L: return 0xA4;
    case XK_Alt_R: case XK_ISO_Level3_Shift: return 0xA5;
    }
    return 0;
}

static void OnRecorded(XPointer closure, XRecordInterceptData *d)
{
    Hook *h = (Hook *)closure;
    if (d->category == XRecordFromServer) {
        unsigned char type = d->data[0] & 0x7F, keycode = d->data[1];
        KBDLLHOOKSTRUCT k = { h->vk[keycode], keycode, 0, d->server_time, 0 };
        if ((type == KeyPress || type == KeyRelease) && k.vkCode != 0)
            h->proc(0, (void *)(long)(type == KeyPress ? WM_KEYDOWN : WM_KEYUP), &k);
    }
    XRecordFreeData(d);
}

/* Runs until UnhookWindowsHookEx disables the context (which goes with the control connection).
   The hook's own record is kept, so that a second unhook of it finds it stopped. */
static void *Watch(void *arg)
{
    Hook *h = (Hook *)arg;
    XRecordEnableContext(h->data, h->context, OnRecorded, (XPointer)h);
    XCloseDisplay(h->data);
    return 0;
}

void *SetWindowsHookEx(int id_hook, void *proc, void *module, unsigned int thread_id)
{
    Hook *h;
    XRecordRange *range;
    XRecordClientSpec clients = XRecordAllClients;
    pthread_t thread;
    int kc;
    if (id_hook != WH_KEYBOARD_LL || thread_id != 0) return 0;
    h = calloc(1, sizeof(Hook));
    h->proc = (HookProc)proc;
    h->control = XOpenDisplay(NULL);
    h->data = XOpenDisplay(NULL);
    range = XRecordAllocRange();
    if (!h->control || !h->data || !range) goto fail;
    for (kc = 8; kc < 256; kc++)
        h->vk[kc] = VirtualKey(XkbKeycodeToKeysym(h->control, kc, 0, 0), XkbKeycodeToKeysym(h->control, kc, 0, 1));
    range->device_events.first = KeyPress;
    range->device_events.last = KeyRelease;
    h->context = XRecordCreateContext(h->control, 0, &clients, 1, &range, 1);
    XFree(range);
    range = 0;
    XSync(h->control, False);
    if (!h->context || pthread_create(&thread, 0, Watch, h) != 0) goto fail;
    pthread_detach(thread);
    return h;
fail:
    if (range) XFree(range);
    if (h->control) XCloseDisplay(h->control);
    if (h->data) XCloseDisplay(h->data);
    free(h);
    return 0;
}

/* Stops the watching. */
void *UnhookWindowsHookEx(void *hook)
{
    Hook *h = (Hook *)hook;
    if (!h || !h->control) return 0;
    XRecordDisableContext(h->control, h->context);
    XCloseDisplay(h->control);
    h->control = 0;
    return (void *)1;
}

void *CallNextHookEx(void *hook, int code, void *w_param, void *l_param)
{
    return 0;
}

void *GetDesktopWindow(void)
{
    return (void *)1;
}

void *GetDC(void *window)
{
    return (void *)1;
}

void *GetWindowDC(void *window)
{
    return (void *)1;
}

int ReleaseDC(void *window, void *dc)
{
    return 1;
}

/* There is no colour scheme here: every system colour is Windows' classic button grey. */
int GetSysColor(int index)
{
    return 0xC0C0C0;
}
