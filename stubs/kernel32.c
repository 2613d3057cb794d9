/* Stand-in for the two kernel32.dll functions that Form1 declares, built as libkernel32.so,
 * which Mono loads for Lib "kernel32" through LD_LIBRARY_PATH. Windows paths are read with
 * "\" as "/". */
#include <stdint.h>
#include <string.h>
#include <sys/statvfs.h>
#include <time.h>

/* Sleep (DWORD dwMilliseconds), declared with a 32-bit Integer. */
void Sleep(uint32_t milliseconds)
{
    struct timespec wait = { milliseconds / 1000, (milliseconds % 1000) * 1000000L };
    nanosleep(&wait, NULL);
}

/* Fills the byte counts of the volume that holds dir and returns a nonzero BOOL (32 bits); 0 when
 * the path can't be read. */
int GetDiskFreeSpaceExA(const char *dir, int64_t *availableToCaller, int64_t *total, int64_t *totalFree)
{
    char path[4096];
    struct statvfs volume;
    size_t i;

    strncpy(path, dir, sizeof path - 1);
    path[sizeof path - 1] = 0;
    for (i = 0; path[i]; i++)
        if (path[i] == '\\')
            path[i] = '/';
    if (statvfs(path, &volume) != 0)
        return 0;
    *availableToCaller = (int64_t)volume.f_bavail * volume.f_frsize;
    *total = (int64_t)volume.f_blocks * volume.f_frsize;
    *totalFree = (int64_t)volume.f_bfree * volume.f_frsize;
    return 1;
}
