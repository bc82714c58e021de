/* Stands in for shell32.dll: ShellExecute finds the file but no program is registered here to open it. */
#include "winapi.h"

#include <limits.h>
#include <string.h>
#include <sys/stat.h>

#define SE_ERR_FNF 2
#define SE_ERR_NOASSOC 31

/* Answers SE_ERR_FNF for a file that is not there, else SE_ERR_NOASSOC (values below 32 are failures). */
WINAPI intptr_t ShellExecuteA(intptr_t window, const char *operation, const char *file, const char *parameters,
                              const char *directory, int show)
{
    (void)window; (void)operation; (void)parameters; (void)directory; (void)show;
    char path[PATH_MAX];
    struct stat st;
    if (!file || (!strstr(file, "://") && (winapi_path(file, path, sizeof path) || stat(path, &st)))) {
        winapi_set_last_error(ERROR_FILE_NOT_FOUND);
        return SE_ERR_FNF;
    }
    return SE_ERR_NOASSOC;
}
