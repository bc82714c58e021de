/* IBM i Access C API stand-in, cwbNL and cwbDT: text conversion between the host CCSID 37 (EBCDIC)
   and the client's code pages (1200 UTF-16LE, 1208 UTF-8, 1252, 819), and the host's 2- and 4-byte
   binary numbers to and from text. */
#include "host.h"
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define CWBNL_ERR_CNV_UNSUPPORTED 6101
#define SUB_EBCDIC 0x3F
#define SUB_ASCII 0x1A

/* CCSID 37: EBCDIC byte -> Unicode (all within U+0000..U+00FF). */
static const unsigned short ccsid37[256] = {
    0x00, 0x01, 0x02, 0x03, 0x9C, 0x09, 0x86, 0x7F, 0x97, 0x8D, 0x8E, 0x0B, 0x0C, 0x0D, 0x0E, 0x0F,
    0x10, 0x11, 0x12, 0x13, 0x9D, 0x85, 0x08, 0x87, 0x18, 0x19, 0x92, 0x8F, 0x1C, 0x1D, 0x1E, 0x1F,
    0x80, 0x81, 0x82, 0x83, 0x84, 0x0A, 0x17, 0x1B, 0x88, 0x89, 0x8A, 0x8B, 0x8C, 0x05, 0x06, 0x07,
    0x90, 0x91, 0x16, 0x93, 0x94, 0x95, 0x96, 0x04, 0x98, 0x99, 0x9A, 0x9B, 0x14, 0x15, 0x9E, 0x1A,
    0x20, 0xA0, 0xE2, 0xE4, 0xE0, 0xE1, 0xE3, 0xE5, 0xE7, 0xF1, 0xA2, 0x2E, 0x3C, 0x28, 0x2B, 0x7C,
    0x26, 0xE9, 0xEA, 0xEB, 0xE8, 0xED, 0xEE, 0xEF, 0xEC, 0xDF, 0x21, 0x24, 0x2A, 0x29, 0x3B, 0xAC,
    0x2D, 0x2F, 0xC2, 0xC4, 0xC0, 0xC1, 0xC3, 0xC5, 0xC7, 0xD1, 0xA6, 0x2C, 0x25, 0x5F, 0x3E, 0x3F,
    0xF8, 0xC9, 0xCA, 0xCB, 0xC8, 0xCD, 0xCE, 0xCF, 0xCC, 0x60, 0x3A, 0x23, 0x40, 0x27, 0x3D, 0x22,
    0xD8, 0x61, 0x62, 0x63, 0x64, 0x65, 0x66, 0x67, 0x68, 0x69, 0xAB, 0xBB, 0xF0, 0xFD, 0xFE, 0xB1,
    0xB0, 0x6A, 0x6B, 0x6C, 0x6D, 0x6E, 0x6F, 0x70, 0x71, 0x72, 0xAA, 0xBA, 0xE6, 0xB8, 0xC6, 0xA4,
    0xB5, 0x7E, 0x73, 0x74, 0x75, 0x76, 0x77, 0x78, 0x79, 0x7A, 0xA1, 0xBF, 0xD0, 0xDD, 0xDE, 0xAE,
    0x5E, 0xA3, 0xA5, 0xB7, 0xA9, 0xA7, 0xB6, 0xBC, 0xBD, 0xBE, 0x5B, 0x5D, 0xAF, 0xA8, 0xB4, 0xD7,
    0x7B, 0x41, 0x42, 0x43, 0x44, 0x45, 0x46, 0x47, 0x48, 0x49, 0xAD, 0xF4, 0xF6, 0xF2, 0xF3, 0xF5,
    0x7D, 0x4A, 0x4B, 0x4C, 0x4D, 0x4E, 0x4F, 0x50, 0x51, 0x52, 0xB9, 0xFB, 0xFC, 0xF9, 0xFA, 0xFF,
    0x5C, 0xF7, 0x53, 0x54, 0x55, 0x56, 0x57, 0x58, 0x59, 0x5A, 0xB2, 0xD4, 0xD6, 0xD2, 0xD3, 0xD5,
    0x30, 0x31, 0x32, 0x33, 0x34, 0x35, 0x36, 0x37, 0x38, 0x39, 0xB3, 0xDB, 0xDC, 0xD9, 0xDA, 0x9F};

