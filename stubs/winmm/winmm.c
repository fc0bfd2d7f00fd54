/* Stand-in for the joystick part of Windows' winmm.dll (a device this machine lacks).
 * Mono loads it as libwinmm.so for Declare ... Lib "winmm.dll" when it lies on LD_LIBRARY_PATH.
 * joyGetPos reads "x y z [buttons]" from the text file named by VELSADEX_JOYSTICK and returns 0;
 * without that file it returns 167 (JOYERR_UNPLUGGED), as winmm does for a joystick not plugged in. */
#include <stdio.h>
#include <stdlib.h>

typedef struct { unsigned int wXpos, wYpos, wZpos, wButtons; } JOYINFO;

unsigned int joyGetPos(unsigned int id, JOYINFO *info)
{
    const char *path = getenv("VELSADEX_JOYSTICK");
    FILE *f = path ? fopen(path, "r") : NULL;
    unsigned int x = 0, y = 0, z = 0, b = 0;
    int n;
    (void)id;
    if (!f) return 167;
    n = fscanf(f, "%u %u %u %u", &x, &y, &z, &b);
    fclose(f);
    if (n < 3) return 167;
    info->wXpos = x; info->wYpos = y; info->wZpos = z; info->wButtons = n > 3 ? b : 0;
    return 0;
}
