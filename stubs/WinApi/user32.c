/* Stands in for user32.dll: the window calls the program makes answer as Windows does for a window that handles nothing. */
#include "winapi.h"

#include <stdint.h>

WINAPI intptr_t SendMessageA(intptr_t window, unsigned message, uintptr_t wparam, intptr_t lparam)
{
    (void)window; (void)message; (void)wparam; (void)lparam;
    return 0;
}

WINAPI BOOL LockWindowUpdate(intptr_t window) { (void)window; return 0; }
WINAPI intptr_t SetParent(intptr_t child, intptr_t parent) { (void)child; (void)parent; return 0; }
WINAPI intptr_t GetActiveWindow(void) { return 0; }
WINAPI int GetSystemMetrics(int index) { (void)index; return 0; }
WINAPI BOOL IsWindow(intptr_t window) { (void)window; return 0; }
WINAPI BOOL EnumWindows(void *callback, intptr_t lparam) { (void)callback; (void)lparam; return 0; }

WINAPI int GetWindowTextA(intptr_t window, char *text, int size)
{
    (void)window;
    if (text && size > 0) text[0] = 0;
    return 0;
}