/* Code page 1252, bytes 0x80..0x9F -> Unicode (the other bytes equal their code point). */
static const unsigned short cp1252[32] = {
    0x20AC, 0x0081, 0x201A, 0x0192, 0x201E, 0x2026, 0x2020, 0x2021, 0x02C6, 0x2030, 0x0160, 0x2039, 0x0152, 0x008D, 0x017D, 0x008F,
    0x0090, 0x2018, 0x2019, 0x201C, 0x201D, 0x2022, 0x2013, 0x2014, 0x02DC, 0x2122, 0x0161, 0x203A, 0x0153, 0x009D, 0x017E, 0x0178};

int ca_ccsid_supported(int ccsid)
{
    return ccsid == 37 || ccsid == 1200 || ccsid == 1208 || ccsid == 1252 || ccsid == 819;
}

/* Decodes one character at src (n bytes left); returns its length in bytes; *bad when not valid. */
static int decode(int ccsid, const unsigned char *src, int n, unsigned *cp, int *bad)
{
    *bad = 0;
    switch (ccsid) {
    case 37: *cp = ccsid37[src[0]]; return 1;
    case 1252: *cp = src[0] >= 0x80 && src[0] < 0xA0 ? cp1252[src[0] - 0x80] : src[0]; return 1;
    case 819: *cp = src[0]; return 1;
    case 1200:
        if (n < 2) { *bad = 1; *cp = 0xFFFD; return n; }
        *cp = src[0] | src[1] << 8;
        if (*cp >= 0xD800 && *cp < 0xDC00 && n >= 4) {
            unsigned low = src[2] | src[3] << 8;
            if (low >= 0xDC00 && low < 0xE000) { *cp = 0x10000 + ((*cp - 0xD800) << 10) + (low - 0xDC00); return 4; }
        }
        return 2;
    default: { /* 1208 */
        int len = src[0] < 0x80 ? 1 : (src[0] & 0xE0) == 0xC0 ? 2 : (src[0] & 0xF0) == 0xE0 ? 3 : (src[0] & 0xF8) == 0xF0 ? 4 : 0;
        if (!len || len > n) { *bad = 1; *cp = 0xFFFD; return 1; }
        *cp = len == 1 ? src[0] : src[0] & (0x7F >> len);
        for (int i = 1; i < len; i++) {
            if ((src[i] & 0xC0) != 0x80) { *bad = 1; *cp = 0xFFFD; return 1; }
            *cp = *cp << 6 | (src[i] & 0x3F);
        }
        return len;
    }
    }
}

/* Encodes cp into out (up to 4 bytes); returns the length; *bad when the code page lacks it. */
static int encode(int ccsid, unsigned cp, unsigned char *out, int *bad)
{
    *bad = 0;
    switch (ccsid) {
    case 37:
        for (int b = 0; b < 256; b++)
            if (ccsid37[b] == cp) { out[0] = (unsigned char)b; return 1; }
        *bad = 1; out[0] = SUB_EBCDIC; return 1;
    case 1252:
        for (int b = 0; b < 32 && cp > 0xFF; b++)
            if (cp1252[b] == cp) { out[0] = (unsigned char)(0x80 + b); return 1; }
        __attribute__((fallthrough)); /* code points up to U+00FF keep their value */
    case 819:
        if (cp > 0xFF) { *bad = 1; cp = SUB_ASCII; }
        out[0] = (unsigned char)cp; return 1;
    case 1200:
        if (cp < 0x10000) { out[0] = cp & 0xFF; out[1] = cp >> 8; return 2; }
        cp -= 0x10000;
        out[0] = (0xD800 + (cp >> 10)) & 0xFF; out[1] = (0xD800 + (cp >> 10)) >> 8;
        out[2] = (0xDC00 + (cp & 0x3FF)) & 0xFF; out[3] = (0xDC00 + (cp & 0x3FF)) >> 8;
        return 4;
    default: /* 1208 */
        if (cp < 0x80) { out[0] = (unsigned char)cp; return 1; }
        if (cp < 0x800) { out[0] = 0xC0 | cp >> 6; out[1] = 0x80 | (cp & 0x3F); return 2; }
        if (cp < 0x10000) { out[0] = 0xE0 | cp >> 12; out[1] = 0x80 | (cp >> 6 & 0x3F); out[2] = 0x80 | (cp & 0x3F); return 3; }
        out[0] = 0xF0 | cp >> 18; out[1] = 0x80 | (cp >> 12 & 0x3F); out[2] = 0x80 | (cp >> 6 & 0x3F); out[3] = 0x80 | (cp & 0x3F);
        return 4;
    }
}

