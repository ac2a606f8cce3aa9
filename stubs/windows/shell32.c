/*
 * Stand-in for the Windows shell32.dll call ShellExecuteA (module
 * ShellExecute: the documents that PRINT writes, web pages, folders).
 * "open" hands the address, file or folder to the desktop's opener
 * (xdg-open) and does not wait for it. A file path is read as Windows
 * writes it: backslashes become slashes. Answers as Windows does: a value
 * above 32 on success; 2 when the file is not there, 3 when its folder is
 * not, 31 when no opener (or no other verb) is available.
 * Mono reaches it through the dllmap lines of app.config. Types follow the
 * program's Declare (VB Integer = int, String = char *).
 */
#include <ctype.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>
#include <sys/stat.h>
#include <sys/wait.h>

#define SE_ERR_FNF 2
#define SE_ERR_PNF 3
#define SE_ERR_NOASSOC 31

/* "scheme:" of two characters or more (a drive letter "C:" is a path). */
static int is_address(const char *s)
{
    const char *p = s;
    if (!isalpha((unsigned char)*p)) return 0;
    while (isalnum((unsigned char)*p) || *p == '+' || *p == '-' || *p == '.') p++;
    return *p == ':' && p - s >= 2;
}

static int find_opener(char *out, size_t size)
{
    const char *path = getenv("PATH");
    while (path && *path) {
        const char *end = strchr(path, ':');
        size_t len = end ? (size_t)(end - path) : strlen(path);
        if (len > 0 && len + sizeof "/xdg-open" < size) {
            memcpy(out, path, len);
            strcpy(out + len, "/xdg-open");
            if (access(out, X_OK) == 0) return 1;
        }
        path = end ? end + 1 : NULL;
    }
    return 0;
}

int ShellExecuteA(int hwnd, const char *lpOperation, const char *lpFile,
                  const char *lpParameters, const char *lpDirectory, int nShowCmd)
{
    char target[4096], opener[4096];
    char *argv[3];
    struct stat st;
    pid_t pid;

    if (lpOperation && lpOperation[0] && strcasecmp(lpOperation, "open") != 0)
        return SE_ERR_NOASSOC;
    if (lpFile == NULL || lpFile[0] == '\0') return SE_ERR_FNF;
    strncpy(target, lpFile, sizeof target - 1);
    target[sizeof target - 1] = '\0';

    if (!is_address(target)) {
        char *p;
        for (p = target; *p; p++)
            if (*p == '\\') *p = '/';
        if (stat(target, &st) != 0) {
            char folder[4096];
            strcpy(folder, target);
            p = strrchr(folder, '/');
            if (p && p != folder) {
                *p = '\0';
                if (stat(folder, &st) != 0) return SE_ERR_PNF;
            }
            return SE_ERR_FNF;
        }
    }
    if (!find_opener(opener, sizeof opener)) return SE_ERR_NOASSOC;

    argv[0] = opener;
    argv[1] = target;
    argv[2] = NULL;
    pid = fork();
    if (pid < 0) return SE_ERR_NOASSOC;
    if (pid == 0) {
        /* The opener runs in its own session; this child ends at once. */
        setsid();
        if (fork() == 0) {
            execv(opener, argv);
            _exit(127);
        }
        _exit(0);
    }
    waitpid(pid, NULL, 0);
    return 42;
}
