/* Stand-in for winmm.dll's timeGetTime, which Mono cannot load: built as libwinmm.so it is found
 * for "winmm.dll" on LD_LIBRARY_PATH. Milliseconds from CLOCK_MONOTONIC. */
#include <time.h>

unsigned int timeGetTime(void)
{
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    return (unsigned int)(t.tv_sec * 1000u + t.tv_nsec / 1000000u);
}
