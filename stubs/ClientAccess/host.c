/* IBM i Access (Client Access) C API stand-in: cwbCO (systems, sign-on), cwbSV (error handles),
   cwbUN (command prompter) and the shared settings, handles and locking. The hosts, users, passwords,
   CCSIDs, product library and data-queue folder come from the settings file (see ClientAccess.ini). */
#define _GNU_SOURCE
#include "host.h"
#include <ctype.h>
#include <pthread.h>
#include <stdarg.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>

#ifndef CA_SETTINGS_DEFAULT
#define CA_SETTINGS_DEFAULT "ClientAccess.ini"
#endif

static pthread_mutex_t lock = PTHREAD_RECURSIVE_MUTEX_INITIALIZER_NP;
void ca_lock(void) { pthread_mutex_lock(&lock); }
void ca_unlock(void) { pthread_mutex_unlock(&lock); }

/* ---- handles ---- */
static struct { int kind; void *object; } *handles;
static int handleCount;

int ca_new_handle(int kind, void *object)
{
    if (!object) return 0;
    for (int i = 0; i < handleCount; i++)
        if (!handles[i].kind) { handles[i].kind = kind; handles[i].object = object; return i + 1; }
    void *grown = realloc(handles, (handleCount + 64) * sizeof *handles);
    if (!grown) return 0;
    handles = grown;
    memset(handles + handleCount, 0, 64 * sizeof *handles);
    handles[handleCount].kind = kind;
    handles[handleCount].object = object;
    handleCount += 64;
    return handleCount - 63;
}

void *ca_object(int handle, int kind)
{
    if (handle < 1 || handle > handleCount || handles[handle - 1].kind != kind) return NULL;
    return handles[handle - 1].object;
}

void ca_free_handle(int handle)
{
    if (handle < 1 || handle > handleCount) return;
    free(handles[handle - 1].object);
    handles[handle - 1].kind = 0;
    handles[handle - 1].object = NULL;
}

/* ---- settings: an INI file, read again whenever it changes ---- */
static char *settingsText;
static char settingsPath[4096];
static struct timespec settingsTime;

const char *ca_settings_path(void)
{
    const char *path = getenv("CLIENTACCESS_SETTINGS");
    return path && *path ? path : CA_SETTINGS_DEFAULT;
}

static void load_settings(void)
{
    const char *path = ca_settings_path();
    struct stat st;
    if (stat(path, &st) != 0) { free(settingsText); settingsText = NULL; settingsPath[0] = 0; return; }
    if (settingsText && strcmp(path, settingsPath) == 0 && st.st_mtim.tv_sec == settingsTime.tv_sec &&
        st.st_mtim.tv_nsec == settingsTime.tv_nsec)
        return;
    FILE *f = fopen(path, "rb");
    if (!f) return;
    char *text = calloc(1, st.st_size + 1);
    if (text && fread(text, 1, st.st_size, f) == (size_t)st.st_size) {
        free(settingsText);
        settingsText = text;
        snprintf(settingsPath, sizeof settingsPath, "%s", path);
        settingsTime = st.st_mtim;
    } else
        free(text);
    fclose(f);
}

static void strip(char *s)
{
    size_t n = strlen(s);
    while (n && isspace((unsigned char)s[n - 1])) s[--n] = 0;
    size_t i = 0;
    while (isspace((unsigned char)s[i])) i++;
    memmove(s, s + i, n - i + 1);
}

const char *ca_setting(const char *section, const char *key, char *buf, size_t size)
{
    load_settings();
    if (!settingsText) return NULL;
    int inSection = 0;
    for (const char *p = settingsText; *p;) {
        const char *end = strchr(p, '\n');
        size_t n = end ? (size_t)(end - p) : strlen(p);
        char line[4096];
        snprintf(line, sizeof line, "%.*s", (int)(n < sizeof line ? n : sizeof line - 1), p);
        p += n + (end ? 1 : 0);
        strip(line);
        if (line[0] == ';' || line[0] == '#' || !line[0]) continue;
        if (line[0] == '[') {
            char *close = strchr(line, ']');
            if (close) *close = 0;
            strip(line + 1);
            inSection = strcasecmp(line + 1, section) == 0;
            continue;
        }
        char *eq = strchr(line, '=');
        if (!inSection || !eq) continue;
        *eq = 0;
        strip(line);
        if (strcasecmp(line, key) != 0) continue;
        snprintf(buf, size, "%s", eq + 1);
        strip(buf);
        return buf;
    }
    return NULL;
}

