/* Stands in for kernel32.dll: named pipes (over Unix sockets), named mutexes (over file locks), handles, last error,
   INI files, temporary/Windows/system paths, environment, locale ids, system messages, Sleep, memory status. */
#define _GNU_SOURCE
#include "winapi.h"

#include <ctype.h>
#include <fcntl.h>
#include <limits.h>
#include <poll.h>
#include <pthread.h>
#include <stddef.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/file.h>
#include <sys/socket.h>
#include <sys/stat.h>
#include <sys/sysinfo.h>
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

/* ---- Paths: temporary, Windows and system folders, environment, directories ---- */

#define MAX_PATH 260

static DWORD error_of(int e)
{
    return e == ENOENT || e == ENOTDIR ? ERROR_PATH_NOT_FOUND : e == EEXIST ? ERROR_ALREADY_EXISTS
         : e == ENAMETOOLONG ? ERROR_INVALID_NAME : e == ENOMEM ? ERROR_NOT_ENOUGH_MEMORY : ERROR_ACCESS_DENIED;
}

/* Mono hands "ANSI" strings over as UTF-8: lengths are answered in the characters the caller's string will
   hold, which is what the callers cut their buffers by. */
static DWORD chars(const char *s, size_t n)
{
    DWORD count = 0;
    for (size_t i = 0; i < n; i++) count += ((unsigned char)s[i] & 0xc0) != 0x80;
    return count;
}

/* Hands text to a caller's buffer of size bytes: the length without the terminator when it fits, else the
   size it needs (terminator included), leaving the buffer as it was. */
static DWORD put_string(const char *text, char *buf, DWORD size)
{
    size_t n = strlen(text);
    ok();
    if (n + 1 > size) return (DWORD)(n + 1);
    memcpy(buf, text, n + 1);
    return chars(text, n);
}

static void make_dirs(char *path)
{
    for (char *p = path + 1; *p; p++)
        if (*p == '/') { *p = 0; mkdir(path, 0777); *p = '/'; }
    mkdir(path, 0777);
}

/* The Windows folder is $WINDIR, else <data home>/WinApi/Windows; the system folder is its system32. Both
   are made when first asked for. */
static void windows_dir(char *out, size_t size, int system)
{
    const char *windir = getenv("WINDIR"), *data = getenv("XDG_DATA_HOME"), *home = getenv("HOME");
    if (windir && *windir) winapi_path(windir, out, size);
    else if (data && *data) snprintf(out, size, "%s/WinApi/Windows", data);
    else snprintf(out, size, "%s/.local/share/WinApi/Windows", home && *home ? home : "/tmp");
    if (system) strncat(out, "/system32", size - strlen(out) - 1);
    make_dirs(out);
}

WINAPI DWORD GetWindowsDirectoryA(char *buf, DWORD size)
{
    char dir[PATH_MAX];
    windows_dir(dir, sizeof dir, 0);
    return put_string(dir, buf, size);
}

WINAPI DWORD GetSystemDirectoryA(char *buf, DWORD size)
{
    char dir[PATH_MAX];
    windows_dir(dir, sizeof dir, 1);
    return put_string(dir, buf, size);
}

/* $TMPDIR (as Mono's Path.GetTempPath) or /tmp, ending in a separator. */
WINAPI DWORD GetTempPathA(DWORD size, char *buf)
{
    const char *tmp = getenv("TMPDIR");
    char dir[PATH_MAX];
    if (!tmp || !*tmp) tmp = "/tmp";
    snprintf(dir, sizeof dir, "%s%s", tmp, tmp[strlen(tmp) - 1] == '/' ? "" : "/");
    return put_string(dir, buf, size);
}

/* <path>/<up to 3 chars of prefix><hex number>.tmp; with unique 0 the first free number is taken and the
   file is made, else the name is only formed. Answers the number. */
