/* Stand-in for the Windows kernel32.dll ("Kernel32") under Mono (loaded as libKernel32.so beside the
 * program). Holds the INI functions that Lib's ReadIniFile/WriteIniFile declare:
 * GetPrivateProfileStringA and WritePrivateProfileStringA, reading and writing the INI file as
 * Windows does (sections and keys without regard to case, "key=value" lines, CRLF line ends).
 * Backslashes in the file path are taken as path separators.
 * Also the named file mappings MainObject shares with its viewers (ClassFileMapTG, Class2321FileMap,
 * ClassModbuserver): Create/OpenFileMappingA, MapViewOfFile, UnmapViewOfFile, FlushViewOfFile and
 * CloseHandle over POSIX shared memory (/dev/shm/<name>), and RtlMoveMemory / RtlZeroMemory. */
#include <stdio.h>
#include <stdint.h>
#include <fcntl.h>
#include <unistd.h>
#include <sys/mman.h>
#include <sys/stat.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

static char *fix_path(const char *file)
{
    char *p = strdup(file), *c;
    for (c = p; *c; c++) if (*c == '\\') *c = '/';
    return p;
}

/* Whole file in memory, NUL-terminated; NULL when it cannot be read. */
static char *read_all(const char *path, long *len)
{
    FILE *f = fopen(path, "rb");
    char *buf;
    if (!f) return NULL;
    fseek(f, 0, SEEK_END); *len = ftell(f); fseek(f, 0, SEEK_SET);
    buf = malloc(*len + 1);
    *len = (long)fread(buf, 1, *len, f);
    buf[*len] = 0;
    fclose(f);
    return buf;
}

/* Trims blanks (and CR) from both ends of [*s, *e). */
static void trim(const char **s, const char **e)
{
    while (*s < *e && isspace((unsigned char)**s)) (*s)++;
    while (*e > *s && isspace((unsigned char)(*e)[-1])) (*e)--;
}

static int same(const char *s, const char *e, const char *name)
{
    size_t n = strlen(name);
    return (size_t)(e - s) == n && strncasecmp(s, name, n) == 0;
}

/* Line [s, e) as a section header: returns 1 and the name range. */
static int is_section(const char *s, const char *e, const char **ns, const char **ne)
{
    trim(&s, &e);
    if (e - s < 2 || *s != '[') return 0;
    *ns = s + 1;
    *ne = memchr(s, ']', e - s) ? (const char *)memchr(s, ']', e - s) : e;
    trim(ns, ne);
    return 1;
}

/* Line [s, e) as "key=value": returns 1 and the trimmed key range and value start. */
static int is_key(const char *s, const char *e, const char **ks, const char **ke, const char **vs)
{
    const char *eq = memchr(s, '=', e - s);
    if (!eq) return 0;
    *ks = s; *ke = eq; trim(ks, ke);
    *vs = eq + 1;
    return 1;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                             char *ret, int size, const char *file)
{
    long len = 0;
    char *path = fix_path(file), *buf = read_all(path, &len);
    const char *p, *found = NULL, *fe = NULL;
    int in = 0, n;
    free(path);
    if (size <= 0) { free(buf); return 0; }
    for (p = buf; buf && section && key && *p && !found; ) {
        const char *e = strchr(p, '\n'), *ns, *ne, *ks, *ke, *vs;
        if (!e) e = p + strlen(p);
        if (is_section(p, e, &ns, &ne)) in = same(ns, ne, section);
        else if (in && is_key(p, e, &ks, &ke, &vs) && same(ks, ke, key)) {
            found = vs; fe = e; trim(&found, &fe);
            /* A value in matching quotes is returned without them. */
            if (fe - found >= 2 && (*found == '"' || *found == '\'') && fe[-1] == *found) { found++; fe--; }
        }
        p = *e ? e + 1 : e;
    }
    if (!found) {
        found = def ? def : "";
        fe = found + strlen(found);
        while (fe > found && fe[-1] == ' ') fe--;
    }
    n = (int)(fe - found);
    if (n > size - 1) n = size - 1;
    memcpy(ret, found, n);
    ret[n] = 0;
    free(buf);
    return n;
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value, const char *file)
{
    long len = 0;
    char *path = fix_path(file), *buf = read_all(path, &len);
    const char *p, *sec_end = NULL, *ks_line = NULL, *ke_line = NULL;
    int in = 0, sec_found = 0;
    FILE *f;
    if (!section) { free(path); free(buf); return 0; }
    if (!buf) { buf = strdup(""); len = 0; }
    for (p = buf; *p && !ks_line; ) {
        const char *e = strchr(p, '\n'), *ns, *ne, *ks, *ke, *vs;
        const char *next;
        if (!e) e = p + strlen(p);
        next = *e ? e + 1 : e;
        if (is_section(p, e, &ns, &ne)) {
            if (in) break;
            in = same(ns, ne, section);
            if (in) { sec_found = 1; sec_end = next; }
        } else if (in) {
            if (key && is_key(p, e, &ks, &ke, &vs) && same(ks, ke, key)) { ks_line = p; ke_line = next; }
            else if (e > p && !isspace((unsigned char)*p)) sec_end = next;
        }
        p = next;
    }
    f = fopen(path, "wb");
    free(path);
    if (!f) { free(buf); return 0; }
    if (ks_line) {
        /* The key's line is replaced, or dropped when no value is given. */
        fwrite(buf, 1, ks_line - buf, f);
        if (value) fprintf(f, "%s=%s\r\n", key, value);
        fputs(ke_line, f);
    } else if (sec_found) {
        fwrite(buf, 1, sec_end - buf, f);
        if (sec_end > buf && sec_end[-1] != '\n') fputs("\r\n", f);
        if (key && value) fprintf(f, "%s=%s\r\n", key, value);
        fputs(sec_end, f);
    } else {
        fputs(buf, f);
        if (key && value) {
            if (len > 0 && buf[len - 1] != '\n') fputs("\r\n", f);
            fprintf(f, "[%s]\r\n%s=%s\r\n", section, key, value);
        }
    }
    fclose(f);
    free(buf);
    return 1;
}

