/* IBM i Access (Client Access) C API stand-in, shared part: the host settings, handles, error handles
   and text conversion that the cwbCO, cwbSV, cwbRC, cwbDQ, cwbNL and cwbDT functions use. */
#ifndef CA_HOST_H
#define CA_HOST_H

#include <stddef.h>

#define CA_EXPORT __attribute__((visibility("default")))

/* Return codes of the API (cwb.h, cwbco.h, cwbsv.h, cwbrc.h, cwbdq.h, cwbnl.h). */
#define CWB_OK 0
#define CWB_INVALID_PARAMETER 87
#define CWB_BUFFER_OVERFLOW 111
#define CWB_NOT_ENOUGH_MEMORY 8
#define CWB_INVALID_API_HANDLE 4010
#define CWB_INVALID_POINTER 4014
#define CWB_HOST_NOT_FOUND 4012
#define CWB_UNKNOWN_USERID 8001
#define CWB_WRONG_PASSWORD 8002
#define CWBCO_END_OF_LIST 6001
#define CWBCO_DEFAULT_SYSTEM_NOT_DEFINED 6002
#define CWBCO_SYSTEM_NOT_CONNECTED 6004
#define CWBSV_NO_ERROR_MESSAGES 6003

enum { H_SYSLIST = 1, H_SYSTEM, H_ERROR, H_RCSYSTEM, H_PROGRAM, H_DQATTR, H_DQDATA, H_DQUEUE, H_CONVERTER };

/* One signed-on (or not yet signed-on) system object of cwbCO_CreateSystem. */
typedef struct {
    char name[256];
    char user[11];
    char password[257];
    int promptMode;
    int signedOn;
    unsigned services;
} ca_system;

void ca_lock(void);
void ca_unlock(void);
int ca_new_handle(int kind, void *object);
void *ca_object(int handle, int kind);
void ca_free_handle(int handle);

/* Settings: the value of key in section (case-insensitive), or NULL; copies into buf. */
const char *ca_setting(const char *section, const char *key, char *buf, size_t size);
const char *ca_settings_path(void);
int ca_system_known(const char *name);
int ca_host_ccsid(const char *system);
int ca_client_ccsid(void);
int ca_signon(ca_system *sys, int errorHandle);

void ca_error_clear(int errorHandle);
void ca_error_add(int errorHandle, const char *format, ...) __attribute__((format(printf, 2, 3)));

/* Copies text with its NUL into buf of size bytes; sets *needed to strlen + 1; 111 when it does not fit. */
int ca_copy_out(const char *text, char *buf, int size, int *needed);
void ca_trim_upper(char *dst, const char *src, size_t size);

/* Text conversion between CCSIDs (37, 1200, 1208, 1252, 819); returns 0 or CWBNL_ERR_CNV_UNSUPPORTED. */
int ca_convert(int sourceCcsid, int targetCcsid, const unsigned char *src, int srcLen, unsigned char *dst,
               int dstLen, int *required, int *errors, int *firstError);
int ca_ccsid_supported(int ccsid);

#endif
