/* Stand-in for the phone's CoreDll.dll, built as libCoreDll.so beside the program so that Mono
 * finds it for Declare ... Lib "CoreDll.dll". It holds PlaySound alone and plays nothing: like the
 * phone it answers non-zero when the sound file exists and 0 otherwise. The program hands it a
 * phone path, so backslashes are read as slashes. */
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

int PlaySound(const char *file, void *module, int flags)
{
    char *path;
    char *p;
    int found;

    (void)module;
    (void)flags;
    if (file == NULL)
        return 0;
    path = strdup(file);
    for (p = path; *p; p++)
        if (*p == '\\')
            *p = '/';
    found = access(path, R_OK) == 0;
    free(path);
    return found;
}
