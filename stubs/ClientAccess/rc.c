/* IBM i Access C API stand-in, cwbRC: remote commands and program calls on the host of the settings.
   CHKOBJ answers from the product library and the objects the settings list for it, the job commands
   of a session succeed, and the product's authorization program VPTINIT always refuses (QRY9900). */
#include "host.h"
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define CWBRC_INVALID_SYSTEM_HANDLE 6000
#define CWBRC_INVALID_PROGRAM 6001
#define CWBRC_COMMAND_STRING 6003
#define CWBRC_PROGRAM_NAME 6004
#define CWBRC_LIBRARY_NAME 6005
#define CWBRC_INVALID_TYPE 6006
#define CWBRC_INVALID_PARM_LENGTH 6007
#define CWBRC_TOO_MANY_PARMS 6009
#define CWBRC_INDEX_RANGE_ERROR 6010
#define CWBRC_COMMAND_FAILED 6013
#define CWBRC_PROGRAM_NOT_FOUND 6014
#define MAX_PARMS 35

typedef struct { int systemHandle; } rc_system;
typedef struct { short type; int length; unsigned char *data; } rc_parm;
typedef struct { char name[11], library[11]; int count; rc_parm parms[MAX_PARMS]; } rc_program;

static ca_system *system_of(int rcSystemHandle)
{
    rc_system *rs = ca_object(rcSystemHandle, H_RCSYSTEM);
    return rs ? ca_object(rs->systemHandle, H_SYSTEM) : NULL;
}