WINAPI unsigned GetTempFileNameA(const char *path, const char *prefix, unsigned unique, char *out)
{
    char dir[PATH_MAX], name[PATH_MAX + 16];
    if (winapi_path(path, dir, sizeof dir)) { fail(ERROR_INVALID_NAME); return 0; }
    if (strlen(dir) > MAX_PATH - 14) { fail(ERROR_BUFFER_OVERFLOW); return 0; }
    size_t n = strlen(dir);
    const char *sep = dir[n - 1] == '/' ? "" : "/";
    char pre[4];
    snprintf(pre, sizeof pre, "%s", prefix ? prefix : "");
    unsigned start = ((unsigned)getpid() ^ (unsigned)time(NULL)) & 0xffff;
    for (unsigned i = 0; i < 0x10000; i++) {
        unsigned number = unique ? unique & 0xffff : (start + i) & 0xffff;
        if (!unique && number == 0) continue;
        snprintf(name, sizeof name, "%s%s%s%X.tmp", dir, sep, pre, number);
        if (unique) { strcpy(out, name); ok(); return unique; }
        int fd = open(name, O_WRONLY | O_CREAT | O_EXCL | O_CLOEXEC, 0666);
        if (fd >= 0) { close(fd); strcpy(out, name); ok(); return number; }
        if (errno != EEXIST) { fail(error_of(errno)); return 0; }
    }
    fail(ERROR_ALREADY_EXISTS);
    return 0;
}

WINAPI BOOL CreateDirectoryA(const char *path, void *security)
{
    (void)security;
    char dir[PATH_MAX];
    if (winapi_path(path, dir, sizeof dir)) return fail(ERROR_PATH_NOT_FOUND);
    return mkdir(dir, 0777) ? fail(error_of(errno)) : ok();
}

/* Paths here have no short (8.3) forms: a path that exists is its own short and long form. */
static DWORD same_path(const char *in, char *out, DWORD size)
{
    char path[PATH_MAX];
    struct stat st;
    if (winapi_path(in, path, sizeof path)) { fail(ERROR_INVALID_PARAMETER); return 0; }
    if (stat(path, &st)) { fail(errno == ENOENT ? ERROR_FILE_NOT_FOUND : error_of(errno)); return 0; }
    return put_string(in, out, size);
}

WINAPI DWORD GetShortPathNameA(const char *long_path, char *short_path, DWORD size)
{
    return same_path(long_path, short_path, size);
}

WINAPI DWORD GetLongPathNameA(const char *short_path, char *long_path, DWORD size)
{
    return same_path(short_path, long_path, size);
}

/* Names ignore case, as on Windows. */
WINAPI DWORD GetEnvironmentVariableA(const char *name, char *buf, DWORD size)
{
    const char *value = name ? getenv(name) : NULL;
    size_t len = name ? strlen(name) : 0;
    for (char **e = environ; !value && len && *e; e++)
        if (strncasecmp(*e, name, len) == 0 && (*e)[len] == '=') value = *e + len + 1;
    if (!value) { fail(ERROR_ENVVAR_NOT_FOUND); return 0; }
    return put_string(value, buf, size);
}

/* ---- Initialization (INI) files ---- */

/* A file's lines, kept as read (without their line ends) and written back with CR LF. */
struct profile { char **lines; size_t count, cap; };

static int insert_line(struct profile *p, size_t at, const char *text)
{
    if (p->count == p->cap) {
        size_t cap = p->cap ? p->cap * 2 : 32;
        char **lines = realloc(p->lines, cap * sizeof *lines);
        if (!lines) return -1;
        p->lines = lines;
        p->cap = cap;
    }
    char *copy = strdup(text);
    if (!copy) return -1;
    memmove(p->lines + at + 1, p->lines + at, (p->count - at) * sizeof *p->lines);
    p->lines[at] = copy;
    p->count++;
    return 0;
}

static void remove_lines(struct profile *p, size_t from, size_t to)
{
    for (size_t i = from; i < to; i++) free(p->lines[i]);
    memmove(p->lines + from, p->lines + to, (p->count - to) * sizeof *p->lines);
    p->count -= to - from;
}

/* One profile call at a time reads or rewrites a file in this process. */
static pthread_mutex_t profile_lock = PTHREAD_MUTEX_INITIALIZER;

/* Frees the lines and ends the call, keeping the last error set. */
static BOOL unlock_profile(struct profile *p, BOOL result)
{
    DWORD code = winapi_last_error;
    remove_lines(p, 0, p->count);
    free(p->lines);
    pthread_mutex_unlock(&profile_lock);
    winapi_set_last_error(code);
    return result;
}

