/* IBM i Access C API stand-in, cwbDQ: data queues, keyed or not, kept as files in the settings'
   DataQueueFolder (<folder>/<SYSTEM>/<LIB>.LIB/<QUEUE>.DTAQ), so what one process writes another reads. */
#include "host.h"
#include <errno.h>
#include <fcntl.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/file.h>
#include <sys/stat.h>
#include <time.h>
#include <unistd.h>

#define CWBDQ_INVALID_ATTRIBUTE_HANDLE 6000
#define CWBDQ_INVALID_DATA_HANDLE 6001
#define CWBDQ_INVALID_QUEUE_HANDLE 6002
#define CWBDQ_INVALID_QUEUE_LENGTH 6004
#define CWBDQ_INVALID_KEY_LENGTH 6005
#define CWBDQ_INVALID_ORDER 6006
#define CWBDQ_BAD_QUEUE_NAME 6009
#define CWBDQ_BAD_LIBRARY_NAME 6010
#define CWBDQ_BAD_KEY_LENGTH 6012
#define CWBDQ_BAD_DATA_LENGTH 6013
#define CWBDQ_DATA_TRUNCATED 6016
#define CWBDQ_TIMED_OUT 6017
#define CWBDQ_QUEUE_NOT_FOUND 6021
#define CWBDQ_QUEUE_EXISTS 6024
#define CWBDQ_HOST_ERROR 6032
#define CWBDQ_INVALID_SYSTEM_HANDLE 6033
#define ORDER_LIFO 0
#define ORDER_FIFO 1
#define ORDER_KEYED 2

/* A queue file: this header, then entries of int dataLength, key (keyLength bytes), data. */
typedef struct { char magic[4]; int maxRecordLength; short keyLength, order; char description[52]; } dq_header;
typedef struct { int maxRecordLength; short keyLength, order; } dq_attributes;
typedef struct { char system[256], library[11], queue[11]; } dq_queue;
typedef struct {
    unsigned char key[256], retKey[256];
    short keyLength, retKeyLength, searchOrder;
    unsigned char *data;
    int length, capacity, retLength, convert, read;
} dq_data;

static int queue_path(const char *system, const char *library, const char *queue, char *path, size_t size, int create)
{
    char folder[4096], dir[4096], sys[256];
    if (!ca_setting("ClientAccess", "DataQueueFolder", folder, sizeof folder) || !folder[0]) return CWBDQ_HOST_ERROR;
    if (folder[0] == '~' && folder[1] == '/') {
        char rest[4096];
        snprintf(rest, sizeof rest, "%s", folder + 2);
        snprintf(folder, sizeof folder, "%s/%s", getenv("HOME") ? getenv("HOME") : "", rest);
    } else if (folder[0] != '/') {
        char rest[4096], base[4096];
        snprintf(rest, sizeof rest, "%s", folder);
        snprintf(base, sizeof base, "%s", ca_settings_path());
        char *slash = strrchr(base, '/');
        snprintf(folder, sizeof folder, "%.*s%s", slash ? (int)(slash - base + 1) : 0, base, rest);
    }
    ca_trim_upper(sys, system, sizeof sys);
    snprintf(dir, sizeof dir, "%s/%s/%s.LIB", folder, sys, library);
    if (create)
        for (char *p = dir + 1; ; p++)
            if (*p == '/' || !*p) {
                char c = *p;
                *p = 0;
                if (mkdir(dir, 0777) != 0 && errno != EEXIST) return CWBDQ_HOST_ERROR;
                if (!(*p = c)) break;
            }
    snprintf(path, size, "%s/%s.DTAQ", dir, queue);
    return CWB_OK;
}

static int names(const char *queue, const char *library, char *q, char *l)
{
    char name[64];
    ca_trim_upper(name, queue, sizeof name);
    if (!name[0] || strlen(name) > 10) return CWBDQ_BAD_QUEUE_NAME;
    strcpy(q, name);
    ca_trim_upper(name, library, sizeof name);
    if (!name[0] || strlen(name) > 10) return CWBDQ_BAD_LIBRARY_NAME;
    strcpy(l, name);
    return CWB_OK;
}

