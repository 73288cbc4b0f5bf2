/*
 * Stand-in for the Windows DLL functions (KERNEL32, SHELL32) that the program reaches through its
 * Declare statements: GetPrivateProfileStringA, WritePrivateProfileStringA, GetWindowsDirectoryA,
 * ShellExecuteA, SHBrowseForFolder and SHGetPathFromIDList. winapi.targets builds it with gcc as
 * libwinapi.so, and the <dllmap> entries in Shisetu.exe.config send each Lib spelling here.
 * Mono passes "Ansi" strings as UTF-8, and paths arrive with "\", which is mapped to "/" here
 * (MONO_IOMAP does not reach native code). The folder picker is zenity, the file opener xdg-open.
 */
#define _GNU_SOURCE
#include <errno.h>
#include <fcntl.h>
#include <pthread.h>
#include <spawn.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/wait.h>
#include <unistd.h>

extern char **environ;

/* A copy of a Windows path with "\" turned into "/"; the caller frees it. */
static char *unix_path(const char *path)
{
    char *p = strdup(path), *c;
    for (c = p; *c; c++)
        if (*c == '\\')
            *c = '/';
    return p;
}

static void trim(const char **a, const char **z)
{
    while (*a < *z && (**a == ' ' || **a == '\t' || **a == '\r'))
        (*a)++;
    while (*z > *a && ((*z)[-1] == ' ' || (*z)[-1] == '\t' || (*z)[-1] == '\r'))
        (*z)--;
}

/* Section and key names compare without regard to ASCII case. */
static int same_name(const char *a, size_t n, const char *name)
{
    return n == strlen(name) && strncasecmp(a, name, n) == 0;
}

/* The whole file in memory; NULL when it cannot be read. */
static char *read_file(const char *path, size_t *len)
{
    FILE *f = fopen(path, "rb");
    char *buf = NULL;
    size_t cap = 0, n = 0, got;
    if (!f)
        return NULL;
    do {
        if (n == cap)
            buf = realloc(buf, cap = cap ? cap * 2 : 4096);
        got = fread(buf + n, 1, cap - n, f);
        n += got;
    } while (got > 0);
    fclose(f);
    *len = n;
    return buf;
}

struct ini_hit {
    int section;              /* the section was found */
    size_t insert_at;         /* where a new key of the section goes (after its last key line) */
    const char *key, *key_end; /* the key as the file spells it */
    const char *value, *value_end;
    const char *line, *line_end; /* the key's line, without its line end */
};

/* Looks for key in section; returns 1 when the key is there. */
static int ini_find(const char *buf, size_t len, const char *section, const char *key,
                    struct ini_hit *hit)
{
    size_t pos = 0;
    int inside = 0;
    memset(hit, 0, sizeof *hit);
    if (len >= 3 && memcmp(buf, "\xEF\xBB\xBF", 3) == 0)
        pos = 3;
    while (pos < len) {
        const char *line = buf + pos, *end = memchr(line, '\n', len - pos), *a, *z;
        size_t next;
        if (!end)
            end = buf + len;
        next = end - buf + (end < buf + len);
        a = line;
        z = end;
        trim(&a, &z);
        if (a < z && *a == '[') {
            const char *close = memchr(a, ']', z - a), *na = a + 1, *nz = close;
            if (inside)
                break;
            if (close) {
                trim(&na, &nz);
                if (same_name(na, nz - na, section)) {
                    inside = hit->section = 1;
                    hit->insert_at = next;
                }
            }
        } else if (inside && a < z && *a != ';') {
            const char *eq = memchr(a, '=', z - a), *ka = a, *kz = eq;
            if (eq) {
                hit->insert_at = next;
                trim(&ka, &kz);
                if (same_name(ka, kz - ka, key)) {
                    hit->key = ka;
                    hit->key_end = kz;
                    hit->value = eq + 1;
                    hit->value_end = z;
                    trim(&hit->value, &hit->value_end);
                    hit->line = line;
                    hit->line_end = end > line && end[-1] == '\r' ? end - 1 : end;
                    return 1;
                }
            }
        }
        pos = next;
    }
    return 0;
}