/* A file named without a folder lives in the Windows folder, as on Windows. */
static int profile_path(const char *file, char *out, size_t size)
{
    if (!file || !*file) return -1;
    if (strchr(file, '\\') || strchr(file, '/')) return winapi_path(file, out, size);
    char dir[PATH_MAX];
    windows_dir(dir, sizeof dir, 0);
    int n = snprintf(out, size, "%s/%s", dir, file);
    return n < 0 || (size_t)n >= size ? -1 : 0;
}

/* 0 when read; -1 (errno set) when the file cannot be read. */
static int load_profile(const char *path, struct profile *p)
{
    FILE *f = fopen(path, "rb");
    if (!f) return -1;
    char *line = NULL;
    size_t cap = 0;
    ssize_t n;
    int rc = 0;
    while (rc == 0 && (n = getline(&line, &cap, f)) >= 0) {
        while (n > 0 && (line[n - 1] == '\n' || line[n - 1] == '\r')) line[--n] = 0;
        rc = insert_line(p, p->count, line);
    }
    free(line);
    fclose(f);
    if (rc) errno = ENOMEM;
    return rc;
}

static BOOL save_profile(const char *path, const struct profile *p)
{
    FILE *f = fopen(path, "wb");
    if (!f) return fail(error_of(errno));
    for (size_t i = 0; i < p->count; i++) fprintf(f, "%s\r\n", p->lines[i]);
    return fclose(f) ? fail(error_of(errno)) : ok();
}

static const char *skip_blanks(const char *s) { return s + strspn(s, " \t"); }
static size_t trimmed_length(const char *s, size_t n)
{
    while (n > 0 && isspace((unsigned char)s[n - 1])) n--;
    return n;
}

/* The name a line opens a section with ("[ name ]"), or NULL. */
static const char *section_of(const char *line, size_t *len)
{
    const char *s = skip_blanks(line);
    if (*s != '[') return NULL;
    s = skip_blanks(s + 1);
    const char *end = strchr(s, ']');
    *len = trimmed_length(s, end ? (size_t)(end - s) : strlen(s));
    return s;
}

/* The key of an entry line (the text before '=', or the whole line), or NULL for blank and comment
   lines; *value gets the text after '=' (NULL when there is none). */
static const char *key_of(const char *line, size_t *len, const char **value)
{
    const char *s = skip_blanks(line), *eq = strchr(s, '=');
    if (!*s || *s == ';') return NULL;
    *len = trimmed_length(s, eq ? (size_t)(eq - s) : strlen(s));
    if (value) *value = eq ? skip_blanks(eq + 1) : NULL;
    return s;
}

/* Names compare without case and without the blanks around them. */
static int same_name(const char *s, size_t len, const char *name)
{
    name = skip_blanks(name);
    return trimmed_length(name, strlen(name)) == len && strncasecmp(s, name, len) == 0;
}

static long find_section(const struct profile *p, const char *name)
{
    size_t len;
    for (size_t i = 0; i < p->count; i++) {
        const char *s = section_of(p->lines[i], &len);
        if (s && same_name(s, len, name)) return (long)i;
    }
    return -1;
}

/* The line after a section's last line (the next section's header, or the end). */
static size_t section_end(const struct profile *p, size_t header)
{
    size_t len, i = header + 1;
    while (i < p->count && !section_of(p->lines[i], &len)) i++;
    return i;
}

static long find_key(const struct profile *p, long header, const char *key)
{
    size_t len;
    if (header < 0) return -1;
    for (size_t i = (size_t)header + 1, end = section_end(p, (size_t)header); i < end; i++) {
        const char *s = key_of(p->lines[i], &len, NULL);
        if (s && same_name(s, len, key)) return (long)i;
    }
    return -1;
}

/* A list of strings in a caller's buffer: each ends with a null, the list with one more. A list that does
   not fit is cut at size - 2 chars and ended with two nulls, and answers size - 2. */
struct list { char *buf; DWORD size, used; int cut; };