/* The system names of the setting Systems, separated by commas or blanks. */
static int system_names(char names[][256], int max)
{
    char list[4096];
    int n = 0;
    if (!ca_setting("ClientAccess", "Systems", list, sizeof list)) return 0;
    for (char *t = strtok(list, ", \t"); t && n < max; t = strtok(NULL, ", \t"))
        snprintf(names[n++], 256, "%s", t);
    return n;
}

int ca_system_known(const char *name)
{
    char names[64][256];
    int n = system_names(names, 64);
    for (int i = 0; i < n; i++)
        if (strcasecmp(names[i], name) == 0) return 1;
    return 0;
}

int ca_host_ccsid(const char *system)
{
    char value[32];
    return ca_setting(system, "CCSID", value, sizeof value) ? atoi(value) : 37;
}

int ca_client_ccsid(void)
{
    char value[32];
    return ca_setting("ClientAccess", "ClientCCSID", value, sizeof value) ? atoi(value) : 1252;
}

void ca_trim_upper(char *dst, const char *src, size_t size)
{
    char tmp[512];
    snprintf(tmp, sizeof tmp, "%s", src ? src : "");
    strip(tmp);
    for (char *c = tmp; *c; c++) *c = (char)toupper((unsigned char)*c);
    snprintf(dst, size, "%s", tmp);
}

int ca_copy_out(const char *text, char *buf, int size, int *needed)
{
    int n = (int)strlen(text) + 1;
    if (needed) *needed = n;
    if (!buf || size < n) return CWB_BUFFER_OVERFLOW;
    memcpy(buf, text, n);
    return CWB_OK;
}

/* ---- cwbSV error handles: the messages of the last call that was given the handle ---- */
#define MAX_MESSAGES 16
typedef struct { int count; char text[MAX_MESSAGES][512]; } ca_errors;

void ca_error_clear(int errorHandle)
{
    ca_errors *e = ca_object(errorHandle, H_ERROR);
    if (e) e->count = 0;
}

void ca_error_add(int errorHandle, const char *format, ...)
{
    ca_errors *e = ca_object(errorHandle, H_ERROR);
    if (!e || e->count == MAX_MESSAGES) return;
    va_list args;
    va_start(args, format);
    vsnprintf(e->text[e->count++], sizeof e->text[0], format, args);
    va_end(args);
}

CA_EXPORT int cwbSV_CreateErrHandle(int *errorHandle)
{
    if (!errorHandle) return CWB_INVALID_POINTER;
    ca_lock();
    *errorHandle = ca_new_handle(H_ERROR, calloc(1, sizeof(ca_errors)));
    ca_unlock();
    return *errorHandle ? CWB_OK : CWB_NOT_ENOUGH_MEMORY;
}

