/*
 * Stands in for the Windows DLL winmm.dll, which Mono does not have. Kixforms.dll.config sends the
 * library's PlaySound calls here. It has no sound output, so it never plays: it checks what it can
 * of the request and returns FALSE (0), with errno saying why (ENOENT: no such file or sound,
 * EINVAL: not a WAVE sound, ENOSYS: a WAVE sound this stand-in cannot play).
 */
#include <errno.h>
#include <stdio.h>
#include <string.h>

#define SND_MEMORY   0x00004
#define SND_ALIAS    0x10000
#define SND_FILENAME 0x20000
#define SND_RESOURCE 0x40004

static int wave(const unsigned char *head)
{
    if (memcmp(head, "RIFF", 4) != 0 || memcmp(head + 8, "WAVE", 4) != 0) {
        errno = EINVAL;
        return 0;
    }
    errno = ENOSYS;
    return 0;
}

int PlaySound(const void *sound, int hmod, unsigned flags)
{
    unsigned char head[12];
    FILE *file;
    size_t got;

    (void)hmod;
    if (sound == NULL)
        return 1; /* stops any sound playing: none is */
    if ((flags & SND_RESOURCE) == SND_RESOURCE || ((flags & SND_ALIAS) && !(flags & SND_FILENAME))) {
        errno = ENOENT; /* no modules with sounds, no system sounds registered */
        return 0;
    }
    if (flags & SND_MEMORY)
        return wave(sound);
    file = fopen(sound, "rb");
    if (file == NULL)
        return 0; /* errno from fopen */
    got = fread(head, 1, sizeof head, file);
    fclose(file);
    if (got < sizeof head) {
        errno = EINVAL;
        return 0;
    }
    return wave(head);
}