/* Converts srcLen bytes; writes at most dstLen bytes; *required is the whole result's length.
   Characters the target lacks become its substitution character and are counted in *errors. */
int ca_convert(int sourceCcsid, int targetCcsid, const unsigned char *src, int srcLen, unsigned char *dst,
               int dstLen, int *required, int *errors, int *firstError)
{
    if (!ca_ccsid_supported(sourceCcsid) || !ca_ccsid_supported(targetCcsid)) return CWBNL_ERR_CNV_UNSUPPORTED;
    int out = 0;
    *errors = *firstError = 0;
    for (int i = 0; i < srcLen;) {
        unsigned cp;
        unsigned char bytes[4];
        int bad, bad2;
        int used = decode(sourceCcsid, src + i, srcLen - i, &cp, &bad);
        int len = encode(targetCcsid, cp, bytes, &bad2);
        if ((bad || bad2) && (*errors)++ == 0) *firstError = i;
        for (int k = 0; k < len; k++, out++)
            if (out < dstLen) dst[out] = bytes[k];
        i += used;
    }
    *required = out;
    return out > dstLen ? CWB_BUFFER_OVERFLOW : CWB_OK;
}

/* The special code pages of cwbNL_ConvertCodePages: 1 the host's, 3 the client's ANSI code page. */
static int code_page(int cp)
{
    char system[256];
    if (cp == 1) return ca_host_ccsid(ca_setting("ClientAccess", "DefaultSystem", system, sizeof system) ? system : "");
    return cp == 3 ? ca_client_ccsid() : cp;
}

typedef struct { int source, target, padLength; unsigned char pad[2]; } nl_converter;

