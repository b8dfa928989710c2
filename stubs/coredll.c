/* Stand-in for the handheld's coredll.dll (Windows CE), built to libcoredll.so by run.sh.
 * The programs call only PlaySound(name, module, flags). It plays nothing: it turns the name's
 * backslashes into slashes, writes "PlaySound <name>" to stderr and returns 1 where that file
 * exists, else 0. */
#include <stdio.h>
#include <string.h>
#include <unistd.h>

int PlaySound(const char *name, void *module, int flags)
{
    char path[4096];
    size_t i;
    (void)module;
    (void)flags;
    if (name == NULL)
        return 0;
    strncpy(path, name, sizeof path - 1);
    path[sizeof path - 1] = '\0';
    for (i = 0; path[i] != '\0'; i++)
        if (path[i] == '\\')
            path[i] = '/';
    fprintf(stderr, "PlaySound %s\n", path);
    return access(path, F_OK) == 0 ? 1 : 0;
}
