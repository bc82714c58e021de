/* Stands in for kernel32.dll: named pipes (over Unix sockets), named mutexes (over file locks), handles, last error. */
#define _GNU_SOURCE
#include "winapi.h"

#include <ctype.h>
#include <fcntl.h>
#include <poll.h>
#include <pthread.h>
#include <stddef.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/file.h>
#include <sys/socket.h>
#include <sys/stat.h>
#include <sys/un.h>
#include <time.h>
#include <unistd.h>

#define PIPE_READMODE_MESSAGE 0x2
#define PIPE_UNLIMITED_INSTANCES 255
#define NMPWAIT_NOWAIT 1
#define NMPWAIT_WAIT_FOREVER 0xffffffffu
#define MAX_HANDLES 256

__thread DWORD winapi_last_error;

/* One kernel object behind a handle. A pipe instance listens on the socket named after the pipe (instances
   of one pipe in this process share that socket) and holds at most one client; a message travels as its
   length (4 bytes) and its bytes, and the rest of a message partly read waits in msg. A named mutex holds a
   shared lock on a file named after it while a handle is open; a mutex exists while anyone holds one. */
enum kind { K_FREE, K_PIPE, K_MUTEX };
struct object {
    enum kind kind;
    char key[sizeof(((struct sockaddr_un *)0)->sun_path)];
    int listen_fd, conn_fd, message_mode;
    char *msg;
    size_t msg_len, msg_pos;
    int lock_fd, owned;
};

static struct object objects[MAX_HANDLES];
static pthread_mutex_t table_lock = PTHREAD_MUTEX_INITIALIZER;

static BOOL fail(DWORD code) { winapi_set_last_error(code); return FALSE; }
static BOOL ok(void) { winapi_set_last_error(ERROR_SUCCESS); return TRUE; }

/* Handles look like Windows ones: multiples of 4 from 4 up. */
static HANDLE handle_of(int index) { return (index + 1) * 4; }
static struct object *object_of(HANDLE h, enum kind kind)
{
    int index = h / 4 - 1;
    if (h % 4 != 0 || index < 0 || index >= MAX_HANDLES || objects[index].kind != kind) return NULL;
    return &objects[index];
}

static int new_object(enum kind kind)
{
    for (int i = 0; i < MAX_HANDLES; i++)
        if (objects[i].kind == K_FREE) {
            memset(&objects[i], 0, sizeof objects[i]);
            objects[i].kind = kind;
            objects[i].listen_fd = objects[i].conn_fd = objects[i].lock_fd = -1;
            return i;
        }
    return -1;
}

/* \\.\pipe\Name (names ignore case) is the abstract socket "WinApi/<uid>/pipe/name" of this machine. */
static int pipe_address(const char *name, struct sockaddr_un *addr, socklen_t *len, char *key)
{
    const char *p = name;
    for (; p && *p; p++)
        if (strncasecmp(p, "\\pipe\\", 6) == 0) break;
    if (!p || !*p || !p[6]) return -1;
    memset(addr, 0, sizeof *addr);
    addr->sun_family = AF_UNIX;
    int n = snprintf(addr->sun_path + 1, sizeof addr->sun_path - 1, "WinApi/%u/pipe/%s", (unsigned)getuid(), p + 6);
    if (n < 0 || n >= (int)sizeof addr->sun_path - 1) return -1;
    for (char *c = addr->sun_path + 1; *c; c++) *c = (char)tolower((unsigned char)*c);
    if (key) memcpy(key, addr->sun_path + 1, (size_t)n + 1);
    *len = (socklen_t)(offsetof(struct sockaddr_un, sun_path) + 1 + n);
    return 0;
}

static int write_all(int fd, const void *buf, size_t n)
{
    for (const char *p = buf; n > 0;) {
        ssize_t w = send(fd, p, n, MSG_NOSIGNAL);
        if (w < 0 && errno == EINTR) continue;
        if (w <= 0) return -1;
        p += w;
        n -= (size_t)w;
    }
    return 0;
}

static int read_all(int fd, void *buf, size_t n)
{
    for (char *p = buf; n > 0;) {
        ssize_t r = recv(fd, p, n, 0);
        if (r < 0 && errno == EINTR) continue;
        if (r <= 0) return -1;
        p += r;
        n -= (size_t)r;
    }
    return 0;
}

static int send_message(int fd, const void *buf, DWORD n)
{
    uint32_t len = n;
    return write_all(fd, &len, sizeof len) || write_all(fd, buf, n) ? -1 : 0;
}

/* Reads the next whole message into *msg; -1 when the other end has gone. */
static int receive_message(int fd, char **msg, size_t *len)
{
    uint32_t n;
    if (read_all(fd, &n, sizeof n)) return -1;
    char *buf = malloc(n ? n : 1);
    if (!buf || read_all(fd, buf, n)) { free(buf); return -1; }
    *msg = buf;
    *len = n;
    return 0;
}

