/*
 * Stands in for the Windows DLL user32.dll, which Mono does not have. Kixforms.dll.config sends
 * the library's GetKeyState, SetParent and SendMessageA calls here.
 */
#include <errno.h>
#include <stddef.h>

/* Windows sets the high bit while the key is down and the low bit while it is toggled on. There is
   no Windows key state here, so every key reads 0: up and not toggled. */
short GetKeyState(int nVirtKey)
{
    (void)nVirtKey;
    return 0;
}

/* Windows gives back the previous parent window, or NULL when it fails. The handles Mono passes
   are its own X11 windows, which this stand-in cannot move: it changes nothing and says so, NULL
   with errno ENOSYS. */
void *SetParent(void *hWndChild, void *hWndNewParent)
{
    (void)hWndChild;
    (void)hWndNewParent;
    errno = ENOSYS;
    return NULL;
}

#define WM_SETREDRAW 0x000B

/* The library declares wParam and lParam as 32-bit numbers. Mono draws its own X11 windows, so
   WM_SETREDRAW cannot hold their drawing: it gives 0, as Windows does once the message is handled,
   and the caller's Invalidate repaints. Any other message this stand-in cannot carry out: it
   changes nothing and says so, 0 with errno ENOSYS. */
int SendMessageA(void *hWnd, unsigned int Msg, int wParam, int lParam)
{
    (void)hWnd;
    (void)wParam;
    (void)lParam;
    if (Msg == WM_SETREDRAW)
        return 0;
    errno = ENOSYS;
    return 0;
}
