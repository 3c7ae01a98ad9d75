/* Stand-in for the two Windows calls the program makes, which Mono can't load here: winmm.dll's
   PlaySound and user32's MoveWindow, built as libwinapi.so, to which src/App.config maps both. They
   play and move nothing: PlaySound names the sound on stderr, and both report success. */
#include <stdio.h>

int PlaySound(const char *sound, int module, int flags)
{
    fprintf(stderr, "PlaySound stand-in: %s\n", sound);
    return 1;
}

int MoveWindow(void *window, int x, int y, int width, int height, int repaint)
{
    return 1;
}