CA_EXPORT int cwbNL_CreateConverter(int sourceCodePage, int targetCodePage, int *converter, int errorHandle,
                                    int shiftInShiftOutStatus, int padLength, unsigned char *pad)
{
    (void)shiftInShiftOutStatus;
    if (!converter) return CWB_INVALID_POINTER;
    ca_lock();
    ca_error_clear(errorHandle);
    int source = code_page(sourceCodePage), target = code_page(targetCodePage), rc = CWB_OK;
    if (!ca_ccsid_supported(source) || !ca_ccsid_supported(target)) {
        ca_error_add(errorHandle, "Conversion from CCSID %d to CCSID %d is not supported.", source, target);
        rc = CWBNL_ERR_CNV_UNSUPPORTED;
    } else {
        nl_converter *c = calloc(1, sizeof *c);
        if (c) {
            c->source = source; c->target = target;
            c->padLength = padLength == 1 || padLength == 2 ? padLength : 0;
            if (c->padLength && pad) memcpy(c->pad, pad, c->padLength);
        }
        *converter = ca_new_handle(H_CONVERTER, c);
        if (!*converter) rc = CWB_NOT_ENOUGH_MEMORY;
    }
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbNL_DeleteConverter(int converter, int errorHandle)
{
    ca_lock();
    ca_error_clear(errorHandle);
    int rc = ca_object(converter, H_CONVERTER) ? CWB_OK : CWB_INVALID_API_HANDLE;
    if (!rc) ca_free_handle(converter);
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbNL_Convert(int converter, int sourceLength, int targetLength, const unsigned char *source,
                            unsigned char *target, int *numberOfErrors, int *firstErrorIndex, int *requiredLen,
                            int errorHandle)
{
    int errors, first, required;
    ca_lock();
    ca_error_clear(errorHandle);
    nl_converter *c = ca_object(converter, H_CONVERTER);
    int rc = !c ? CWB_INVALID_API_HANDLE : (sourceLength && !source) || (targetLength && !target) ? CWB_INVALID_POINTER
           : ca_convert(c->source, c->target, source, sourceLength, target, targetLength, &required, &errors, &first);
    if (c && (rc == CWB_OK || rc == CWB_BUFFER_OVERFLOW)) {
        for (int i = required; c->padLength && i + c->padLength <= targetLength; i += c->padLength)
            memcpy(target + i, c->pad, c->padLength);
        if (numberOfErrors) *numberOfErrors = errors;
        if (firstErrorIndex) *firstErrorIndex = first;
        if (requiredLen) *requiredLen = required;
    }
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbNL_ConvertCodePages(int sourceCodePage, int targetCodePage, int sourceLength, int targetLength,
                                     const unsigned char *source, unsigned char *target, int *numberOfErrors,
                                     int *positionOfFirstError, int *requiredLen, int errorHandle)
{
    int errors, first, required;
    ca_lock();
    ca_error_clear(errorHandle);
    int rc = (sourceLength && !source) || (targetLength && !target) ? CWB_INVALID_POINTER
           : ca_convert(code_page(sourceCodePage), code_page(targetCodePage), source, sourceLength, target,
                        targetLength, &required, &errors, &first);
    if (rc == CWB_OK || rc == CWB_BUFFER_OVERFLOW) {
        if (numberOfErrors) *numberOfErrors = errors;
        if (positionOfFirstError) *positionOfFirstError = first;
        if (requiredLen) *requiredLen = required;
    } else if (rc == CWBNL_ERR_CNV_UNSUPPORTED)
        ca_error_add(errorHandle, "Conversion from code page %d to code page %d is not supported.", sourceCodePage, targetCodePage);
    ca_unlock();
    return rc;
}

/* ---- cwbDT: host binary numbers (big-endian) and their text, right-aligned in 6 or 11 bytes ---- */
CA_EXPORT short cwbDT_Bin4ToASCII11(char *target, const unsigned char *source)
{
    char text[16];
    if (!target || !source) return CWB_INVALID_POINTER;
    snprintf(text, sizeof text, "%11d", (int)((unsigned)source[0] << 24 | source[1] << 16 | source[2] << 8 | source[3]));
    memcpy(target, text, 11);
    return CWB_OK;
}

CA_EXPORT short cwbDT_Bin2ToASCII6(char *target, const unsigned char *source)
{
    char text[8];
    if (!target || !source) return CWB_INVALID_POINTER;
    snprintf(text, sizeof text, "%6d", (short)(source[0] << 8 | source[1]));
    memcpy(target, text, 6);
    return CWB_OK;
}

CA_EXPORT short cwbDT_ASCII11ToBin4(unsigned char *target, const char *source)
{
    char text[12], *end;
    if (!target || !source) return CWB_INVALID_POINTER;
    snprintf(text, sizeof text, "%.11s", source);
    long value = strtol(text, &end, 10);
    while (*end == ' ') end++;
    if (end == text || *end || value < -2147483647L - 1 || value > 2147483647L) return CWB_INVALID_PARAMETER;
    unsigned v = (unsigned)value;
    target[0] = v >> 24; target[1] = v >> 16 & 0xFF; target[2] = v >> 8 & 0xFF; target[3] = v & 0xFF;
    return CWB_OK;
}
