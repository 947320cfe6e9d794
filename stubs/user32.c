/*
 * Stand-in for Windows' user32.dll, for running Rodali under Mono on Linux, where there is no
 * user32 and no Windows windows. Build it as libuser32.so (see the README); Mono loads it for
 * "user32.dll" when its folder is on LD_LIBRARY_PATH.
 *
 * It plays the keyboard: keybd_event hands each key to the installed low-level keyboard hook, as
 * Windows does, and unless the hook swallows the key, records it as down or up for the key-state
 * functions. The window functions answer as for no window.
 */
#include <stdint.h>

typedef intptr_t (*HOOKPROC)(int nCode, intptr_t wParam, intptr_t lParam);

typedef struct {
    uint32_t vkCode, scanCode, flags, time;
    uintptr_t dwExtraInfo;
} KBDLLHOOKSTRUCT;

#define WH_KEYBOARD_LL 13
#define KEYEVENTF_KEYUP 2
#define LLKHF_UP 0x80

static HOOKPROC hook;
static unsigned char down[256], toggled[256];

/* The generic Shift, Control and Alt keys (16, 17, 18) are held when either side is. */
static int held(int vk)
{
    vk &= 0xff;
    if (vk >= 16 && vk <= 18)
        return down[vk] || down[160 + 2 * (vk - 16)] || down[161 + 2 * (vk - 16)];
    return down[vk];
}

intptr_t SetWindowsHookExA(int idHook, HOOKPROC lpfn, void *hMod, uint32_t dwThreadId)
{
    if (idHook != WH_KEYBOARD_LL)
        return 0;
    hook = lpfn;
    return 1;
}

intptr_t CallNextHookEx(intptr_t hhk, int nCode, intptr_t wParam, intptr_t lParam)
{
    return 0;
}

short GetAsyncKeyState(int vKey)
{
    return held(vKey) ? (short)0x8000 : 0;
}

/* The high bit tells that the key is down, the low bit that it is toggled (Caps Lock on). */
short GetKeyState(int nVirtKey)
{
    return (short)((held(nVirtKey) ? 0x8000 : 0) | toggled[nVirtKey & 0xff]);
}

void keybd_event(uint8_t bVk, uint8_t bScan, uint32_t dwFlags, uintptr_t dwExtraInfo)
{
    int up = (dwFlags & KEYEVENTF_KEYUP) != 0;
    int alt = held(18) || bVk == 18 || bVk == 164 || bVk == 165;
    /* WM_KEYDOWN 0x100, WM_KEYUP 0x101; WM_SYSKEYDOWN 0x104, WM_SYSKEYUP 0x105 while Alt is held. */
    intptr_t message = (alt ? 0x104 : 0x100) + up;
    KBDLLHOOKSTRUCT key = { bVk, bScan, up ? LLKHF_UP : 0, 0, dwExtraInfo };
    if (hook && hook(0, message, (intptr_t)&key) != 0)
        return;
    if (!up && !down[bVk])
        toggled[bVk] ^= 1;
    down[bVk] = !up;
}

int IsWindowVisible(int hWnd) { return 0; }
int GetWindow(int hWnd, int uCmd) { return 0; }
int GetWindowLongA(int hWnd, int nIndex) { return 0; }
int GetParent(int hWnd) { return 0; }
int SetForegroundWindow(void *hWnd) { return 0; }
