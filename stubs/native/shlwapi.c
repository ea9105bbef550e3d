/* Stand-in for the Windows shlwapi.dll, built by the build as libshlwapi.so beside the programs
   that call it. Linux has no system attribute for a folder. */
#include <sys/stat.h>

/* Nonzero when the path is an existing folder, 0 otherwise. */
long PathMakeSystemFolderA(const char *path)
{
    struct stat st;
    return stat(path, &st) == 0 && S_ISDIR(st.st_mode);
}
