/* Stand-in for the Windows kernel32.dll, built by the build as libkernel32.so beside the programs
   that call it. Only the functions that the programs call. */
#include <string.h>
#include <sys/stat.h>
#include <unistd.h>

/* Writes the long form of an existing path (on Linux, the path itself) into the buffer and
   returns its length; 0 for a path that does not exist. */
int GetLongPathNameA(const char *shortPath, char *longPath, int size)
{
    struct stat st;
    int length;
    if (shortPath == NULL || stat(shortPath, &st) != 0)
        return 0;
    length = (int)strlen(shortPath);
    if (length >= size)
        return length + 1; /* the buffer is too small: the size it needs */
    memcpy(longPath, shortPath, length + 1);
    return length;
}

/* Deletes the file; nonzero on success. */
long DeleteFileA(const char *fileName)
{
    return unlink(fileName) == 0;
}
