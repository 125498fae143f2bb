/*
 * Stand-in for Windows' ShellExecute of a web address, which Mono 6.8 lacks: its
 * Process.Start(url) first tries to run the address as a program, and gives up before it reaches
 * xdg-open (mono/mono#19836). Preloaded into Mono (LD_PRELOAD), this library lets that first try
 * find the address, and runs xdg-open from PATH with it instead: here the browser stand-in
 * beside this file. Only paths that hold "://" are touched.
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <string.h>
#include <sys/stat.h>
#include <unistd.h>

/* The web address that ends a path such as "/work/dir/https://host/page", or NULL. */
static const char *address_in(const char *path)
{
    const char *address = path ? strstr(path, "://") : NULL;
    while (address != NULL && address > path && address[-1] != '/')
        address--;
    return address;
}

int access(const char *path, int mode)
{
    int (*real)(const char *, int) = (int (*)(const char *, int))dlsym(RTLD_NEXT, "access");
    return address_in(path) ? 0 : real(path, mode);
}

int stat(const char *path, struct stat *info)
{
    int (*real)(const char *, struct stat *) = (int (*)(const char *, struct stat *))dlsym(RTLD_NEXT, "stat");
    if (address_in(path) == NULL)
        return real(path, info);
    memset(info, 0, sizeof *info);
    info->st_mode = S_IFREG | 0755;
    return 0;
}

int execve(const char *path, char *const argv[], char *const envp[])
{
    int (*real)(const char *, char *const[], char *const[]) =
        (int (*)(const char *, char *const[], char *const[]))dlsym(RTLD_NEXT, "execve");
    const char *address = address_in(path);
    if (address == NULL)
        return real(path, argv, envp);
    char *const browser[] = {"xdg-open", (char *)address, NULL};
    return execvpe("xdg-open", browser, envp);
}
