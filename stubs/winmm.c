/* Stand-in for winmm.dll (PlaySound), which Linux does not have. It plays no sound: it only
   checks that the file, or with SND_MEMORY the memory image, holds a RIFF/WAVE sound, and
   returns nonzero only then, as PlaySound does when it can play the sound.
   Built as libwinmm.so; Mono finds it for "winmm.dll" through LD_LIBRARY_PATH. */
#include <stdio.h>
#include <string.h>

#define SND_MEMORY 4

static int is_wave(const unsigned char *head)
{
    return memcmp(head, "RIFF", 4) == 0 && memcmp(head + 8, "WAVE", 4) == 0;
}

static int check_sound(const void *sound, int flags)
{
    unsigned char head[12];
    FILE *f;
    size_t n;

    if (sound == NULL)
        return 0;
    if (flags & SND_MEMORY)
        return is_wave((const unsigned char *)sound);
    f = fopen((const char *)sound, "rb");
    if (f == NULL)
        return 0;
    n = fread(head, 1, sizeof head, f);
    fclose(f);
    return n == sizeof head && is_wave(head);
}

int PlaySoundA(const char *name, void *module, int flags)
{
    (void)module;
    return check_sound(name, flags);
}

int PlaySound(const unsigned char *sound, void *module, int flags)
{
    (void)module;
    return check_sound(sound, flags);
}
