/* STAND-IN: replaces the two calls of Windows' user32.dll that the UI declares (ModulePublic.vb:
 * GetWindowRect and SetWindowPos, used by spustitAplikaci to centre an editor's window on the main
 * window). user32 is a Windows DLL and is not here. Mono loads this library for "user32.dll" and
 * "user32": the build compiles it with gcc to libuser32.so beside UI.exe. There are no Windows
 * window handles here (a child process's MainWindowHandle is 0), so GetWindowRect fails as it does
 * on Windows for a null handle, and SetWindowPos moves no window. */
#include <string.h>

typedef struct { int left, top, right, bottom; } RECT;

int GetWindowRect(int hwnd, RECT *rect)
{
    (void)hwnd;
    memset(rect, 0, sizeof *rect);
    return 0;
}

int SetWindowPos(void *hwnd, void *after, int x, int y, int cx, int cy, unsigned flags)
{
    (void)hwnd; (void)after; (void)x; (void)y; (void)cx; (void)cy; (void)flags;
    return 0;
}
