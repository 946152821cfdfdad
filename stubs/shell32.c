/* Stand-in for the Windows shell32.dll under Mono: only ShellExecuteA, which MoShell declares.
 * It prints one line naming the operation and the target to standard error, so the request is
 * seen where no desktop is, and hands the target to xdg-open where the machine has it. '\' in a
 * path is taken as '/'. */
#include <spawn.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

extern char **environ;

int ShellExecuteA(int hwnd, const char *operation, const char *file, const char *parameters,
                  const char *directory, int show)
{
    char *target = strdup(file ? file : "");
    char *argv[] = { "xdg-open", target, NULL };
    pid_t pid;
    int ok;

    if (strstr(target, "://") == NULL)
        for (char *c = target; *c; c++)
            if (*c == '\\') *c = '/';
    fprintf(stderr, "ShellExecuteA: %s %s\n", operation ? operation : "open", target);
    fflush(stderr);
    ok = posix_spawnp(&pid, "xdg-open", NULL, NULL, argv, environ) == 0;
    free(target);
    /* Above 32 means success, as on Windows; 31 is "no application is associated". */
    return ok ? 42 : 31;
}
