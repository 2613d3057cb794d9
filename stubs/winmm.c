/* Stand-in for winmm.dll's PlaySound (Form1's SoundClass), built as libwinmm.so, which Mono
 * loads for Lib "winmm.dll" through LD_LIBRARY_PATH. There is no sound device: it reports on
 * stderr whether it found the file (reading "\" as "/") and returns nonzero when it did. */
#include <stdio.h>
#include <string.h>
#include <unistd.h>

int PlaySound(const char *name, int hmod, int flags)
{
    char path[4096];
    size_t i;
    int found;

    strncpy(path, name, sizeof path - 1);
    path[sizeof path - 1] = 0;
    for (i = 0; path[i]; i++)
        if (path[i] == '\\')
            path[i] = '/';
    found = access(path, R_OK) == 0;
    fprintf(stderr, "winmm stand-in: PlaySound %s %s\n", found ? "found" : "did not find", path);
    return found;
}
