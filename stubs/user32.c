/* Stand-in for user32's SystemParametersInfoA, the one function of Windows' user32.dll that 004's
 * Wallpaper.Change calls; this machine has no Windows desktop. The desktop's wallpaper is kept in
 * $HOME/.user32-wallpaper. */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>

#define SPI_SETDESKWALLPAPER 20

int32_t SystemParametersInfoA(int32_t uAction, int32_t uParam, const char *lpvParam, int32_t fuWinIni)
{
    char path[4096];
    const char *home = getenv("HOME");
    FILE *f;
    (void)uParam;
    (void)fuWinIni;
    if (uAction != SPI_SETDESKWALLPAPER || !lpvParam)
        return 0;
    snprintf(path, sizeof path, "%s/.user32-wallpaper", home ? home : ".");
    f = fopen(path, "w");
    if (!f)
        return 0;
    fprintf(f, "%s\n", lpvParam);
    fclose(f);
    return 1;
}