static void drop_client(struct object *o)
{
    if (o->conn_fd >= 0) close(o->conn_fd);
    o->conn_fd = -1;
    free(o->msg);
    o->msg = NULL;
    o->msg_len = o->msg_pos = 0;
}

WINAPI HANDLE_RESULT CreateNamedPipeA(const char *name, DWORD open_mode, DWORD pipe_mode, DWORD max_instances,
                                      DWORD out_size, DWORD in_size, DWORD timeout, void *security)
{
    (void)open_mode; (void)out_size; (void)in_size; (void)timeout; (void)security;
    struct sockaddr_un addr;
    socklen_t len;
    char key[sizeof addr.sun_path];
    if (pipe_address(name, &addr, &len, key)) { fail(ERROR_INVALID_NAME); return INVALID_HANDLE_VALUE; }

    pthread_mutex_lock(&table_lock);
    int instances = 0, shared_fd = -1;
    for (int i = 0; i < MAX_HANDLES; i++)
        if (objects[i].kind == K_PIPE && strcmp(objects[i].key, key) == 0) {
            instances++;
            shared_fd = objects[i].listen_fd;
        }
    DWORD limit = max_instances >= PIPE_UNLIMITED_INSTANCES ? MAX_HANDLES : max_instances;
    int fd = -1;
    if (instances > 0 && (DWORD)instances < limit) fd = fcntl(shared_fd, F_DUPFD_CLOEXEC, 0);
    else if (instances == 0) {
        fd = socket(AF_UNIX, SOCK_STREAM | SOCK_CLOEXEC, 0);
        /* A pipe that another process serves already is busy: instances are not shared across processes. */
        if (fd >= 0 && (bind(fd, (struct sockaddr *)&addr, len) || listen(fd, 16))) { close(fd); fd = -1; }
    }
    int index = fd >= 0 ? new_object(K_PIPE) : -1;
    if (index < 0) {
        if (fd >= 0) close(fd);
        pthread_mutex_unlock(&table_lock);
        fail(ERROR_PIPE_BUSY);
        return INVALID_HANDLE_VALUE;
    }
    struct object *o = &objects[index];
    strcpy(o->key, key);
    o->listen_fd = fd;
    o->message_mode = (pipe_mode & PIPE_READMODE_MESSAGE) != 0;
    pthread_mutex_unlock(&table_lock);
    ok();
    return handle_of(index);
}

/* Waits for a client (overlapped waits are not offered). */
WINAPI BOOL ConnectNamedPipe(HANDLE pipe, void *overlapped)
{
    (void)overlapped;
    struct object *o = object_of(pipe, K_PIPE);
    if (!o) return fail(ERROR_INVALID_HANDLE);
    if (o->conn_fd >= 0) return fail(ERROR_PIPE_CONNECTED);
    int fd;
    do fd = accept4(o->listen_fd, NULL, NULL, SOCK_CLOEXEC); while (fd < 0 && errno == EINTR);
    if (fd < 0) return fail(ERROR_BROKEN_PIPE);
    o->conn_fd = fd;
    return ok();
}

WINAPI BOOL DisconnectNamedPipe(HANDLE pipe)
{
    struct object *o = object_of(pipe, K_PIPE);
    if (!o) return fail(ERROR_INVALID_HANDLE);
    drop_client(o);
    return ok();
}

/* Reads from the client's current message; in message mode a message longer than the buffer leaves its
   rest for the next read and answers ERROR_MORE_DATA. Only pipe handles are readable here. */
WINAPI BOOL ReadFile(HANDLE file, void *buffer, DWORD count, DWORD *read, void *overlapped)
{
    (void)overlapped;
    if (read) *read = 0;
    struct object *o = object_of(file, K_PIPE);
    if (!o) return fail(ERROR_INVALID_HANDLE);
    if (o->conn_fd < 0) return fail(ERROR_PIPE_LISTENING);
    if (count == 0) return ok();
    if (o->msg_pos >= o->msg_len) {
        free(o->msg);
        o->msg = NULL;
        o->msg_len = o->msg_pos = 0;
        if (receive_message(o->conn_fd, &o->msg, &o->msg_len)) return fail(ERROR_BROKEN_PIPE);
    }
    size_t rest = o->msg_len - o->msg_pos, n = rest < count ? rest : count;
    memcpy(buffer, o->msg + o->msg_pos, n);
    o->msg_pos += n;
    if (read) *read = (DWORD)n;
    return o->message_mode && o->msg_pos < o->msg_len ? fail(ERROR_MORE_DATA) : ok();
}

/* Connects to a pipe instance (waiting up to timeout ms while all are busy; at once ERROR_FILE_NOT_FOUND
   when the pipe does not exist), writes one message, reads the answer, and closes. */
