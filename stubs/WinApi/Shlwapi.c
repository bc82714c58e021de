/* Stands in for shlwapi.dll (named as 030 spells it, so Mono finds libShlwapi.so for "Shlwapi.dll"): no file type has a program registered for it here. */
#include "winapi.h"

#define ERROR_NO_ASSOCIATION 1155
#define HRESULT_FROM_WIN32(code) (0x80070000u | (code))

WINAPI uint32_t AssocQueryStringA(uint32_t flags, uint32_t what, const char *assoc, const char *extra, char *out,
                                  uint32_t *out_size)
{
    (void)flags; (void)what; (void)assoc; (void)extra; (void)out; (void)out_size;
    return HRESULT_FROM_WIN32(ERROR_NO_ASSOCIATION);
}
