/* Shared by the shell32 and comdlg32 stand-ins: the choosers are handed on to the Debian
 * package zenity. */
#include <stdio.h>
#include <string.h>
#include <sys/wait.h>
#include <unistd.h>

/* Runs zenity with args (args[0] is "zenity") and copies the path it prints into out, cut to
 * size - 1 bytes at the start of a UTF-8 character, so that Mono reads it back whole. Returns 1
 * when a path was chosen, 0 when the chooser was cancelled. */
static int choose(char *const args[], char *out, size_t size)
{
    char path[4096] = "";
    size_t n;
    int fd[2], status = 1;
    pid_t pid;
    FILE *f;

    if (pipe(fd) != 0)
        return 0;
    if ((pid = fork()) == 0) {
        dup2(fd[1], 1);
        close(fd[0]);
        close(fd[1]);
        execvp(args[0], args);
        _exit(127);
    }
    close(fd[1]);
    f = fdopen(fd[0], "r");
    if (!fgets(path, sizeof path, f))
        path[0] = 0;
    fclose(f);
    if (pid > 0)
        waitpid(pid, &status, 0);
    path[strcspn(path, "\n")] = 0;
    if (!WIFEXITED(status) || WEXITSTATUS(status) != 0 || !path[0])
        return 0;
    n = strlen(path);
    if (n > size - 1)
        for (n = size - 1; n > 0 && ((unsigned char)path[n] & 0xC0) == 0x80; n--)
            ;
    memcpy(out, path, n);
    out[n] = 0;
    return 1;
}
