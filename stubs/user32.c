/* Stand-in for Windows' user32.dll, which Form1.SendCtrlV calls (GetForegroundWindow,
   SetForegroundWindow, keybd_event). It is not a keyboard or window manager: it only lets
   Form1 run off Windows, and writes each key event to standard error.
   Built as libuser32.so by start.sh and test.sh; Mono finds it through LD_LIBRARY_PATH. */
#include <stdint.h>
#include <stdio.h>

void *GetForegroundWindow(void) { return (void *)1; }

int SetForegroundWindow(void *hWnd) { return hWnd != NULL; }

void keybd_event(uint8_t bVk, uint8_t bScan, uint32_t dwFlags, uint32_t dwExtraInfo)
{
    fprintf(stderr, "keybd_event: key 0x%02X %s\n", bVk, (dwFlags & 2) ? "up" : "down");
}
