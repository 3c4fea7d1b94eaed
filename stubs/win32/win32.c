/*
 * STAND-IN for the few Windows DLL calls (KERNEL32, comdlg32, user32) that the programs make; the
 * Windows DLLs can't be had here. Built into libwin32.so and reached through each program's dllmap.
 */
#include <spawn.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <unistd.h>

extern char **environ;

/* Splits a Windows command line into words; double quotes group a word. */
static int split_words(char *line, char **argv, int max)
{
    int argc = 0;
    char *out = line;
    while (*line && argc < max - 1) {
        int quoted = 0;
        while (*line == ' ' || *line == '\t')
            line++;
        if (!*line)
            break;
        argv[argc++] = out;
        for (; *line && (quoted || (*line != ' ' && *line != '\t')); line++) {
            if (*line == '"')
                quoted = !quoted;
            else
                *out++ = *line;
        }
        if (*line)
            line++;
        *out++ = 0;
    }
    argv[argc] = NULL;
    return argc;
}

static int runnable(const char *file)
{
    struct stat st;
    return stat(file, &st) == 0 && S_ISREG(st.st_mode) && access(file, X_OK) == 0;
}

/* Finds the program on PATH as the shell would; 0 when there is none. */
static int find_program(const char *name, char *out, size_t size)
{
    const char *path = getenv("PATH");
    if (strchr(name, '/')) {
        strncpy(out, name, size - 1);
        out[size - 1] = 0;
        return runnable(out);
    }
    while (path && *path) {
        size_t n = strcspn(path, ":");
        if (n + strlen(name) + 2 <= size) {
            memcpy(out, path, n);
            out[n] = '/';
            strcpy(out + n + 1, name);
            if (runnable(out))
                return 1;
        }
        path += n + (path[n] == ':');
    }
    return 0;
}

/* Starts the command line without waiting for it: above 31 when it started, else 0 or 2. */
unsigned int WinExec(const char *cmdLine, unsigned int cmdShow)
{
    char *line, *argv[64], program[4096];
    pid_t pid;
    int started;
    (void)cmdShow;
    if (!cmdLine || !(line = strdup(cmdLine)))
        return 0;
    if (split_words(line, argv, 64) == 0 || !find_program(argv[0], program, sizeof program)) {
        free(line);
        return 2; /* ERROR_FILE_NOT_FOUND */
    }
    started = posix_spawn(&pid, program, NULL, NULL, argv, environ) == 0;
    free(line);
    return started ? 33 : 0;
}

/* KERNEL32's lstrlenA: the characters before the terminator. */
int lstrlenA(const char *s)
{
    return s ? (int)strlen(s) : 0;
}

/* comdlg32's OPENFILENAME, as ComDlg.vb lays it out (32-bit handles, string pointers). */
typedef struct OPENFILENAME {
    int32_t lStructSize, hwndOwner, hInstance;
    char *lpstrFilter, *lpstrCustomFilter;
    int32_t nMaxCustFilter, nFilterIndex;
    char *lpstrFile;
    int32_t nMaxFile;
    char *lpstrFileTitle;
    int32_t nMaxFileTitle;
    char *lpstrInitialDir, *lpstrTitle;
    int32_t nFlags;
    int16_t nFileOffset, nFileExtension;
    char *lpstrDefExt;
    int32_t lCustData, lpfnHook, lpTemplateName;
} OPENFILENAME;

/*
 * comdlg32's GetOpenFileNameA has no dialog here: it writes its title to the terminal and reads
 * the chosen path from standard input, one line, byte by byte so that nothing past it is taken.
 * An empty line or the end of input is a cancel; a structure of another size is refused.
 */
int GetOpenFileNameA(OPENFILENAME *ofn)
{
    char path[4096];
    size_t n = 0;
    const char *title;
    if (ofn->lStructSize != (int32_t)sizeof *ofn)
        return 0; /* CDERR_STRUCTSIZE */
    printf("%s: ", ofn->lpstrTitle && *ofn->lpstrTitle ? ofn->lpstrTitle : "Open");
    fflush(stdout);
    while (n < sizeof path - 1 && read(0, path + n, 1) == 1 && path[n] != '\n')
        n++;
    while (n > 0 && path[n - 1] == '\r')
        n--;
    path[n] = 0;
    if (n == 0 || !ofn->lpstrFile || ofn->nMaxFile <= 0)
        return 0;
    snprintf(ofn->lpstrFile, (size_t)ofn->nMaxFile, "%s", path);
    title = strrchr(path, '/') ? strrchr(path, '/') + 1 : path;
    if (ofn->lpstrFileTitle && ofn->nMaxFileTitle > 0)
        snprintf(ofn->lpstrFileTitle, (size_t)ofn->nMaxFileTitle, "%s", title);
    return 1;
}

static int32_t foreground;

/* user32's SetForegroundWindow keeps the window it is given; GetForegroundWindow gives it back. */
int32_t SetForegroundWindow(int32_t hwnd)
{
    foreground = hwnd;
    return 1;
}

int32_t GetForegroundWindow(void)
{
    return foreground;
}
