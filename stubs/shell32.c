/* Stand-in for Windows' shell32, not part of PrintDaemon: built by stubs/host.sh to
 * libshell32.so, which Mono finds on LD_LIBRARY_PATH for WinUtil.SHGetFolderPath. It answers the
 * local application-data folder (CSIDL_LOCAL_APPDATA) of the user running it, as Mono places it:
 * $XDG_DATA_HOME, else ~/.local/share. */
#include <stdio.h>
#include <stdlib.h>

#define CSIDL_LOCAL_APPDATA 0x1C
#define MAX_PATH 260

int SHGetFolderPath(void *owner, int folder, void *token, int flags, char *path)
{
    const char *xdg = getenv("XDG_DATA_HOME");
    path[0] = 0;
    if (folder != CSIDL_LOCAL_APPDATA)
        return (int)0x80070057; /* E_INVALIDARG */
    if (xdg && *xdg)
        snprintf(path, MAX_PATH, "%s", xdg);
    else
        snprintf(path, MAX_PATH, "%s/.local/share", getenv("HOME"));
    return 0;
}