static void list_add(struct list *l, const char *s, size_t n)
{
    if (l->cut || l->size < 2) { l->cut = 1; return; }
    if (l->used + n + 1 >= l->size) {
        memcpy(l->buf + l->used, s, l->size - 2 - l->used);
        l->cut = 1;
        return;
    }
    memcpy(l->buf + l->used, s, n);
    l->used += (DWORD)n;
    l->buf[l->used++] = 0;
}

static DWORD list_end(struct list *l)
{
    if (l->size == 0) return 0;
    if (l->size == 1) { l->buf[0] = 0; return 0; }
    if (l->cut) {
        l->buf[l->size - 2] = l->buf[l->size - 1] = 0;
        return chars(l->buf, l->size - 2);
    }
    l->buf[l->used] = 0;
    if (l->used == 0) l->buf[1] = 0;
    return chars(l->buf, l->used);
}

/* A null section lists the file's sections, a null key the section's keys; a value loses the blanks and
   the quotes around it; a missing one gives the default (less its trailing blanks). */
WINAPI DWORD GetPrivateProfileStringA(const char *section, const char *key, const char *def, char *buf,
                                      DWORD size, const char *file)
{
    char path[PATH_MAX];
    struct profile p = {0};
    DWORD n = 0, code = ERROR_FILE_NOT_FOUND;
    pthread_mutex_lock(&profile_lock);
    if (profile_path(file, path, sizeof path) == 0) load_profile(path, &p);
    if (!section || !key) {
        struct list l = {buf, size, 0, 0};
        long header = section ? find_section(&p, section) : -1;
        size_t len, from = header >= 0 ? (size_t)header + 1 : 0, to = header >= 0 ? section_end(&p, header) : p.count;
        for (size_t i = from; (!section || header >= 0) && i < to; i++) {
            const char *s = section ? key_of(p.lines[i], &len, NULL) : section_of(p.lines[i], &len);
            if (s) list_add(&l, s, len);
        }
        n = list_end(&l);
        if (!section || header >= 0) code = ERROR_SUCCESS;
    } else if (size > 0) {
        long k = find_key(&p, find_section(&p, section), key);
        const char *value = def ? def : "";
        size_t len;
        if (k >= 0) {
            key_of(p.lines[k], &len, &value);
            if (!value) value = "";
            code = ERROR_SUCCESS;
        }
        len = trimmed_length(value, strlen(value));
        if (k >= 0 && len >= 2 && (value[0] == '"' || value[0] == '\'') && value[len - 1] == value[0]) {
            value++;
            len -= 2;
        }
        n = (DWORD)(len < size ? len : size - 1);
        while (n < len && n > 0 && ((unsigned char)value[n] & 0xc0) == 0x80) n--;   /* no character cut in two */
        memcpy(buf, value, n);
        buf[n] = 0;
        n = chars(buf, n);
    }
    unlock_profile(&p, 0);
    winapi_set_last_error(code);
    return n;
}

WINAPI DWORD GetProfileStringA(const char *section, const char *key, const char *def, char *buf, DWORD size)
{
    return GetPrivateProfileStringA(section, key, def, buf, size, "win.ini");
}

/* A section's entries as "key=value" strings. */
WINAPI DWORD GetPrivateProfileSectionA(const char *section, char *buf, DWORD size, const char *file)
{
    char path[PATH_MAX];
    struct profile p = {0};
    struct list l = {buf, size, 0, 0};
    pthread_mutex_lock(&profile_lock);
    if (profile_path(file, path, sizeof path) == 0) load_profile(path, &p);
    long header = section ? find_section(&p, section) : -1;
    for (size_t i = header + 1, end = header >= 0 ? section_end(&p, header) : 0; i < end; i++) {
        const char *value, *s;
        size_t len;
        if (!(s = key_of(p.lines[i], &len, &value))) continue;
        if (!value) { list_add(&l, s, len); continue; }
        char *entry;
        int n = asprintf(&entry, "%.*s=%.*s", (int)len, s, (int)trimmed_length(value, strlen(value)), value);
        if (n >= 0) { list_add(&l, entry, (size_t)n); free(entry); }
    }
    DWORD n = list_end(&l);
    unlock_profile(&p, 0);
    winapi_set_last_error(header >= 0 ? ERROR_SUCCESS : ERROR_FILE_NOT_FOUND);
    return n;
}

