/* Stands in for ShellExecuteA of the Windows library shell32 that the code declares (Common.Declare PDMDeclare: ShellExecute,
   which opens a file in the program the system binds to its type); Mono finds this library as libshell32.so beside
   the program. Hands the file to the system's opener, xdg-open, and answers as ShellExecute does: above 32 when the
   opener started, 2 (file not found) or 31 (no program for it) when not. */
#include <pthread.h>
#include <spawn.h>
#include <sys/wait.h>
#include <unistd.h>

extern char **environ;

/* reaps the opener when it ends, so it leaves no zombie */
static void *reap(void *pid)
{
    waitpid((pid_t)(long)pid, NULL, 0);
    return NULL;
}

int ShellExecuteA(int hwnd, const char *op, const char *file, const char *params, const char *dir, int show)
{
    char name[1024], *argv[] = {"xdg-open", name, NULL};
    pthread_t t;
    pid_t pid;
    size_t i;
    /* the file with '\' read as '/', as MONO_IOMAP does for managed paths */
    for (i = 0; file && file[i] && i + 1 < sizeof name; i++) name[i] = file[i] == '\\' ? '/' : file[i];
    name[i] = 0;
    if (!*name || access(name, F_OK) != 0) return 2;
    if (posix_spawnp(&pid, "xdg-open", NULL, NULL, argv, environ) != 0) return 31;
    if (pthread_create(&t, NULL, reap, (void *)(long)pid) == 0) pthread_detach(t);
    return 42;
}
