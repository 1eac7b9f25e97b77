/* Stand-in for the Windows Mobile device's system library coredll.dll, so that the programs run
 * under Mono. It holds only the members the code calls:
 * - registry: RegOpenKeyEx, RegQueryValueEx, RegSetValueEx, RegCloseKey over a REGEDIT4-style
 *   text store ([HKEY_CURRENT_USER\key] lines, "name"="value" lines) in the file named by
 *   COREDLL_REGISTRY;
 * - sound and input: PlaySound, MessageBeep, mouse_event;
 * - windows: FindWindow, FindWindowW, GetWindow, SendMessage, SetForegroundWindow,
 *   BringWindowToTop, GetFocus over the window list in the file named by COREDLL_WINDOWS, one
 *   window a line: handle TAB parent handle (0 for top-level) TAB class TAB title;
 * - processes: CreateProcessW; language: GetUserDefaultLangID from LANG.
 * Each call that acts on the device writes one line to stderr, or to the file named by
 * COREDLL_LOG. */
#define _GNU_SOURCE
#include <iconv.h>
#include <spawn.h>
#include <stdarg.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>

#define ERROR_FILE_NOT_FOUND 2
#define ERROR_INVALID_HANDLE 6
#define ERROR_MORE_DATA 234
#define HKEY_CURRENT_USER ((int)0x80000001)
#define REG_SZ 1
#define MAX_KEYS 64
#define MAX_WINDOWS 256
#define GW_HWNDNEXT 2
#define GW_CHILD 5

extern char **environ;

static void devlog(const char *fmt, ...)
{
    const char *path = getenv("COREDLL_LOG");
    FILE *f = path && *path ? fopen(path, "a") : stderr;
    va_list ap;

    if (!f)
        return;
    va_start(ap, fmt);
    vfprintf(f, fmt, ap);
    va_end(ap);
    fputc('\n', f);
    if (f != stderr)
        fclose(f);
}

/* The device's paths use backslashes. */
static char *unix_path(const char *path, char *out, size_t n)
{
    char *c;

    snprintf(out, n, "%s", path);
    for (c = out; *c; c++)
        if (*c == '\\')
            *c = '/';
    return out;
}

static char *narrow(const uint16_t *w, char *out, size_t n)
{
    size_t len = 0;
    char *in = (char *)w, *o = out;
    iconv_t cd;

    if (!w)
        return NULL;
    while (w[len])
        len++;
    len *= 2;
    n--;
    cd = iconv_open("UTF-8", "UTF-16LE");
    iconv(cd, &in, &len, &o, &n);
    iconv_close(cd);
    *o = 0;
    return out;
}

/* ---- registry ---- */

static char *keys[MAX_KEYS]; /* the open keys, by handle - 1 */

static char *load_store(void)
{
    const char *path = getenv("COREDLL_REGISTRY");
    FILE *f = path ? fopen(path, "rb") : NULL;
    char *buf;
    long n;

    if (!f)
        return NULL;
    fseek(f, 0, SEEK_END);
    n = ftell(f);
    rewind(f);
    buf = malloc(n + 1);
    n = fread(buf, 1, n, f);
    buf[n] = 0;
    fclose(f);
    return buf;
}

static char *next_line(char *l)
{
    char *e = strchr(l, '\n');

    return e ? e + 1 : l + strlen(l);
}

/* The line after the key's header, or NULL when the store lacks the key. */
static char *find_key(char *buf, const char *key)
{
    size_t n = strlen(key);
    char *l;

    for (l = buf; buf && *l; l = next_line(l))
        if (l[0] == '[' && !strncasecmp(l + 1, key, n) && l[n + 1] == ']')
            return next_line(l);
    return NULL;
}

/* The line of the named value in the key that starts at s, its end in *end. */
static char *find_value(char *s, const char *name, char **end)
{
    size_t n = strlen(name);
    char *l;

    for (l = s; *l && *l != '['; l = next_line(l))
        if (l[0] == '"' && !strncasecmp(l + 1, name, n) && !strncmp(l + n + 1, "\"=\"", 3)) {
            *end = next_line(l);
            return l;
        }
    return NULL;
}

static const char *open_key(int handle)
{
    return handle >= 1 && handle <= MAX_KEYS ? keys[handle - 1] : NULL;
}

int RegOpenKeyEx(int root, const char *subkey, int options, int sam, int *result)
{
    char key[1024], *buf = load_store();
    int i, rc = ERROR_FILE_NOT_FOUND;

    snprintf(key, sizeof key, "HKEY_CURRENT_USER\\%s", subkey);
    if (root == HKEY_CURRENT_USER && find_key(buf, key))
        for (i = 0; i < MAX_KEYS; i++)
            if (!keys[i]) {
                keys[i] = strdup(key);
                *result = i + 1;
                rc = 0;
                break;
            }
    free(buf);
    return rc;
}

int RegCloseKey(int handle)
{
    if (!open_key(handle))
        return ERROR_INVALID_HANDLE;
    free(keys[handle - 1]);
    keys[handle - 1] = NULL;
    return 0;
}

