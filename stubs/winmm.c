/*
 * Stands in for the Windows DLL winmm.dll, which Mono does not have. Kixforms.dll.config sends the
 * library's PlaySound calls here. There is no sound output, so it never plays: it returns FALSE
 * (0), with errno ENOENT for a file, resource or system sound it cannot find, and ENOSYS for a
 * sound that exists but cannot be played here.
 */
#include <errno.h>
#include <stdio.h>

#define SND_MEMORY   0x00004
#define SND_ALIAS    0x10000
#define SND_FILENAME 0x20000
#define SND_RESOURCE 0x40004

int PlaySound(const void *sound, int hmod, unsigned flags)
{
    FILE *file;

    (void)hmod;
    if (sound == NULL)
        return 1; /* stops any sound playing: none is */
    if ((flags & SND_RESOURCE) == SND_RESOURCE || ((flags & SND_ALIAS) && !(flags & SND_FILENAME))) {
        errno = ENOENT; /* no modules with sounds, no system sounds registered */
        return 0;
    }
    if (!(flags & SND_MEMORY)) {
        file = fopen(sound, "rb");
        if (file == NULL)
            return 0; /* errno from fopen */
        fclose(file);
    }
    errno = ENOSYS;
    return 0;
}