static ca_system *signed_on(int systemHandle, int errorHandle, int *rc)
{
    ca_system *sys = ca_object(systemHandle, H_SYSTEM);
    *rc = !sys ? CWBDQ_INVALID_SYSTEM_HANDLE : sys->signedOn ? CWB_OK : ca_signon(sys, errorHandle);
    return *rc ? NULL : sys;
}

/* ---- attributes ---- */
CA_EXPORT int cwbDQ_CreateAttr(void)
{
    ca_lock();
    dq_attributes *a = calloc(1, sizeof *a);
    if (a) a->order = ORDER_FIFO;
    int h = ca_new_handle(H_DQATTR, a);
    ca_unlock();
    return h;
}

CA_EXPORT int cwbDQ_DeleteAttr(int attributes)
{
    ca_lock();
    int rc = ca_object(attributes, H_DQATTR) ? CWB_OK : CWBDQ_INVALID_ATTRIBUTE_HANDLE;
    if (!rc) ca_free_handle(attributes);
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbDQ_SetMaxRecLen(int attributes, int maxRecordLength)
{
    ca_lock();
    dq_attributes *a = ca_object(attributes, H_DQATTR);
    int rc = !a ? CWBDQ_INVALID_ATTRIBUTE_HANDLE : maxRecordLength < 1 || maxRecordLength > 64512 ? CWBDQ_INVALID_QUEUE_LENGTH : CWB_OK;
    if (!rc) a->maxRecordLength = maxRecordLength;
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbDQ_SetKeySize(int attributes, short keySize)
{
    ca_lock();
    dq_attributes *a = ca_object(attributes, H_DQATTR);
    int rc = !a ? CWBDQ_INVALID_ATTRIBUTE_HANDLE : keySize < 0 || keySize > 256 ? CWBDQ_INVALID_KEY_LENGTH : CWB_OK;
    if (!rc) a->keyLength = keySize;
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbDQ_SetOrder(int attributes, short order)
{
    ca_lock();
    dq_attributes *a = ca_object(attributes, H_DQATTR);
    int rc = !a ? CWBDQ_INVALID_ATTRIBUTE_HANDLE : order < ORDER_LIFO || order > ORDER_KEYED ? CWBDQ_INVALID_ORDER : CWB_OK;
    if (!rc) a->order = order;
    ca_unlock();
    return rc;
}

/* ---- queues ---- */
CA_EXPORT int cwbDQ_CreateEx(int systemHandle, const char *queue, const char *library, int attributes, int errorHandle)
{
    char q[11], l[11], path[4096];
    int rc;
    ca_lock();
    ca_error_clear(errorHandle);
    dq_attributes *a = ca_object(attributes, H_DQATTR);
    ca_system *sys = signed_on(systemHandle, errorHandle, &rc);
    if (!rc) rc = !a ? CWBDQ_INVALID_ATTRIBUTE_HANDLE : !a->maxRecordLength ? CWBDQ_INVALID_QUEUE_LENGTH
                : (a->order == ORDER_KEYED) != (a->keyLength > 0) ? CWBDQ_INVALID_KEY_LENGTH : names(queue, library, q, l);
    if (!rc) rc = queue_path(sys->name, l, q, path, sizeof path, 1);
    if (!rc) {
        int fd = open(path, O_WRONLY | O_CREAT | O_EXCL, 0666);
        dq_header h = { "DTAQ", a->maxRecordLength, a->keyLength, a->order, "" };
        if (fd < 0) rc = errno == EEXIST ? CWBDQ_QUEUE_EXISTS : CWBDQ_HOST_ERROR;
        else {
            if (write(fd, &h, sizeof h) != sizeof h) rc = CWBDQ_HOST_ERROR;
            close(fd);
        }
        if (rc == CWBDQ_QUEUE_EXISTS) ca_error_add(errorHandle, "CPF9870 - Object %s type *DTAQ already exists in library %s.", q, l);
    }
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbDQ_DeleteEx(int systemHandle, const char *queue, const char *library, int errorHandle)
{
    char q[11], l[11], path[4096];
    int rc;
    ca_lock();
    ca_error_clear(errorHandle);
    ca_system *sys = signed_on(systemHandle, errorHandle, &rc);
    if (!rc) rc = names(queue, library, q, l);
    if (!rc) rc = queue_path(sys->name, l, q, path, sizeof path, 0);
    if (!rc && unlink(path) != 0) {
        rc = CWBDQ_QUEUE_NOT_FOUND;
        ca_error_add(errorHandle, "CPF9801 - Object %s in library %s not found.", q, l);
    }
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbDQ_OpenEx(int systemHandle, const char *queue, const char *library, int *queueHandle, int errorHandle)
{
    char path[4096];
    int rc;
    if (!queueHandle) return CWB_INVALID_POINTER;
    ca_lock();
    ca_error_clear(errorHandle);
    dq_queue *dq = calloc(1, sizeof *dq);
    ca_system *sys = signed_on(systemHandle, errorHandle, &rc);
    if (!rc) rc = !dq ? CWB_NOT_ENOUGH_MEMORY : names(queue, library, dq->queue, dq->library);
    if (!rc) rc = queue_path(sys->name, dq->library, dq->queue, path, sizeof path, 0);
    if (!rc && access(path, R_OK | W_OK) != 0) {
        rc = CWBDQ_QUEUE_NOT_FOUND;
        ca_error_add(errorHandle, "CPF9801 - Object %s in library %s not found.", dq->queue, dq->library);
    }
    if (!rc) {
        snprintf(dq->system, sizeof dq->system, "%s", sys->name);
        *queueHandle = ca_new_handle(H_DQUEUE, dq);
        dq = NULL;
    }
    free(dq);
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbDQ_Close(int queueHandle)
{
    ca_lock();
    int rc = ca_object(queueHandle, H_DQUEUE) ? CWB_OK : CWBDQ_INVALID_QUEUE_HANDLE;
    if (!rc) ca_free_handle(queueHandle);
    ca_unlock();
    return rc;
}

/* ---- data objects ---- */
CA_EXPORT int cwbDQ_CreateData(void)
{
    ca_lock();
    dq_data *d = calloc(1, sizeof *d);
    if (d) d->searchOrder = 1;
    int h = ca_new_handle(H_DQDATA, d);
    ca_unlock();
    return h;
}

CA_EXPORT int cwbDQ_DeleteData(int data)
{
    ca_lock();
    dq_data *d = ca_object(data, H_DQDATA);
    if (d) { free(d->data); ca_free_handle(data); }
    ca_unlock();
    return d ? CWB_OK : CWBDQ_INVALID_DATA_HANDLE;
}

/* The bytes are copied: to be written, or as the room for what a read returns. */
CA_EXPORT int cwbDQ_SetData(int data, const unsigned char *buffer, int length)
{
    ca_lock();
    dq_data *d = ca_object(data, H_DQDATA);
    int rc = !d ? CWBDQ_INVALID_DATA_HANDLE : length < 0 || length > 64512 ? CWBDQ_BAD_DATA_LENGTH
           : length && !buffer ? CWB_INVALID_POINTER : CWB_OK;
    unsigned char *copy = rc ? NULL : malloc(length ? length : 1);
    if (!rc && !copy) rc = CWB_NOT_ENOUGH_MEMORY;
    if (!rc) {
        memcpy(copy, buffer, length);
        free(d->data);
        d->data = copy;
        d->length = d->capacity = length;
        d->read = 0;
    }
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbDQ_GetData(int data, unsigned char *buffer)
{
    ca_lock();
    dq_data *d = ca_object(data, H_DQDATA);
    int n = d ? (d->read ? d->retLength : d->length) : 0;
    int rc = !d ? CWBDQ_INVALID_DATA_HANDLE : n && !buffer ? CWB_INVALID_POINTER : CWB_OK;
    if (!rc && n) memcpy(buffer, d->data, n);
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbDQ_GetRetDataLen(int data, int *length)
{
    ca_lock();
    dq_data *d = ca_object(data, H_DQDATA);
    if (d && length) *length = d->retLength;
    ca_unlock();
    return !d ? CWBDQ_INVALID_DATA_HANDLE : length ? CWB_OK : CWB_INVALID_POINTER;
}

CA_EXPORT int cwbDQ_SetKey(int data, const unsigned char *key, short keyLength)
{
    ca_lock();
    dq_data *d = ca_object(data, H_DQDATA);
    int rc = !d ? CWBDQ_INVALID_DATA_HANDLE : keyLength < 0 || keyLength > 256 ? CWBDQ_BAD_KEY_LENGTH
           : keyLength && !key ? CWB_INVALID_POINTER : CWB_OK;
    if (!rc) { memcpy(d->key, key, keyLength); d->keyLength = keyLength; }
    ca_unlock();
    return rc;
}

CA_EXPORT int cwbDQ_GetRetKey(int data, unsigned char *key)
{
    ca_lock();
    dq_data *d = ca_object(data, H_DQDATA);
    int rc = !d ? CWBDQ_INVALID_DATA_HANDLE : d->retKeyLength && !key ? CWB_INVALID_POINTER : CWB_OK;
    if (!rc) memcpy(key, d->retKey, d->retKeyLength);
    ca_unlock();
    return rc;
}

/* 1 equal, 2 not equal, 3 greater or equal, 4 greater, 5 less or equal, 6 less (0: any key). */
CA_EXPORT int cwbDQ_SetSearchOrder(int data, short searchOrder)
{
    ca_lock();
    dq_data *d = ca_object(data, H_DQDATA);
    int rc = !d ? CWBDQ_INVALID_DATA_HANDLE : searchOrder < 0 || searchOrder > 6 ? CWB_INVALID_PARAMETER : CWB_OK;
    if (!rc) d->searchOrder = searchOrder;
    ca_unlock();
    return rc;
}

/* With convert on, data is written in the host's CCSID and read back in the client's code page. */
CA_EXPORT int cwbDQ_SetConvert(int data, int convert)
{
    ca_lock();
    dq_data *d = ca_object(data, H_DQDATA);
    if (d) d->convert = convert != 0;
    ca_unlock();
    return d ? CWB_OK : CWBDQ_INVALID_DATA_HANDLE;
}

/* ---- queue files ---- */
static int open_file(dq_queue *q, int *fd, dq_header *h, unsigned char **entries, int *size, int errorHandle)
{
    char path[4096];
    struct stat st;
    int rc = queue_path(q->system, q->library, q->queue, path, sizeof path, 0);
    if (rc) return rc;
    *fd = open(path, O_RDWR);
    if (*fd < 0) {
        ca_error_add(errorHandle, "CPF9801 - Object %s in library %s not found.", q->queue, q->library);
        return CWBDQ_QUEUE_NOT_FOUND;
    }
    flock(*fd, LOCK_EX);
    *entries = NULL;
    if (fstat(*fd, &st) != 0 || read(*fd, h, sizeof *h) != sizeof *h || memcmp(h->magic, "DTAQ", 4) != 0 ||
        !(*entries = malloc(st.st_size - sizeof *h + 1)) ||
        read(*fd, *entries, st.st_size - sizeof *h) != (ssize_t)(st.st_size - sizeof *h)) {
        free(*entries);
        close(*fd);
        return CWBDQ_HOST_ERROR;
    }
    *size = (int)(st.st_size - sizeof *h);
    return CWB_OK;
}

static void close_file(int fd, unsigned char *entries)
{
    free(entries);
    close(fd);
}

static int matches(const unsigned char *entryKey, const dq_data *d, int keyLength)
{
    int c = memcmp(entryKey, d->key, keyLength);
    switch (d->searchOrder) {
    case 1: return c == 0;
    case 2: return c != 0;
    case 3: return c >= 0;
    case 4: return c > 0;
    case 5: return c <= 0;
    case 6: return c < 0;
    default: return 1;
    }
}

static int convert_data(int from, int to, dq_data *d, const unsigned char *src, int n)
{
    int required, errors, first;
    ca_convert(from, to, src, n, NULL, 0, &required, &errors, &first);
    unsigned char *out = malloc(required ? required : 1);
    if (!out) return CWB_NOT_ENOUGH_MEMORY;
    ca_convert(from, to, src, n, out, required, &required, &errors, &first);
    free(d->data);
    d->data = out;
    d->length = d->capacity = required;
    return CWB_OK;
}

CA_EXPORT int cwbDQ_Write(int queueHandle, int data, int commit, int errorHandle)
{
    dq_header h;
    unsigned char *entries;
    int fd, size, rc;
    (void)commit;
    ca_lock();
    ca_error_clear(errorHandle);
    dq_queue *q = ca_object(queueHandle, H_DQUEUE);
    dq_data *d = ca_object(data, H_DQDATA);
    rc = !q ? CWBDQ_INVALID_QUEUE_HANDLE : !d ? CWBDQ_INVALID_DATA_HANDLE : open_file(q, &fd, &h, &entries, &size, errorHandle);
    if (rc) { ca_unlock(); return rc; }
    unsigned char *bytes = d->data;
    int length = d->length;
    dq_data converted = { 0 };
    if (d->convert && convert_data(ca_client_ccsid(), ca_host_ccsid(q->system), &converted, d->data, d->length) == CWB_OK) {
        bytes = converted.data;
        length = converted.length;
    }
    if (h.order == ORDER_KEYED && d->keyLength != h.keyLength) rc = CWBDQ_BAD_KEY_LENGTH;
    else if (length > h.maxRecordLength) rc = CWBDQ_BAD_DATA_LENGTH;
    else if (lseek(fd, 0, SEEK_END) < 0 || write(fd, &length, sizeof length) != sizeof length ||
             write(fd, d->key, h.keyLength) != h.keyLength || write(fd, bytes, length) != length)
        rc = CWBDQ_HOST_ERROR;
    free(converted.data);
    close_file(fd, entries);
    ca_unlock();
    return rc;
}

/* Takes (remove) or looks at the entry: first or last by arrival for FIFO and LIFO queues; for a
   keyed queue the lowest key that meets the search order, the earliest among equal keys. */
static int receive(int queueHandle, int data, int waitTime, int errorHandle, int remove)
{
    time_t deadline = time(NULL) + (waitTime > 0 ? waitTime : 0);
    ca_lock();
    ca_error_clear(errorHandle);
    for (;;) {
        dq_header h;
        unsigned char *entries;
        int fd, size, rc;
        dq_queue *q = ca_object(queueHandle, H_DQUEUE);
        dq_data *d = ca_object(data, H_DQDATA);
        rc = !q ? CWBDQ_INVALID_QUEUE_HANDLE : !d ? CWBDQ_INVALID_DATA_HANDLE : open_file(q, &fd, &h, &entries, &size, errorHandle);
        if (rc) { ca_unlock(); return rc; }
        if (h.order == ORDER_KEYED && d->keyLength != h.keyLength) {
            close_file(fd, entries);
            ca_unlock();
            return CWBDQ_BAD_KEY_LENGTH;
        }
        int found = -1, foundLength = 0;
        for (int at = 0; at + (int)sizeof(int) <= size;) {
            int length;
            memcpy(&length, entries + at, sizeof length);
            const unsigned char *key = entries + at + sizeof length;
            if (h.order != ORDER_KEYED ? found < 0 || h.order == ORDER_LIFO
                : matches(key, d, h.keyLength) && (found < 0 || memcmp(key, entries + found + sizeof(int), h.keyLength) < 0)) {
                found = at;
                foundLength = length;
            }
            at += sizeof length + h.keyLength + length;
        }
        if (found >= 0) {
            const unsigned char *key = entries + found + sizeof(int), *bytes = key + h.keyLength;
            int entrySize = sizeof(int) + h.keyLength + foundLength;
            memcpy(d->retKey, key, h.keyLength);
            d->retKeyLength = h.keyLength;
            if (d->convert) {
                int capacity = d->capacity;
                rc = convert_data(ca_host_ccsid(q->system), ca_client_ccsid(), d, bytes, foundLength);
                if (capacity && d->length > capacity) { d->length = capacity; rc = CWBDQ_DATA_TRUNCATED; }
                d->capacity = capacity;
            } else if (!d->capacity || foundLength > d->capacity) {
                if (d->capacity) rc = CWBDQ_DATA_TRUNCATED;
                int n = d->capacity ? d->capacity : foundLength;
                unsigned char *room = realloc(d->data, n ? n : 1);
                if (room) { memcpy(room, bytes, n); d->data = room; d->length = n; }
                else rc = CWB_NOT_ENOUGH_MEMORY;
            } else
                memcpy(d->data, bytes, foundLength);
            d->retLength = d->convert || foundLength > d->capacity ? d->length : foundLength;
            d->read = 1;
            if (remove) {
                memmove(entries + found, entries + found + entrySize, size - found - entrySize);
                if (lseek(fd, sizeof h, SEEK_SET) < 0 || write(fd, entries, size - entrySize) != size - entrySize ||
                    ftruncate(fd, sizeof h + size - entrySize) != 0)
                    rc = CWBDQ_HOST_ERROR;
            }
            close_file(fd, entries);
            ca_unlock();
            return rc;
        }
        close_file(fd, entries);
        if (waitTime >= 0 && time(NULL) >= deadline) { ca_unlock(); return CWBDQ_TIMED_OUT; }
        ca_unlock();
        usleep(50000);
        ca_lock();
    }
}

CA_EXPORT int cwbDQ_Read(int queueHandle, int data, int waitTime, int errorHandle)
{
    return receive(queueHandle, data, waitTime, errorHandle, 1);
}

CA_EXPORT int cwbDQ_Peek(int queueHandle, int data, int waitTime, int errorHandle)
{
    return receive(queueHandle, data, waitTime, errorHandle, 0);
}

/* Removes every entry, or with a key those whose key equals it. */
CA_EXPORT int cwbDQ_Clear(int queueHandle, const unsigned char *key, short keyLength, int errorHandle)
{
    dq_header h;
    unsigned char *entries;
    int fd, size, rc, kept = 0;
    ca_lock();
    ca_error_clear(errorHandle);
    dq_queue *q = ca_object(queueHandle, H_DQUEUE);
    rc = !q ? CWBDQ_INVALID_QUEUE_HANDLE : open_file(q, &fd, &h, &entries, &size, errorHandle);
    if (rc) { ca_unlock(); return rc; }
    if (keyLength && (h.order != ORDER_KEYED || keyLength != h.keyLength)) rc = CWBDQ_BAD_KEY_LENGTH;
    for (int at = 0; !rc && at + (int)sizeof(int) <= size;) {
        int length;
        memcpy(&length, entries + at, sizeof length);
        int entrySize = sizeof length + h.keyLength + length;
        if (keyLength && memcmp(entries + at + sizeof length, key, keyLength) != 0) {
            memmove(entries + kept, entries + at, entrySize);
            kept += entrySize;
        }
        at += entrySize;
    }
    if (!rc && (lseek(fd, sizeof h, SEEK_SET) < 0 || write(fd, entries, kept) != kept || ftruncate(fd, sizeof h + kept) != 0))
        rc = CWBDQ_HOST_ERROR;
    close_file(fd, entries);
    ca_unlock();
    return rc;
}