int RegQueryValueEx(int handle, const char *name, const char *reserved, int *type, char *data, int *size)
{
    const char *key = open_key(handle);
    char *buf, *s, *l, *end, *v, *q;
    int rc = ERROR_FILE_NOT_FOUND, len;

    if (!key)
        return ERROR_INVALID_HANDLE;
    buf = load_store();
    if ((s = find_key(buf, key)) && (l = find_value(s, name, &end))) {
        v = l + strlen(name) + 4;
        q = memrchr(v, '"', end - v);
        len = q ? q - v : 0;
        *type = REG_SZ;
        if (len + 1 > *size) {
            rc = ERROR_MORE_DATA;
        } else {
            memcpy(data, v, len);
            data[len] = 0;
            rc = 0;
        }
        *size = len + 1;
    }
    free(buf);
    return rc;
}

/* The value is taken up to its terminator: size is the caller's UTF-16 byte count. */
int RegSetValueEx(int handle, const char *name, int reserved, int type, const char *data, int size)
{
    const char *key = open_key(handle);
    char *buf, *s, *l, *end;
    FILE *f;

    if (!key)
        return ERROR_INVALID_HANDLE;
    buf = load_store();
    if (!(s = find_key(buf, key))) {
        free(buf);
        return ERROR_FILE_NOT_FOUND;
    }
    if (!(l = find_value(s, name, &end)))
        l = end = s;
    f = fopen(getenv("COREDLL_REGISTRY"), "wb");
    fwrite(buf, 1, l - buf, f);
    fprintf(f, "\"%s\"=\"%s\"\n", name, data);
    fputs(end, f);
    fclose(f);
    free(buf);
    return 0;
}

/* ---- sound and input ---- */

int PlaySound(const uint16_t *sound, void *module, int flags)
{
    char s[4096], path[4096];

    if (!sound) {
        devlog("PlaySound stop");
        return 1;
    }
    devlog("PlaySound %s flags=0x%X", narrow(sound, s, sizeof s), flags);
    return access(unix_path(s, path, sizeof path), F_OK) == 0;
}

int MessageBeep(int type)
{
    devlog("MessageBeep %d", type);
    return 1;
}

void mouse_event(int flags, int dx, int dy, int data, int extra)
{
    devlog("mouse_event flags=0x%X dx=%d dy=%d", flags, dx, dy);
}

/* ---- windows ---- */

typedef struct {
    long handle, parent;
    char cls[256], title[256];
} window;

static window wins[MAX_WINDOWS];

static int load_windows(void)
{
    const char *path = getenv("COREDLL_WINDOWS");
    FILE *f = path ? fopen(path, "r") : NULL;
    char line[600];
    int n = 0;

    if (!f)
        return 0;
    while (n < MAX_WINDOWS && fgets(line, sizeof line, f)) {
        wins[n].title[0] = 0;
        if (sscanf(line, "%ld\t%ld\t%255[^\t\n]\t%255[^\n]", &wins[n].handle, &wins[n].parent,
                   wins[n].cls, wins[n].title) >= 3)
            n++;
    }
    fclose(f);
    return n;
}

static int find_window(long handle, int n)
{
    int i;

    for (i = 0; i < n; i++)
        if (wins[i].handle == handle)
            return i;
    return -1;
}

intptr_t FindWindow(const char *cls, const char *title)
{
    int i, n = load_windows();

    for (i = 0; i < n; i++)
        if (wins[i].parent == 0 && (!cls || !strcmp(cls, wins[i].cls)) &&
            (!title || !strcmp(title, wins[i].title)))
            return wins[i].handle;
    return 0;
}

intptr_t FindWindowW(const uint16_t *cls, const uint16_t *title)
{
    char c[256], t[256];

    return FindWindow(narrow(cls, c, sizeof c), narrow(title, t, sizeof t));
}

int GetWindow(int handle, int cmd)
{
    int j, n = load_windows(), i = find_window(handle, n);

    if (i < 0)
        return 0;
    for (j = 0; j < n; j++) {
        if (cmd == GW_CHILD && wins[j].parent == handle)
            return wins[j].handle;
        if (cmd == GW_HWNDNEXT && j > i && wins[j].parent == wins[i].parent)
            return wins[j].handle;
    }
    return 0;
}

int SendMessage(int handle, int msg, int wparam, int lparam)
{
    devlog("SendMessage hwnd=%d msg=0x%X wParam=%d lParam=%d", handle, msg, wparam, lparam);
    return 0;
}

/* Logs the call and tells whether the window is listed. */
static int to_front(const char *call, int64_t handle)
{
    devlog("%s hwnd=%ld", call, (long)handle);
    return find_window(handle, load_windows()) >= 0;
}

int SetForegroundWindow(int64_t handle)
{
    return to_front("SetForegroundWindow", handle);
}

int BringWindowToTop(int64_t handle)
{
    return to_front("BringWindowToTop", handle);
}

int GetFocus(void)
{
    return 0;
}

/* ---- processes and language ---- */

int CreateProcessW(const uint16_t *app, const uint16_t *cmdline, int pa, int ta, int inherit,
                   int flags, int env, int dir, int startup, int info)
{
    char a[4096] = "", c[4096] = "", path[4096];
    char *argv[] = {path, c, NULL};
    pid_t pid;

    narrow(app, a, sizeof a);
    narrow(cmdline, c, sizeof c);
    devlog("CreateProcessW %s %s", a, c);
    unix_path(a, path, sizeof path);
    if (!c[0])
        argv[1] = NULL;
    return posix_spawnp(&pid, path, NULL, NULL, argv, environ) == 0;
}

int GetUserDefaultLangID(void)
{
    const char *lang = getenv("LANG");

    return lang && !strncmp(lang, "de", 2) ? 0x0407 : 0x0409;
}
