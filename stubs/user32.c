/* Stand-in for Windows' user32.dll: GetAsyncKeyState over the X server's keyboard ($DISPLAY).
   Returns 0x8000 while the key of the virtual key code is down. */
#include <X11/Xlib.h>
#include <X11/keysym.h>

static Display *display;

static KeySym keysym_of(long vk)
{
    if (vk >= 'A' && vk <= 'Z') return XK_a + (vk - 'A');
    if (vk >= '0' && vk <= '9') return XK_0 + (vk - '0');
    if (vk >= 0x70 && vk <= 0x7B) return XK_F1 + (vk - 0x70);
    switch (vk) {
    case 0x5B: return XK_Super_L;
    case 0x5C: return XK_Super_R;
    case 0x12: return XK_Alt_L;
    case 0x5D: return XK_Menu;
    }
    return NoSymbol;
}

int GetAsyncKeyState(int vk)
{
    char keys[32];
    KeyCode code;
    KeySym sym = keysym_of(vk);
    if (!display) display = XOpenDisplay(NULL);
    if (!display || sym == NoSymbol) return 0;
    code = XKeysymToKeycode(display, sym);
    if (!code) return 0;
    XQueryKeymap(display, keys);
    return (keys[code / 8] >> (code % 8)) & 1 ? 0x8000 : 0;
}
