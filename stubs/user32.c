/* Stand-in for the Windows desktop (user32.dll): SystemParametersInfo records the wallpaper
   path it is handed in ~/.wallpaper and returns success. */
#include <stdio.h>
#include <stdlib.h>

int SystemParametersInfo(int uAction, int uParam, const char *lpvParam, int fuWinIni)
{
    char chemin[4096];
    FILE *f;
    snprintf(chemin, sizeof chemin, "%s/.wallpaper", getenv("HOME"));
    f = fopen(chemin, "w");
    if (f == NULL)
        return 0;
    fprintf(f, "%s\n", lpvParam);
    fclose(f);
    return 1;
}
