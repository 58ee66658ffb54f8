/* Stand-in for Windows sign-in (advapi32.dll LogonUser) under Mono: Mono finds this library as
 * libadvapi32.so for frmLogOn's `Declare Auto Function LogonUser Lib "advapi32.dll"`. It accepts
 * the user:password pairs listed, one per line, in the file named by EDIS_ACCOUNTS, or else in
 * accounts.txt beside this library, and refuses everything else. The domain is not checked. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

static int listed(const char *user, const char *password)
{
    char path[4096], line[1024];
    const char *file = getenv("EDIS_ACCOUNTS");
    if (!file) {
        Dl_info info;
        if (!dladdr((void *)listed, &info)) return 0;
        snprintf(path, sizeof path, "%s", info.dli_fname);
        char *slash = strrchr(path, '/');
        snprintf(slash ? slash + 1 : path, sizeof path - (slash ? slash + 1 - path : 0), "accounts.txt");
        file = path;
    }
    FILE *f = fopen(file, "r");
    if (!f) return 0;
    int ok = 0;
    while (!ok && fgets(line, sizeof line, f)) {
        line[strcspn(line, "\r\n")] = 0;
        char *colon = strchr(line, ':');
        if (!colon) continue;
        *colon = 0;
        ok = user && password && strcmp(line, user) == 0 && strcmp(colon + 1, password) == 0;
    }
    fclose(f);
    return ok;
}

/* Returns nonzero and a nonzero token for a listed account, as the Windows call does. */
int LogonUser(const char *user, const char *domain, const char *password, int type, int provider, void **token)
{
    (void)domain; (void)type; (void)provider;
    *token = listed(user, password) ? (void *)1 : NULL;
    return *token != NULL;
}

/* kernel32.dll CloseHandle, which frmLogOn calls on the token. Mono's config maps kernel32.dll to
 * its own process, where this library's functions are found once LogonUser has loaded it. The
 * token holds nothing, so closing it only reports success for a nonzero handle. */
int CloseHandle(void *handle)
{
    return handle != NULL;
}