CA_EXPORT int cwbRC_StartSysEx(int systemHandle, int *rcSystemHandle)
{
    if (!rcSystemHandle) return CWB_INVALID_POINTER;
    ca_lock();
    ca_system *sys = ca_object(systemHandle, H_SYSTEM);
    int rc = !sys ? CWBRC_INVALID_SYSTEM_HANDLE : sys->signedOn ? CWB_OK : ca_signon(sys, 0);
    if (rc == CWB_OK) {
        rc_system *rs = calloc(1, sizeof *rs);
        if (rs) rs->systemHandle = systemHandle;
        *rcSystemHandle = ca_new_handle(H_RCSYSTEM, rs);
        if (!*rcSystemHandle) rc = CWB_NOT_ENOUGH_MEMORY;
    }
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbRC_StopSys(int rcSystemHandle)
{
    ca_lock();
    int rc = ca_object(rcSystemHandle, H_RCSYSTEM) ? CWB_OK : CWBRC_INVALID_SYSTEM_HANDLE;
    if (!rc) ca_free_handle(rcSystemHandle);
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbRC_GetClientCCSID(int rcSystemHandle, int *ccsid)
{
    if (!ccsid) return CWB_INVALID_POINTER;
    ca_lock();
    ca_system *sys = system_of(rcSystemHandle);
    if (sys) *ccsid = ca_client_ccsid();
    ca_unlock();
    return sys ? CWB_OK : CWBRC_INVALID_SYSTEM_HANDLE;
}

CA_EXPORT int cwbRC_GetHostCCSID(int rcSystemHandle, int *ccsid)
{
    if (!ccsid) return CWB_INVALID_POINTER;
    ca_lock();
    ca_system *sys = system_of(rcSystemHandle);
    if (sys) *ccsid = ca_host_ccsid(sys->name);
    ca_unlock();
    return sys ? CWB_OK : CWBRC_INVALID_SYSTEM_HANDLE;
}

/* An object name: 1 to 10 characters, kept in upper case. */
static int object_name(char *dst, const char *src)
{
    char name[64];
    ca_trim_upper(name, src, sizeof name);
    if (!name[0] || strlen(name) > 10) return 0;
    strcpy(dst, name);
    return 1;
}

CA_EXPORT int cwbRC_CreatePgm(const char *programName, const char *libraryName, int *programHandle)
{
    if (!programName || !libraryName || !programHandle) return CWB_INVALID_POINTER;
    rc_program *p = calloc(1, sizeof *p);
    if (!p) return CWB_NOT_ENOUGH_MEMORY;
    if (!object_name(p->name, programName)) { free(p); return CWBRC_PROGRAM_NAME; }
    if (!object_name(p->library, libraryName)) { free(p); return CWBRC_LIBRARY_NAME; }
    ca_lock();
    *programHandle = ca_new_handle(H_PROGRAM, p);
    ca_unlock();
    return CWB_OK;
}

CA_EXPORT int cwbRC_DeletePgm(int programHandle)
{
    ca_lock();
    int rc = ca_object(programHandle, H_PROGRAM) ? CWB_OK : CWBRC_INVALID_PROGRAM;
    if (!rc) ca_free_handle(programHandle);
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbRC_SetPgmName(int programHandle, const char *programName)
{
    if (!programName) return CWB_INVALID_POINTER;
    ca_lock();
    rc_program *p = ca_object(programHandle, H_PROGRAM);
    int rc = !p ? CWBRC_INVALID_PROGRAM : object_name(p->name, programName) ? CWB_OK : CWBRC_PROGRAM_NAME;
    ca_unlock();
    return rc;
}

/* The parameter's buffer stays the caller's: input is read and output written at cwbRC_CallPgm. */
static int set_parm(rc_program *p, int index, short type, int length, unsigned char *data)
{
    if (!p) return CWBRC_INVALID_PROGRAM;
    if (type < 1 || type > 3) return CWBRC_INVALID_TYPE;
    if (length < 0) return CWBRC_INVALID_PARM_LENGTH;
    if (length > 0 && !data) return CWB_INVALID_POINTER;
    p->parms[index].type = type;
    p->parms[index].length = length;
    p->parms[index].data = data;
    return CWB_OK;
}

CA_EXPORT int cwbRC_AddParm(int programHandle, short type, int length, unsigned char *parameter)
{
    ca_lock();
    rc_program *p = ca_object(programHandle, H_PROGRAM);
    int rc = p && p->count == MAX_PARMS ? CWBRC_TOO_MANY_PARMS : set_parm(p, p ? p->count : 0, type, length, parameter);
    if (rc == CWB_OK) p->count++;
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbRC_SetParm(int programHandle, short index, short type, short length, unsigned char *parameter)
{
    ca_lock();
    rc_program *p = ca_object(programHandle, H_PROGRAM);
    int rc = p && (index < 0 || index >= p->count) ? CWBRC_INDEX_RANGE_ERROR : set_parm(p, index, type, length, parameter);
    ca_unlock();
    return rc;
}

/* Whether the host holds library/name of the type: the product library (*LIB) and the objects of
   ProductObjects in it; a library of *LIBL or none means the product library. */
static int object_exists(const char *system, const char *library, const char *name, const char *type)
{
    char product[32], objects[4096], wanted[40];
    if (!ca_setting(system, "ProductLibrary", product, sizeof product)) return 0;
    ca_trim_upper(product, product, sizeof product);
    if (strcasecmp(type, "*LIB") == 0)
        return strcasecmp(name, product) == 0 && (!*library || !strcasecmp(library, "QSYS") || !strcasecmp(library, "*LIBL"));
    if (*library && strcasecmp(library, "*LIBL") != 0 && strcasecmp(library, product) != 0) return 0;
    if (!ca_setting(system, "ProductObjects", objects, sizeof objects)) return 0;
    snprintf(wanted, sizeof wanted, "%s %s", name, type);
    for (char *t = strtok(objects, ","); t; t = strtok(NULL, ",")) {
        char entry[64];
        char n[32] = "", ty[32] = "";
        sscanf(t, "%31s %31s", n, ty);
        snprintf(entry, sizeof entry, "%s %s", n, ty);
        if (strcasecmp(entry, wanted) == 0) return 1;
    }
    return 0;
}

/* Splits "OBJ(LIB/NAME) OBJTYPE(*PGM)" or "LIB/NAME *PGM" into the values of OBJ and OBJTYPE. */
static void chkobj_parameters(const char *command, char *obj, size_t objSize, char *type, size_t typeSize)
{
    int position = 0;
    *obj = *type = 0;
    const char *p = command;
    while (*p && *p != ' ') p++;
    while (*p) {
        while (*p == ' ') p++;
        if (!*p) break;
        const char *start = p;
        int depth = 0;
        while (*p && (depth || *p != ' ')) { depth += *p == '(' ? 1 : *p == ')' ? -1 : 0; p++; }
        char token[512];
        snprintf(token, sizeof token, "%.*s", (int)(p - start), start);
        size_t len = strlen(token);
        char *open = strchr(token, '('), *value = token;
        const char *keyword = position == 0 ? "OBJ" : position == 1 ? "OBJTYPE" : "";
        if (open && token[len - 1] == ')') {
            token[len - 1] = *open = 0;
            keyword = token;
            value = open + 1;
        } else
            position++;
        if (strcasecmp(keyword, "OBJ") == 0) ca_trim_upper(obj, value, objSize);
        if (strcasecmp(keyword, "OBJTYPE") == 0) ca_trim_upper(type, value, typeSize);
    }
}

static int check_object(ca_system *sys, const char *command, int msgHandle)
{
    char obj[256], type[64], library[256] = "", *name = obj;
    chkobj_parameters(command, obj, sizeof obj, type, sizeof type);
    char *slash = strchr(obj, '/');
    if (slash) { *slash = 0; snprintf(library, sizeof library, "%s", obj); name = slash + 1; }
    if (object_exists(sys->name, library, name, type)) return CWB_OK;
    if (strcasecmp(type, "*LIB") == 0)
        ca_error_add(msgHandle, "CPF9810 - Library %s not found.", name);
    else
        ca_error_add(msgHandle, "CPF9801 - Object %s in library %s not found.", name, *library ? library : "*LIBL");
    return CWBRC_COMMAND_FAILED;
}

CA_EXPORT int cwbRC_RunCmd(int rcSystemHandle, const char *commandString, int msgHandle)
{
    static const char *sessionCommands[] = { "ADDLIBLE", "RMVLIBLE", "CHGLIBL", "CHGJOB", "OVRDBF", "DLTOVR" };
    if (!commandString) return CWB_INVALID_POINTER;
    ca_lock();
    ca_error_clear(msgHandle);
    ca_system *sys = system_of(rcSystemHandle);
    char name[64] = "";
    sscanf(commandString, " %63s", name);
    ca_trim_upper(name, name, sizeof name);
    int rc = !sys ? CWBRC_INVALID_SYSTEM_HANDLE : !name[0] ? CWBRC_COMMAND_STRING : CWBRC_COMMAND_FAILED;
    if (sys && strcmp(name, "CHKOBJ") == 0)
        rc = check_object(sys, commandString + strspn(commandString, " "), msgHandle);
    else if (sys && name[0]) {
        for (size_t i = 0; i < sizeof sessionCommands / sizeof *sessionCommands; i++)
            if (strcmp(name, sessionCommands[i]) == 0) rc = CWB_OK;
        if (rc) ca_error_add(msgHandle, "CPD0030 - Command %s in library *LIBL not found.", name);
    }
    ca_unlock();
    return rc;
}

/* VPTINIT, the product's authorization, is a licence check: it always answers QRY9900 in its
   second (return) parameter. VPTTERM, which ends the product's session, has nothing to end here:
   it answers a blank message id.
   No other program exists on this host. */
CA_EXPORT int cwbRC_CallPgm(int rcSystemHandle, int programHandle, int msgHandle)
{
    ca_lock();
    ca_error_clear(msgHandle);
    ca_system *sys = system_of(rcSystemHandle);
    rc_program *p = ca_object(programHandle, H_PROGRAM);
    int rc = !sys ? CWBRC_INVALID_SYSTEM_HANDLE : !p ? CWBRC_INVALID_PROGRAM : CWBRC_PROGRAM_NOT_FOUND;
    int init = rc == CWBRC_PROGRAM_NOT_FOUND && strcmp(p->name, "VPTINIT") == 0;
    if ((init || (rc == CWBRC_PROGRAM_NOT_FOUND && strcmp(p->name, "VPTTERM") == 0)) && object_exists(sys->name, p->library, p->name, "*PGM")) {
        rc = CWB_OK;
        rc_parm *reply = p->count > 1 && (p->parms[1].type & 2) && p->parms[1].length < 512 ? &p->parms[1] : NULL;
        if (reply) {
            char text[512];
            int required, errors, first;
            snprintf(text, sizeof text, "%-*.*s", reply->length, reply->length, init ? "QRY9900" : "");
            ca_convert(1208, ca_host_ccsid(sys->name), (unsigned char *)text, reply->length, reply->data,
                       reply->length, &required, &errors, &first);
        }
    } else if (rc == CWBRC_PROGRAM_NOT_FOUND)
        ca_error_add(msgHandle, "CPF9811 - Program %s in library %s not found.", p->name, p->library);
    ca_unlock();
    return rc;
}