WINAPI DWORD GetPrivateProfileSectionNamesA(char *buf, DWORD size, const char *file)
{
    return GetPrivateProfileStringA(NULL, NULL, NULL, buf, size, file);
}

/* Sets key=value in a section (made at the file's end when missing, the file too); a null value removes
   the key, a null key the whole section. With no section there is nothing to flush: it answers 0, as
   Windows does after flushing. */
WINAPI BOOL WritePrivateProfileStringA(const char *section, const char *key, const char *value, const char *file)
{
    char path[PATH_MAX];
    struct profile p = {0};
    if (!section) { ok(); return FALSE; }
    if (profile_path(file, path, sizeof path)) return fail(ERROR_INVALID_PARAMETER);
    pthread_mutex_lock(&profile_lock);
    if (load_profile(path, &p) && errno != ENOENT) return unlock_profile(&p, fail(error_of(errno)));
    long header = find_section(&p, section), k = key ? find_key(&p, header, key) : -1;
    int rc = 0, changed = 1;
    if (!key) {
        if (header >= 0) remove_lines(&p, header, section_end(&p, header));
        else changed = 0;
    } else if (!value) {
        if (k >= 0) remove_lines(&p, k, k + 1);
        else changed = 0;
    } else {
        char *line;
        if (asprintf(&line, "%s=%s", key, value) < 0) line = NULL;
        if (!line) rc = -1;
        else if (k >= 0) { free(p.lines[k]); p.lines[k] = line; line = NULL; }
        else if (header >= 0) {
            size_t at = section_end(&p, header);
            while (at > (size_t)header + 1 && !*skip_blanks(p.lines[at - 1])) at--;
            rc = insert_line(&p, at, line);
        } else {
            char *head;
            if (asprintf(&head, "[%s]", section) < 0) rc = -1;
            else {
                rc = insert_line(&p, p.count, head) || insert_line(&p, p.count, line);
                free(head);
            }
        }
        free(line);
    }
    return unlock_profile(&p, rc ? fail(ERROR_NOT_ENOUGH_MEMORY) : changed ? save_profile(path, &p) : ok());
}

/* Replaces a section's lines with the "key=value" strings given (each ended by a null, the list by one
   more); the section is made at the file's end when missing. */
WINAPI BOOL WritePrivateProfileSectionA(const char *section, const char *data, const char *file)
{
    char path[PATH_MAX];
    struct profile p = {0};
    if (!section) return fail(ERROR_INVALID_PARAMETER);
    if (profile_path(file, path, sizeof path)) return fail(ERROR_INVALID_PARAMETER);
    pthread_mutex_lock(&profile_lock);
    if (load_profile(path, &p) && errno != ENOENT) return unlock_profile(&p, fail(error_of(errno)));
    long header = find_section(&p, section);
    int rc = 0;
    if (header >= 0) remove_lines(&p, header + 1, section_end(&p, header));
    else {
        char *head;
        if (asprintf(&head, "[%s]", section) < 0) rc = -1;
        else { rc = insert_line(&p, p.count, head); free(head); }
        header = (long)p.count - 1;
    }
    size_t at = header + 1;
    for (const char *s = data; !rc && s && *s; s += strlen(s) + 1) rc = insert_line(&p, at++, s);
    return unlock_profile(&p, rc ? fail(ERROR_NOT_ENOUGH_MEMORY) : save_profile(path, &p));
}

/* ---- Locale ---- */

#define LOCALE_USER_DEFAULT 0x0400
#define LOCALE_SYSTEM_DEFAULT 0x0800
#define LOCALE_SCURRENCY 0x14
#define LOCALE_SDATE 0x1d
#define LOCALE_SSHORTDATE 0x1f
#define LOCALE_IDATE 0x21
#define LOCALE_FLAGS 0xf0000000u         /* LOCALE_NOUSEROVERRIDE, LOCALE_USE_CP_ACP, LOCALE_RETURN_NUMBER */