/* Copies at most size - 1 bytes, not splitting a UTF-8 character, and a NUL. */
static int copy_out(char *out, int size, const char *s, size_t n)
{
    if (size <= 0)
        return 0;
    if (n > (size_t)size - 1) {
        n = size - 1;
        while (n > 0 && ((unsigned char)s[n] & 0xC0) == 0x80)
            n--;
    }
    memcpy(out, s, n);
    out[n] = '\0';
    return (int)n;
}

int GetPrivateProfileStringA(const char *lpAppName, const char *lpKeyName, const char *lpDefault,
                             char *lpReturnedString, int nSize, const char *lpFileName)
{
    char *path = unix_path(lpFileName), *buf;
    size_t len;
    struct ini_hit hit;
    int ret;
    const char *d = lpDefault ? lpDefault : "", *dz = d + strlen(d);

    buf = read_file(path, &len);
    free(path);
    if (buf && ini_find(buf, len, lpAppName, lpKeyName, &hit))
        ret = copy_out(lpReturnedString, nSize, hit.value, hit.value_end - hit.value);
    else {
        trim(&d, &dz);
        ret = copy_out(lpReturnedString, nSize, d, dz - d);
    }
    free(buf);
    return ret;
}

int WritePrivateProfileStringA(const char *lpAppName, const char *lpKeyName, const char *lpString,
                               const char *lpFileName)
{
    char *path = unix_path(lpFileName), *buf;
    const char *eol = "\r\n", *lf;
    size_t len = 0, cut_from, cut_to;
    struct ini_hit hit;
    FILE *f;
    int ok;

    buf = read_file(path, &len);
    if (!buf)
        buf = malloc(1);
    lf = memchr(buf, '\n', len);
    if (lf && (lf == buf || lf[-1] != '\r'))
        eol = "\n";

    f = fopen(path, "wb");
    free(path);
    if (!f) {
        free(buf);
        return 0;
    }
    if (ini_find(buf, len, lpAppName, lpKeyName, &hit)) {
        /* key=value replaces the key's line */
        cut_from = hit.line - buf;
        cut_to = hit.line_end - buf;
        fwrite(buf, 1, cut_from, f);
        fwrite(hit.key, 1, hit.key_end - hit.key, f);
        fprintf(f, "=%s", lpString);
    } else {
        /* a new key after the section's last key, or a new section at the end */
        cut_from = cut_to = hit.section ? hit.insert_at : len;
        fwrite(buf, 1, cut_from, f);
        if (cut_from > 0 && buf[cut_from - 1] != '\n')
            fputs(eol, f);
        if (!hit.section)
            fprintf(f, "[%s]%s", lpAppName, eol);
        fprintf(f, "%s=%s%s", lpKeyName, lpString, eol);
    }
    fwrite(buf + cut_to, 1, len - cut_to, f);
    ok = fclose(f) == 0;
    free(buf);
    return ok;
}

/* The folder named by SHISETU_WINDIR, else /etc. The length is counted in characters (UTF-16
 * units), as the caller cuts the returned String with Mid. */
int GetWindowsDirectoryA(char *lpBuffer, int uSize)
{
    const char *dir = getenv("SHISETU_WINDIR"), *c;
    size_t n;
    int chars = 0;
    if (!dir || !*dir)
        dir = "/etc";
    n = strlen(dir);
    if (n + 1 > (size_t)uSize)
        return (int)n + 1;
    memcpy(lpBuffer, dir, n + 1);
    for (c = dir; *c; c++)
        if (((unsigned char)*c & 0xC0) != 0x80)
            chars += ((unsigned char)*c >= 0xF0) ? 2 : 1;
    return chars;
}

static void *reap(void *pid)
{
    int status;
    while (waitpid((pid_t)(intptr_t)pid, &status, 0) < 0 && errno == EINTR)
        ;
    return NULL;
}

/* Opens lpFile with the desktop's default program (xdg-open) in its own session, on /dev/null,
 * without waiting for it. Returns 42 once it has started, 2 (file not found) when it cannot. */
