/* Stands in for the Windows kernel32.dll under Mono: only the entry points the code declares.
   Sleep waits the given milliseconds. */
#include <time.h>

void Sleep(unsigned int ms)
{
    struct timespec t = { ms / 1000, (long)(ms % 1000) * 1000000L };
    while (nanosleep(&t, &t) != 0)
        ;
}