/* The locales known here, with the values of the items callers ask for; the user's is the one LC_ALL or
   LANG names (else one of its language, else en_US). */
static const struct locale {
    DWORD lcid;
    const char *name, *date_separator, *short_date, *date_order, *currency;
} locales[] = {
    {0x0409, "en_US", "/", "M/d/yyyy", "0", "$"},
    {0x0809, "en_GB", "/", "dd/MM/yyyy", "1", "£"},
    {0x1009, "en_CA", "/", "dd/MM/yyyy", "1", "$"},
    {0x0c09, "en_AU", "/", "d/MM/yyyy", "1", "$"},
    {0x0407, "de_DE", ".", "dd.MM.yyyy", "1", "€"},
    {0x040c, "fr_FR", "/", "dd/MM/yyyy", "1", "€"},
    {0x0410, "it_IT", "/", "dd/MM/yyyy", "1", "€"},
    {0x0c0a, "es_ES", "/", "dd/MM/yyyy", "1", "€"},
    {0x0413, "nl_NL", "-", "d-M-yyyy", "1", "€"},
    {0x0411, "ja_JP", "/", "yyyy/MM/dd", "2", "¥"},
};
#define LOCALE_COUNT (sizeof locales / sizeof locales[0])

static const struct locale *user_locale(void)
{
    const char *env = getenv("LC_ALL");
    const struct locale *language = NULL;
    if (!env || !*env) env = getenv("LANG");
    for (size_t i = 0; env && i < LOCALE_COUNT; i++) {
        if (strncmp(env, locales[i].name, 5) == 0 && !isalpha((unsigned char)env[5])) return &locales[i];
        if (!language && strncmp(env, locales[i].name, 2) == 0 && !isalpha((unsigned char)env[2])) language = &locales[i];
    }
    return language ? language : &locales[0];
}

WINAPI DWORD GetUserDefaultLCID(void) { return user_locale()->lcid; }
WINAPI DWORD GetSystemDefaultLCID(void) { return user_locale()->lcid; }

/* Mono hands "ANSI" strings over as UTF-8. */
WINAPI unsigned GetACP(void) { return 65001; }

/* Answers the item's length with its terminator (with size 0, the size needed in bytes). */
WINAPI int GetLocaleInfoA(DWORD lcid, DWORD type, char *buf, int size)
{
    const struct locale *l = NULL;
    if (lcid == 0 || lcid == LOCALE_USER_DEFAULT || lcid == LOCALE_SYSTEM_DEFAULT) l = user_locale();
    for (size_t i = 0; !l && i < LOCALE_COUNT; i++)
        if (locales[i].lcid == lcid) l = &locales[i];
    if (!l) { fail(ERROR_INVALID_PARAMETER); return 0; }
    const char *text;
    switch (type & ~LOCALE_FLAGS) {
    case LOCALE_SCURRENCY: text = l->currency; break;
    case LOCALE_SDATE: text = l->date_separator; break;
    case LOCALE_SSHORTDATE: text = l->short_date; break;
    case LOCALE_IDATE: text = l->date_order; break;
    default: fail(ERROR_INVALID_FLAGS); return 0;
    }
    int n = (int)strlen(text) + 1;
    if (size == 0) { ok(); return n; }
    if (n > size || !buf) { fail(ERROR_INSUFFICIENT_BUFFER); return 0; }
    memcpy(buf, text, (size_t)n);
    ok();
    return (int)chars(text, (size_t)n);
}

/* ---- System messages, sleeping, memory ---- */

#define FORMAT_MESSAGE_IGNORE_INSERTS 0x200
#define FORMAT_MESSAGE_FROM_SYSTEM 0x1000
#define FORMAT_MESSAGE_ARGUMENT_ARRAY 0x2000
#define FORMAT_MESSAGE_MAX_WIDTH_MASK 0xff

