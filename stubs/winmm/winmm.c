/* Stand-in for the Windows library winmm, for Mono on Linux (see README.md): PlaySound, which
 * Mach3.SystemSound calls when Mach3 connects or disconnects. These machines have no sound
 * device, so it plays nothing and answers FALSE, as PlaySound does when no sound can be played.
 * Mono loads it as libwinmm.so beside the program. */
int PlaySound(const char *sound, void *module, unsigned int flags)
{
    (void)sound; (void)module; (void)flags;
    return 0;
}