WINAPI BOOL CallNamedPipeA(const char *name, const void *in, DWORD in_size, void *out, DWORD out_size,
                           DWORD *read, DWORD timeout)
{
    struct sockaddr_un addr;
    socklen_t len;
    if (read) *read = 0;
    if (pipe_address(name, &addr, &len, NULL)) return fail(ERROR_INVALID_NAME);
    if (timeout == 0) timeout = 50;               /* NMPWAIT_USE_DEFAULT_WAIT */
    struct timespec start, now;
    clock_gettime(CLOCK_MONOTONIC, &start);
    int fd;
    for (;;) {
        fd = socket(AF_UNIX, SOCK_STREAM | SOCK_CLOEXEC, 0);
        if (fd < 0) return fail(ERROR_NOT_ENOUGH_MEMORY);
        if (connect(fd, (struct sockaddr *)&addr, len) == 0) break;
        int e = errno;
        close(fd);
        if (e == ECONNREFUSED || e == ENOENT) return fail(ERROR_FILE_NOT_FOUND);
        clock_gettime(CLOCK_MONOTONIC, &now);
        long waited = (now.tv_sec - start.tv_sec) * 1000 + (now.tv_nsec - start.tv_nsec) / 1000000;
        if (timeout == NMPWAIT_NOWAIT || (timeout != NMPWAIT_WAIT_FOREVER && waited >= (long)timeout))
            return fail(ERROR_SEM_TIMEOUT);
        poll(NULL, 0, 10);
    }
    char *answer = NULL;
    size_t answer_len = 0;
    DWORD code = ERROR_SUCCESS;
    if (send_message(fd, in, in_size)) code = ERROR_BROKEN_PIPE;
    else if (receive_message(fd, &answer, &answer_len)) code = ERROR_BROKEN_PIPE;
    else {
        size_t n = answer_len < out_size ? answer_len : out_size;
        memcpy(out, answer, n);
        if (read) *read = (DWORD)n;
        if (n < answer_len) code = ERROR_MORE_DATA;
    }
    free(answer);
    close(fd);
    return code == ERROR_SUCCESS ? ok() : fail(code);
}

/* A named mutex is the file <tmp>/WinApi-<uid>/mutex.<name>: every handle holds a shared lock on it, and
   whoever can lock it exclusively is alone, so creates it. Ownership is kept within this process. */
WINAPI HANDLE_RESULT CreateMutexA(void *security, BOOL initial_owner, const char *name)
{
    (void)security;
    int lock_fd = -1, created = 1;
    if (name && *name) {
        const char *tmp = getenv("TMPDIR");
        char dir[512], path[1024];
        snprintf(dir, sizeof dir, "%s/WinApi-%u", tmp && *tmp ? tmp : "/tmp", (unsigned)getuid());
        mkdir(dir, 0700);
        int n = snprintf(path, sizeof path, "%s/mutex.", dir);
        for (const char *c = name; *c && n < (int)sizeof path - 1; c++) path[n++] = *c == '/' ? '_' : *c;
        path[n] = 0;
        int dir_fd = open(dir, O_RDONLY | O_DIRECTORY | O_CLOEXEC);
        if (dir_fd < 0) { fail(ERROR_ACCESS_DENIED); return 0; }
        flock(dir_fd, LOCK_EX);               /* makes the look and the shared lock one step */
        lock_fd = open(path, O_RDWR | O_CREAT | O_CLOEXEC, 0600);
        if (lock_fd >= 0) {
            created = flock(lock_fd, LOCK_EX | LOCK_NB) == 0;
            flock(lock_fd, LOCK_SH);
        }
        close(dir_fd);
        if (lock_fd < 0) { fail(ERROR_ACCESS_DENIED); return 0; }
    }
    pthread_mutex_lock(&table_lock);
    int index = new_object(K_MUTEX);
    if (index >= 0) {
        objects[index].lock_fd = lock_fd;
        objects[index].owned = created && initial_owner;
    }
    pthread_mutex_unlock(&table_lock);
    if (index < 0) {
        if (lock_fd >= 0) close(lock_fd);
        fail(ERROR_NOT_ENOUGH_MEMORY);
        return 0;
    }
    winapi_set_last_error(created ? ERROR_SUCCESS : ERROR_ALREADY_EXISTS);
    return handle_of(index);
}

WINAPI BOOL ReleaseMutex(HANDLE mutex)
{
    struct object *o = object_of(mutex, K_MUTEX);
    if (!o) return fail(ERROR_INVALID_HANDLE);
    if (!o->owned) return fail(ERROR_NOT_OWNER);
    o->owned = 0;
    return ok();
}

WINAPI BOOL CloseHandle(HANDLE object)
{
    pthread_mutex_lock(&table_lock);
    struct object *o = object_of(object, K_PIPE);
    if (!o) o = object_of(object, K_MUTEX);
    if (o) {
        drop_client(o);
        if (o->listen_fd >= 0) close(o->listen_fd);
        if (o->lock_fd >= 0) close(o->lock_fd);
        o->kind = K_FREE;
    }
    pthread_mutex_unlock(&table_lock);
    return o ? ok() : fail(ERROR_INVALID_HANDLE);
}

WINAPI DWORD GetLastError(void) { return winapi_last_error; }