/* The texts of the codes this stand-in sets. */
static const struct { DWORD code; const char *text; } messages[] = {
    {ERROR_SUCCESS, "The operation completed successfully."},
    {ERROR_FILE_NOT_FOUND, "The system cannot find the file specified."},
    {ERROR_PATH_NOT_FOUND, "The system cannot find the path specified."},
    {ERROR_ACCESS_DENIED, "Access is denied."},
    {ERROR_INVALID_HANDLE, "The handle is invalid."},
    {ERROR_NOT_ENOUGH_MEMORY, "Not enough memory resources are available to process this command."},
    {ERROR_INVALID_PARAMETER, "The parameter is incorrect."},
    {ERROR_BROKEN_PIPE, "The pipe has been ended."},
    {ERROR_BUFFER_OVERFLOW, "The file name is too long."},
    {ERROR_SEM_TIMEOUT, "The semaphore timeout period has expired."},
    {ERROR_INSUFFICIENT_BUFFER, "The data area passed to a system call is too small."},
    {ERROR_INVALID_NAME, "The filename, directory name, or volume label syntax is incorrect."},
    {ERROR_ALREADY_EXISTS, "Cannot create a file when that file already exists."},
    {ERROR_ENVVAR_NOT_FOUND, "The system could not find the environment option that was entered."},
    {ERROR_PIPE_BUSY, "All pipe instances are busy."},
    {ERROR_MORE_DATA, "More data is available."},
    {ERROR_NOT_OWNER, "Attempt to release mutex not owned by caller."},
    {ERROR_PIPE_CONNECTED, "There is a process on other end of the pipe."},
    {ERROR_PIPE_LISTENING, "Waiting for a process to open the other end of the pipe."},
    {ERROR_INVALID_FLAGS, "Invalid flags."},
};

/* Only system messages are offered (no message modules, strings or allocated buffers here); the text
   ends with CR LF unless a maximum width is given. */
WINAPI DWORD FormatMessageA(DWORD flags, const void *source, DWORD id, DWORD language, char *buf, DWORD size,
                            void *arguments)
{
    (void)source; (void)language; (void)arguments;
    if ((flags & ~(FORMAT_MESSAGE_IGNORE_INSERTS | FORMAT_MESSAGE_ARGUMENT_ARRAY | FORMAT_MESSAGE_MAX_WIDTH_MASK))
        != FORMAT_MESSAGE_FROM_SYSTEM) { fail(ERROR_INVALID_PARAMETER); return 0; }
    const char *text = NULL;
    for (size_t i = 0; !text && i < sizeof messages / sizeof messages[0]; i++)
        if (messages[i].code == id) text = messages[i].text;
    if (!text) { fail(ERROR_MR_MID_NOT_FOUND); return 0; }
    const char *end = flags & FORMAT_MESSAGE_MAX_WIDTH_MASK ? "" : "\r\n";
    size_t n = strlen(text) + strlen(end);
    if (!buf || n + 1 > size) { fail(ERROR_INSUFFICIENT_BUFFER); return 0; }
    snprintf(buf, size, "%s%s", text, end);
    ok();
    return (DWORD)n;
}

WINAPI void Sleep(DWORD ms)
{
    if (ms == 0xffffffffu) for (;;) pause();
    struct timespec t = {ms / 1000, (long)(ms % 1000) * 1000000L};
    while (nanosleep(&t, &t) && errno == EINTR) {}
}

struct memory_status { DWORD length, load, total_phys, avail_phys, total_page, avail_page, total_virtual, avail_virtual; };
static DWORD clamp32(unsigned long long v) { return v > 0xffffffffull ? 0xffffffffu : (DWORD)v; }

/* Sizes over 4 GB read as 0xFFFFFFFF, as Windows reports them here; a 64-bit address space always does. */
WINAPI void GlobalMemoryStatus(struct memory_status *m)
{
    struct sysinfo si;
    sysinfo(&si);
    unsigned long long unit = si.mem_unit ? si.mem_unit : 1, total = si.totalram * unit,
                       avail = (si.freeram + si.bufferram) * unit;
    m->length = sizeof *m;
    m->load = total ? (DWORD)(100 - avail * 100 / total) : 0;
    m->total_phys = clamp32(total);
    m->avail_phys = clamp32(avail);
    m->total_page = clamp32(total + si.totalswap * unit);
    m->avail_page = clamp32(avail + si.freeswap * unit);
    m->total_virtual = m->avail_virtual = 0xffffffffu;
}
