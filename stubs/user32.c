/* Stand-in for the Windows user32 function that ZapDropbox calls, built as libuser32.so beside
   the exe: SystemParametersInfo. Action 20 (SPI_SETDESKWALLPAPER) hands the desktop a picture;
   here it prints one line naming that picture on standard output. */
#include <stdio.h>

int SystemParametersInfo(int action, int param, const char *value, int winini) {
    if (action == 20) {
        printf("wallpaper: %s\n", value ? value : "");
        fflush(stdout);
    }
    return 1;
}
