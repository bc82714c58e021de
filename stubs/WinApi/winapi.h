/* Stands in for the Windows SDK declarations shared by the Windows-DLL stand-ins (one lib<dll>.so per <dll>.c). */
#ifndef WINAPI_STANDIN_H
#define WINAPI_STANDIN_H

#include <errno.h>
#include <stdint.h>

typedef int32_t BOOL;
typedef uint32_t DWORD;
/* Handles travel as 32-bit values (the Visual Basic callers declare them As Integer); results are returned
   sign-extended to the full register, so callers declaring IntPtr read them too. */
typedef int32_t HANDLE;
typedef intptr_t HANDLE_RESULT;

/* Marks what a library exports (everything else is hidden). */
#define WINAPI __attribute__((visibility("default")))
#define TRUE 1
#define FALSE 0
#define INVALID_HANDLE_VALUE (-1)

#define ERROR_SUCCESS 0
#define ERROR_FILE_NOT_FOUND 2
#define ERROR_PATH_NOT_FOUND 3
#define ERROR_ACCESS_DENIED 5
#define ERROR_INVALID_HANDLE 6
#define ERROR_NOT_ENOUGH_MEMORY 8
#define ERROR_INVALID_PARAMETER 87
#define ERROR_BROKEN_PIPE 109
#define ERROR_BUFFER_OVERFLOW 111
#define ERROR_SEM_TIMEOUT 121
#define ERROR_INSUFFICIENT_BUFFER 122
#define ERROR_INVALID_NAME 123
#define ERROR_ALREADY_EXISTS 183
#define ERROR_ENVVAR_NOT_FOUND 203
#define ERROR_PIPE_BUSY 231
#define ERROR_MORE_DATA 234
#define ERROR_NOT_OWNER 288
#define ERROR_MR_MID_NOT_FOUND 317
#define ERROR_PIPE_CONNECTED 535
#define ERROR_PIPE_LISTENING 536
#define ERROR_INVALID_FLAGS 1004

/* The calling thread's last error. Mono reads errno after every call declared SetLastError (every Visual
   Basic Declare is), so the code is kept there too; set it last, after any other library call. */
extern WINAPI __thread DWORD winapi_last_error;
static inline void winapi_set_last_error(DWORD code)
{
    winapi_last_error = code;
    errno = (int)code;
}

/* A Windows path as the file system here takes it: backslashes become slashes. */
static inline int winapi_path(const char *in, char *out, unsigned long size)
{
    unsigned long n = 0;
    for (; in && in[n] && n + 1 < size; n++) out[n] = in[n] == '\\' ? '/' : in[n];
    if (size) out[n] = 0;
    return in && !in[n] && n > 0 ? 0 : -1;
}

#endif