/* ---- Named file mappings: a handle is 1 + the slot of its shared-memory descriptor. ---- */
#define MAX_MAPS 64
static int map_fd[MAX_MAPS];
static struct { void *p; size_t n; } views[MAX_MAPS];

static int map_handle(const char *name, int create, long size)
{
    char shm[256], *c;
    int fd, h;
    struct stat st;
    if (!name) return 0;
    snprintf(shm, sizeof shm, "/%s", name);
    for (c = shm + 1; *c; c++) if (*c == '/' || *c == '\\') *c = '_';
    fd = shm_open(shm, O_RDWR | (create ? O_CREAT : 0), 0666);
    if (fd < 0) return 0;
    if (create && fstat(fd, &st) == 0 && st.st_size < size && ftruncate(fd, size) != 0) { close(fd); return 0; }
    for (h = 0; h < MAX_MAPS; h++) if (!map_fd[h]) { map_fd[h] = fd + 1; return h + 1; }
    close(fd);
    return 0;
}

int OpenFileMappingA(int access, int inherit, const char *name) { (void)access; (void)inherit; return map_handle(name, 0, 0); }

/* Only the paging-file kind (hFile = INVALID_HANDLE_VALUE) is made, as the callers ask. */
int CreateFileMappingA(intptr_t hFile, void *sa, int protect, int sizeHigh, int sizeLow, const char *name)
{
    (void)sa; (void)protect;
    if (hFile != -1) return 0;
    return map_handle(name, 1, ((long)sizeHigh << 32) | (unsigned)sizeLow);
}

void *MapViewOfFile(int h, int access, int offHigh, int offLow, int bytes)
{
    struct stat st;
    void *p;
    int v, fd = (h > 0 && h <= MAX_MAPS) ? map_fd[h - 1] - 1 : -1;
    long off = ((long)offHigh << 32) | (unsigned)offLow;
    (void)access;
    if (fd < 0 || fstat(fd, &st) != 0) return NULL;
    size_t n = bytes > 0 ? (size_t)bytes : (size_t)(st.st_size - off);
    for (v = 0; v < MAX_MAPS && views[v].p; v++) ;
    if (v == MAX_MAPS || n == 0) return NULL;
    p = mmap(NULL, n, PROT_READ | PROT_WRITE, MAP_SHARED, fd, off);
    if (p == MAP_FAILED) return NULL;
    views[v].p = p; views[v].n = n;
    return p;
}

int UnmapViewOfFile(void *p)
{
    int v;
    for (v = 0; v < MAX_MAPS; v++)
        if (p && views[v].p == p) { munmap(p, views[v].n); views[v].p = NULL; return 1; }
    return 0;
}

int FlushViewOfFile(void *p, int bytes)
{
    int v;
    (void)bytes;
    for (v = 0; v < MAX_MAPS; v++)
        if (p && views[v].p == p) return msync(p, views[v].n, MS_SYNC) == 0;
    return 0;
}

int CloseHandle(int h)
{
    if (h <= 0 || h > MAX_MAPS || !map_fd[h - 1]) return 0;
    close(map_fd[h - 1] - 1);
    map_fd[h - 1] = 0;
    return 1;
}

void RtlMoveMemory(void *dest, const void *src, int n) { if (n > 0) memmove(dest, src, (size_t)n); }
void RtlZeroMemory(void *dest, int n) { if (n > 0) memset(dest, 0, (size_t)n); }
