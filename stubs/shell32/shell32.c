/* Stand-in for the Windows shell32.dll under Mono (libshell32.so): ShellExecuteA, with which the
 * programs open a file (help PDF, CSV, exported text) in the program the desktop associates with it.
 * Here the desktop's opener xdg-open is started for the file, without waiting for it; where no
 * xdg-open is installed nothing is opened. Backslashes in the path are read as '/' (as MONO_IOMAP
 * does for the managed side). Returns > 32 on success like ShellExecute, else an error code:
 * 2 (file not found) or 31 (no association: no opener). */
#include <stdlib.h>
#include <string.h>
#include <unistd.h>
#include <sys/stat.h>
#include <sys/wait.h>

#define SE_ERR_FNF 2
#define SE_ERR_NOASSOC 31

static int has_opener(void)
{
    const char *path = getenv("PATH");
    char buf[4096];
    if (!path) return 0;
    while (*path) {
        size_t n = strcspn(path, ":");
        if (n > 0 && n < sizeof(buf) - 10) {
            memcpy(buf, path, n);
            strcpy(buf + n, "/xdg-open");
            if (access(buf, X_OK) == 0) return 1;
        }
        path += n;
        if (*path == ':') path++;
    }
    return 0;
}

int ShellExecuteA(int hwnd, const char *operation, const char *file, const char *parameters,
                  const char *directory, int showCmd)
{
    char *name;
    struct stat st;
    pid_t pid;
    (void)hwnd; (void)operation; (void)parameters; (void)showCmd;
    if (!file || !*file) return SE_ERR_FNF;
    name = malloc(strlen(file) + (directory ? strlen(directory) : 0) + 2);
    if (directory && *directory && file[0] != '/' && file[0] != '\\')
        strcat(strcat(strcpy(name, directory), "/"), file);
    else
        strcpy(name, file);
    for (char *p = name; *p; p++) if (*p == '\\') *p = '/';
    if (stat(name, &st) != 0) { free(name); return SE_ERR_FNF; }
    if (!has_opener()) { free(name); return SE_ERR_NOASSOC; }
    pid = fork();
    if (pid == 0) {
        /* The grandchild runs xdg-open, so no zombie is left behind. */
        if (fork() == 0) { execlp("xdg-open", "xdg-open", name, (char *)NULL); _exit(127); }
        _exit(0);
    }
    if (pid > 0) waitpid(pid, NULL, 0);
    free(name);
    return pid > 0 ? 42 : SE_ERR_NOASSOC;
}
