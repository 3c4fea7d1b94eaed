/*
 * STAND-IN for the few Windows DLL calls (KERNEL32, comdlg32, user32) that the programs make; the
 * Windows DLLs can't be had here. Built into libwin32.so and reached through each program's dllmap.
 */
#include <spawn.h>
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