int ShellExecuteA(int hwnd, const char *lpOperation, const char *lpFile, const char *lpParameters,
                  const char *lpDirectory, int nShowCmd)
{
    char *file = unix_path(lpFile);
    char *argv[] = {"xdg-open", file, NULL};
    posix_spawnattr_t attr;
    posix_spawn_file_actions_t actions;
    pthread_t thread;
    pthread_attr_t tattr;
    pid_t pid;
    int err;

    posix_spawnattr_init(&attr);
    posix_spawnattr_setflags(&attr, POSIX_SPAWN_SETSID);
    posix_spawn_file_actions_init(&actions);
    posix_spawn_file_actions_addopen(&actions, STDIN_FILENO, "/dev/null", O_RDONLY, 0);
    posix_spawn_file_actions_addopen(&actions, STDOUT_FILENO, "/dev/null", O_WRONLY, 0);
    posix_spawn_file_actions_adddup2(&actions, STDOUT_FILENO, STDERR_FILENO);
    err = posix_spawnp(&pid, "xdg-open", &actions, &attr, argv, environ);
    posix_spawn_file_actions_destroy(&actions);
    posix_spawnattr_destroy(&attr);
    free(file);
    if (err)
        return 2;
    pthread_attr_init(&tattr);
    pthread_attr_setdetachstate(&tattr, PTHREAD_CREATE_DETACHED);
    pthread_create(&thread, &tattr, reap, (void *)(intptr_t)pid);
    pthread_attr_destroy(&tattr);
    return 42;
}

/* BROWSEINFO as Mono marshals clsDisk's structure (natural C alignment on 32 and 64 bits). */
typedef struct {
    int hwndOwner;
    int pidlRoot;
    char *pszDisplayName;
    char *lpszTitle;
    int ulFlags;
    void *lpfn;
    char *lParam;
    int iImage;
} BROWSEINFO;

/* Folders chosen so far; the "item list" handed back is the index + 1 (never freed, like the
 * caller's pidls). */
static char **chosen;
static int nchosen;

/* A modal zenity folder dialog. Returns a nonzero token on OK, 0 on cancel. */
int SHBrowseForFolder(BROWSEINFO *lpbi)
{
    char *title = NULL, out[4096];
    char *argv[] = {"zenity", "--file-selection", "--directory", NULL, NULL};
    posix_spawn_file_actions_t actions;
    size_t n = 0;
    ssize_t got;
    int fds[2], err, status = 0;
    pid_t pid;

    if (lpbi->lpszTitle && asprintf(&title, "--title=%s", lpbi->lpszTitle) >= 0)
        argv[3] = title;
    if (pipe2(fds, O_CLOEXEC) != 0) {
        free(title);
        return 0;
    }
    posix_spawn_file_actions_init(&actions);
    posix_spawn_file_actions_adddup2(&actions, fds[1], STDOUT_FILENO);
    err = posix_spawnp(&pid, "zenity", &actions, NULL, argv, environ);
    posix_spawn_file_actions_destroy(&actions);
    close(fds[1]);
    free(title);
    if (!err) {
        while ((got = read(fds[0], out + n, sizeof out - 1 - n)) > 0 ||
               (got < 0 && errno == EINTR))
            if (got > 0)
                n += got;
        while (waitpid(pid, &status, 0) < 0 && errno == EINTR)
            ;
    }
    close(fds[0]);
    while (n > 0 && (out[n - 1] == '\n' || out[n - 1] == '\r'))
        n--;
    out[n] = '\0';
    if (err || n == 0 || !WIFEXITED(status) || WEXITSTATUS(status) != 0)
        return 0;
    chosen = realloc(chosen, (nchosen + 1) * sizeof *chosen);
    chosen[nchosen++] = strdup(out);
    return nchosen;
}

/* Copies the chosen folder, NUL-terminated, into the caller's 256-byte buffer; returns 1, or 0
 * when the token is unknown or the path does not fit. */
int SHGetPathFromIDList(int pidl, char *pszPath)
{
    if (pidl < 1 || pidl > nchosen || strlen(chosen[pidl - 1]) >= 256)
        return 0;
    strcpy(pszPath, chosen[pidl - 1]);
    return 1;
}