CA_EXPORT int cwbSV_DeleteErrHandle(int errorHandle)
{
    ca_lock();
    int rc = ca_object(errorHandle, H_ERROR) ? CWB_OK : CWB_INVALID_API_HANDLE;
    if (!rc) ca_free_handle(errorHandle);
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbSV_GetErrCount(int errorHandle, int *count)
{
    ca_lock();
    ca_errors *e = ca_object(errorHandle, H_ERROR);
    if (e && count) *count = e->count;
    ca_unlock();
    return !e ? CWB_INVALID_API_HANDLE : count ? CWB_OK : CWB_INVALID_POINTER;
}

/* Message index (1 = first) into text; returnLength is the text length, or the size needed
   (with the NUL) when it does not fit. */
CA_EXPORT int cwbSV_GetErrTextIndexed(int errorHandle, int index, char *text, int size, int *returnLength)
{
    ca_lock();
    ca_errors *e = ca_object(errorHandle, H_ERROR);
    int rc = !e ? CWB_INVALID_API_HANDLE : e->count == 0 ? CWBSV_NO_ERROR_MESSAGES
           : index < 1 || index > e->count ? CWB_INVALID_PARAMETER : CWB_OK;
    if (rc == CWB_OK) {
        int needed;
        rc = ca_copy_out(e->text[index - 1], text, size, &needed);
        if (rc == CWB_BUFFER_OVERFLOW && text && size > 0) {
            memcpy(text, e->text[index - 1], size - 1);
            text[size - 1] = 0;
        }
        if (returnLength) *returnLength = rc ? needed : needed - 1;
    }
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbSV_GetErrText(int errorHandle, char *text, int size, int *returnLength)
{
    return cwbSV_GetErrTextIndexed(errorHandle, 1, text, size, returnLength);
}

/* ---- cwbCO: the configured systems ---- */
typedef struct { int count, next; char names[64][256]; } ca_syslist;

CA_EXPORT int cwbCO_CreateSysListHandle(int *listHandle, int errorHandle)
{
    if (!listHandle) return CWB_INVALID_POINTER;
    ca_lock();
    ca_error_clear(errorHandle);
    ca_syslist *list = calloc(1, sizeof *list);
    if (list) list->count = system_names(list->names, 64);
    *listHandle = ca_new_handle(H_SYSLIST, list);
    ca_unlock();
    return *listHandle ? CWB_OK : CWB_NOT_ENOUGH_MEMORY;
}

CA_EXPORT int cwbCO_GetSysListSize(int listHandle, int *size)
{
    ca_lock();
    ca_syslist *list = ca_object(listHandle, H_SYSLIST);
    if (list && size) *size = list->count;
    ca_unlock();
    return !list ? CWB_INVALID_API_HANDLE : size ? CWB_OK : CWB_INVALID_POINTER;
}

CA_EXPORT int cwbCO_GetNextSysName(int listHandle, char *name, int size, int *needed)
{
    ca_lock();
    ca_syslist *list = ca_object(listHandle, H_SYSLIST);
    int rc = !list ? CWB_INVALID_API_HANDLE : list->next >= list->count ? CWBCO_END_OF_LIST
           : ca_copy_out(list->names[list->next], name, size, needed);
    if (rc == CWB_OK) list->next++;
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbCO_DeleteSysListHandle(int listHandle)
{
    ca_lock();
    int rc = ca_object(listHandle, H_SYSLIST) ? CWB_OK : CWB_INVALID_API_HANDLE;
    if (!rc) ca_free_handle(listHandle);
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbCO_GetDefaultSysName(char *name, int size, int *needed, int errorHandle)
{
    char value[256];
    ca_lock();
    ca_error_clear(errorHandle);
    int rc = ca_setting("ClientAccess", "DefaultSystem", value, sizeof value) && value[0]
           ? ca_copy_out(value, name, size, needed) : CWBCO_DEFAULT_SYSTEM_NOT_DEFINED;
    ca_unlock();
    return rc;
}

/* ---- cwbCO: system objects and sign-on ---- */
CA_EXPORT int cwbCO_CreateSystem(const char *systemName, int *systemHandle)
{
    if (!systemName || !systemHandle) return CWB_INVALID_POINTER;
    if (!*systemName || strlen(systemName) > 255) return CWB_INVALID_PARAMETER;
    ca_lock();
    ca_system *sys = calloc(1, sizeof *sys);
    if (sys) snprintf(sys->name, sizeof sys->name, "%s", systemName);
    *systemHandle = ca_new_handle(H_SYSTEM, sys);
    ca_unlock();
    return *systemHandle ? CWB_OK : CWB_NOT_ENOUGH_MEMORY;
}

CA_EXPORT int cwbCO_DeleteSystem(int systemHandle)
{
    ca_lock();
    int rc = ca_object(systemHandle, H_SYSTEM) ? CWB_OK : CWB_INVALID_API_HANDLE;
    if (!rc) ca_free_handle(systemHandle);
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbCO_SetUserIDEx(int systemHandle, const char *userID)
{
    if (!userID) return CWB_INVALID_POINTER;
    if (strlen(userID) > 10) return CWB_INVALID_PARAMETER;
    ca_lock();
    ca_system *sys = ca_object(systemHandle, H_SYSTEM);
    if (sys) { ca_trim_upper(sys->user, userID, sizeof sys->user); sys->signedOn = 0; }
    ca_unlock();
    return sys ? CWB_OK : CWB_INVALID_API_HANDLE;
}

CA_EXPORT int cwbCO_SetPassword(int systemHandle, const char *password)
{
    if (!password) return CWB_INVALID_POINTER;
    if (strlen(password) > 256) return CWB_INVALID_PARAMETER;
    ca_lock();
    ca_system *sys = ca_object(systemHandle, H_SYSTEM);
    if (sys) { snprintf(sys->password, sizeof sys->password, "%s", password); sys->signedOn = 0; }
    ca_unlock();
    return sys ? CWB_OK : CWB_INVALID_API_HANDLE;
}

CA_EXPORT int cwbCO_SetPromptMode(int systemHandle, int mode)
{
    if (mode < 0 || mode > 2) return CWB_INVALID_PARAMETER;
    ca_lock();
    ca_system *sys = ca_object(systemHandle, H_SYSTEM);
    if (sys) sys->promptMode = mode;
    ca_unlock();
    return sys ? CWB_OK : CWB_INVALID_API_HANDLE;
}

/* Client Access's sign-on cache: the user last given for a system in this process, and the password
   that signed it on. */
static struct { char name[256], user[11], password[257]; } signons[16];

/* Checks the user and password against the setting Password.<user> of the system's section. There
   is no sign-on window here (the DB2 provider stand-in prompts): a sign-on that may prompt and has
   no password of its own takes the cached user and password of its system. */
int ca_signon(ca_system *sys, int errorHandle)
{
    char key[32], password[257];
    int slot = 0, given = sys->user[0] && sys->password[0];
    while (slot < 15 && signons[slot].name[0] && strcasecmp(signons[slot].name, sys->name)) slot++;
    if (!given && sys->promptMode != 2 && !strcasecmp(signons[slot].name, sys->name)
        && (!sys->user[0] || !strcmp(sys->user, signons[slot].user))) {
        memcpy(sys->user, signons[slot].user, sizeof sys->user);
        memcpy(sys->password, signons[slot].password, sizeof sys->password);
    }
    if (given) {
        snprintf(signons[slot].name, sizeof signons[slot].name, "%s", sys->name);
        memcpy(signons[slot].user, sys->user, sizeof sys->user);
        signons[slot].password[0] = 0;
    }
    if (!ca_system_known(sys->name)) {
        ca_error_add(errorHandle, "Host %s not found: it is not among the Systems of %s.", sys->name, ca_settings_path());
        return CWB_HOST_NOT_FOUND;
    }
    snprintf(key, sizeof key, "Password.%s", sys->user);
    if (!sys->user[0] || !ca_setting(sys->name, key, password, sizeof password)) {
        ca_error_add(errorHandle, "CWBSY1006 - User ID %s is unknown on system %s.", sys->user, sys->name);
        return CWB_UNKNOWN_USERID;
    }
    if (strcmp(password, sys->password) != 0) {
        ca_error_add(errorHandle, "CWBSY0002 - Password for user %s on system %s is not correct.", sys->user, sys->name);
        return CWB_WRONG_PASSWORD;
    }
    sys->signedOn = 1;
    if (given) memcpy(signons[slot].password, sys->password, sizeof sys->password);
    return CWB_OK;
}

CA_EXPORT int cwbCO_Signon(int systemHandle, int errorHandle)
{
    ca_lock();
    ca_error_clear(errorHandle);
    ca_system *sys = ca_object(systemHandle, H_SYSTEM);
    int rc = sys ? ca_signon(sys, errorHandle) : CWB_INVALID_API_HANDLE;
    ca_unlock();
    return rc;
}

/* Connects one service (1..14), signing on first when that has not been done. */
CA_EXPORT int cwbCO_Connect(int systemHandle, int service, int errorHandle)
{
    ca_lock();
    ca_error_clear(errorHandle);
    ca_system *sys = ca_object(systemHandle, H_SYSTEM);
    int rc = !sys ? CWB_INVALID_API_HANDLE : service < 1 || service > 14 ? CWB_INVALID_PARAMETER
           : sys->signedOn ? CWB_OK : ca_signon(sys, errorHandle);
    if (rc == CWB_OK) sys->services |= 1u << service;
    ca_unlock();
    return rc;
}

/* service 101 (CWBCO_SERVICE_ALL) disconnects every connected service. */
CA_EXPORT int cwbCO_Disconnect(int systemHandle, int service, int errorHandle)
{
    ca_lock();
    ca_error_clear(errorHandle);
    ca_system *sys = ca_object(systemHandle, H_SYSTEM);
    unsigned mask = service == 101 ? ~0u : service >= 1 && service <= 14 ? 1u << service : 0;
    int rc = !sys ? CWB_INVALID_API_HANDLE : !mask ? CWB_INVALID_PARAMETER
           : sys->services & mask ? CWB_OK : CWBCO_SYSTEM_NOT_CONNECTED;
    if (rc == CWB_OK) sys->services &= ~mask;
    ca_unlock();
    return rc;
}

/* ---- cwbUN: the command prompter; there is no prompter window, so the command stays as typed ---- */
CA_EXPORT int cwbUN_GetSystemHandle(const char *systemName, const char *appName, int *systemHandle)
{
    (void)appName;
    return cwbCO_CreateSystem(systemName, systemHandle);
}

CA_EXPORT int cwbUN_DisplayCommandPrompter(int systemHandle, int promptFlags, char *command, int *dateFormat, int *batchCommand)
{
    (void)promptFlags; (void)dateFormat; (void)batchCommand;
    ca_lock();
    int rc = !ca_object(systemHandle, H_SYSTEM) ? CWB_INVALID_API_HANDLE : command ? CWB_OK : CWB_INVALID_POINTER;
    ca_unlock();
    return rc;
}
