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
#define ERROR_ACCESS_DENIED 5
#define ERROR_INVALID_HANDLE 6
#define ERROR_NOT_ENOUGH_MEMORY 8
#define ERROR_BROKEN_PIPE 109
#define ERROR_SEM_TIMEOUT 121
#define ERROR_INVALID_NAME 123
#define ERROR_ALREADY_EXISTS 183
#define ERROR_PIPE_BUSY 231
#define ERROR_MORE_DATA 234
#define ERROR_NOT_OWNER 288
#define ERROR_PIPE_CONNECTED 535
#define ERROR_PIPE_LISTENING 536

/* The calling thread's last error. Mono reads errno after every call declared SetLastError (every Visual
   Basic Declare is), so the code is kept there too; set it last, after any other library call. */
extern WINAPI __thread DWORD winapi_last_error;
static inline void winapi_set_last_error(DWORD code)
{
    winapi_last_error = code;
    errno = (int)code;
}

#endif
