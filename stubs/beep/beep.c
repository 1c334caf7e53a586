/* Stand-in for the Windows speaker call Beep in Kernel32, which Tools.Beep2 declares.
   DorraTia.dll.config maps Kernel32 to this library under Mono. There is no PC speaker here:
   the tone is written to standard error and the call takes as long as the tone would. */
#include <stdio.h>
#include <unistd.h>

int Beep(int freq, int duration)
{
    fprintf(stderr, "Beep: %d Hz, %d ms\n", freq, duration);
    if (duration > 0)
        usleep((useconds_t)duration * 1000);
    return 1;
}
