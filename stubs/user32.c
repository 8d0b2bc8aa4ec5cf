/* Stand-in for Windows' user32.dll, which is not to be had off Windows: only the
   SystemParametersInfo that Module1 declares, and of it only SPI_SCREENSAVERRUNNING.
   The build compiles it to libuser32.so beside MyScreenSaver.exe, where Mono's
   DllImport("user32") finds it. */
#define SPI_SCREENSAVERRUNNING 97

static int running;

int SystemParametersInfo(int uAction, int uParam, int *pvParam, int fuWinIni)
{
    if (uAction != SPI_SCREENSAVERRUNNING)
        return 0;
    if (pvParam)
        *pvParam = running;
    running = uParam;
    return 1;
}
