/*
 * Stands in for the Windows DLL user32.dll, which Mono does not have. Kixforms.dll.config sends
 * only the library's GetKeyState and SetParent calls here; Mono keeps answering the other user32
 * calls itself.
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
