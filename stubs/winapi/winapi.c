/*
 * Stand-in for the Windows API functions that EvtaRex declares (IniFile, Basics, MsgBoxExHook,
 * ThermoFisher/clsThermoFisher): kernel32 Get/WritePrivateProfileString, user32 (screen saver,
 * input time, window and hook calls), iphlpapi SendARP and mpr WNetGetConnection. Built as
 * libwinapi.so and bound to kernel32, user32, iphlpapi and mpr by EvtaRex.dll.config (Mono
 * dllmap). Strings arrive as the declares marshal them under Mono: ANSI, that is UTF-8.
 */
#define _GNU_SOURCE
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <stdint.h>
#include <time.h>
#include <ifaddrs.h>
#include <netinet/in.h>
#include <arpa/inet.h>
#include <netpacket/packet.h>

/* ---- kernel32: INI files (private profile) ---- */

typedef struct { char **line; int n; } ini_t;

/* The code builds Windows paths ("x/dallazo/\DALLAZO.ini"): backslashes become slashes. */
static char *ini_path(const char *file)
{
    char *p = strdup(file), *c;
    for (c = p; *c; c++) if (*c == '\\') *c = '/';
    return p;
}

/* Reads the file into lines without their CR/LF; a missing file gives no lines. */
static void ini_load(const char *file, ini_t *ini)
{
    char *path = ini_path(file), *buf = NULL, *s, *e;
    size_t len = 0;
    FILE *f = fopen(path, "rb");
    free(path);
    ini->line = NULL; ini->n = 0;
    if (!f) return;
    FILE *m = open_memstream(&buf, &len);
    char chunk[4096]; size_t r;
    while ((r = fread(chunk, 1, sizeof chunk, f)) > 0) fwrite(chunk, 1, r, m);
    fclose(f); fclose(m);
    s = buf;
    if (len >= 3 && memcmp(s, "\xEF\xBB\xBF", 3) == 0) s += 3;
    while (*s) {
        e = strchr(s, '\n');
        size_t l = e ? (size_t)(e - s) : strlen(s);
        ini->line = realloc(ini->line, (ini->n + 1) * sizeof(char *));
        ini->line[ini->n] = strndup(s, l > 0 && s[l - 1] == '\r' ? l - 1 : l);
        ini->n++;
        if (!e) break;
        s = e + 1;
    }
    free(buf);
}

/* Writes the lines back as Windows does, each ended by CR LF. */
static int ini_save(const char *file, ini_t *ini)
{
    char *path = ini_path(file);
    FILE *f = fopen(path, "wb");
    free(path);
    if (!f) return 0;
    for (int i = 0; i < ini->n; i++) fprintf(f, "%s\r\n", ini->line[i]);
    return fclose(f) == 0;
}

static void ini_free(ini_t *ini)
{
    for (int i = 0; i < ini->n; i++) free(ini->line[i]);
    free(ini->line);
}

/* Start and length of s (of *len bytes, or all of it for -1) without surrounding blanks. */
static const char *trim(const char *s, size_t *len)
{
    size_t l = *len == (size_t)-1 ? strlen(s) : *len;
    while (l > 0 && (*s == ' ' || *s == '\t')) { s++; l--; }
    while (l > 0 && (s[l - 1] == ' ' || s[l - 1] == '\t')) l--;
    *len = l;
    return s;
}

static int same(const char *a, size_t la, const char *b)
{
    size_t lb = (size_t)-1;
    b = trim(b, &lb);
    return la == lb && strncasecmp(a, b, la) == 0;
}

/* Index of the header line of section app (compared without case), or -1. */
static int ini_section(ini_t *ini, const char *app)
{
    for (int i = 0; i < ini->n; i++) {
        size_t l = (size_t)-1;
        const char *s = trim(ini->line[i], &l), *e;
        if (*s != '[' || !(e = strchr(s, ']'))) continue;
        l = e - s - 1;
        s = trim(s + 1, &l);
        if (same(s, l, app)) return i;
    }
    return -1;
}

/* Index of the line after the last line of the section that starts at sec. */
static int ini_section_end(ini_t *ini, int sec)
{
    int i = sec + 1;
    while (i < ini->n) {
        size_t l = (size_t)-1;
        if (*trim(ini->line[i], &l) == '[') break;
        i++;
    }
    return i;
}

/* Index of the line "key=..." inside the section at sec, or -1; *value points after '='. */
static int ini_key(ini_t *ini, int sec, const char *key, const char **value)
{
    int end = ini_section_end(ini, sec);
    for (int i = sec + 1; i < end; i++) {
        size_t l = (size_t)-1;
        const char *s = trim(ini->line[i], &l), *e = strchr(s, '=');
        if (*s == ';' || !e) continue;
        l = e - s;
        s = trim(s, &l);
        if (same(s, l, key)) { if (value) *value = e + 1; return i; }
    }
    return -1;
}

/* Copies at most size-1 bytes and the terminator; returns the count copied. */
static int copy_out(char *buf, int size, const char *s, size_t len)
{
    if (!buf || size <= 0) return 0;
    if (len > (size_t)(size - 1)) len = size - 1;
    memcpy(buf, s, len);
    buf[len] = 0;
    return (int)len;
}

int GetPrivateProfileStringA(const char *app, const char *key, const char *def,
                             char *buf, int size, const char *file)
{
    ini_t ini;
    const char *v = NULL;
    int sec, rc;
    size_t l = (size_t)-1;
    if (!def) def = "";
    if (!file) return copy_out(buf, size, def, strlen(def));
    ini_load(file, &ini);
    sec = app && key ? ini_section(&ini, app) : -1;     /* no caller lists sections or keys */
    if (sec >= 0 && ini_key(&ini, sec, key, &v) >= 0) {
        v = trim(v, &l);
        /* A value in matching single or double quotes loses the quotes. */
        if (l >= 2 && (*v == '"' || *v == '\'') && v[l - 1] == *v) { v++; l -= 2; }
        rc = copy_out(buf, size, v, l);
    } else {
        l = strlen(def);        /* trailing blanks of the default are dropped */
        while (l > 0 && def[l - 1] == ' ') l--;
        rc = copy_out(buf, size, def, l);
    }
    ini_free(&ini);
    return rc;
}

/* A NULL key deletes the section, a NULL value deletes the key; all NULL is the flush call,
 * which Windows answers with FALSE. A new key goes after the last line of its section, a new
 * section at the end of the file. */
int WritePrivateProfileStringA(const char *app, const char *key, const char *value, const char *file)
{
    ini_t ini;
    int sec, k, rc;
    char *line = NULL;
    if (!app || !file) return 0;
    ini_load(file, &ini);
    sec = ini_section(&ini, app);
    if (!key || !value) {
        int from = -1, to = 0;
        if (sec >= 0 && !key) { from = sec; to = ini_section_end(&ini, sec); }
        if (sec >= 0 && key && (k = ini_key(&ini, sec, key, NULL)) >= 0) { from = k; to = k + 1; }
        if (from < 0) { ini_free(&ini); return 1; }
        for (k = from; k < to; k++) free(ini.line[k]);
        memmove(ini.line + from, ini.line + to, (ini.n - to) * sizeof(char *));
        ini.n -= to - from;
    } else if (sec >= 0 && (k = ini_key(&ini, sec, key, NULL)) >= 0) {
        /* The key keeps its spelling in the file; only the value changes. */
        size_t l = strchr(ini.line[k], '=') - ini.line[k];
        const char *s = trim(ini.line[k], &l);
        if (asprintf(&line, "%.*s=%s", (int)l, s, value) < 0) line = NULL;
        free(ini.line[k]);
        ini.line[k] = line;
    } else {
        int at;
        ini.line = realloc(ini.line, (ini.n + 2) * sizeof(char *));
        if (sec < 0) {
            if (asprintf(&line, "[%s]", app) < 0) line = NULL;
            ini.line[ini.n++] = line;
            at = ini.n;
        } else {
            at = ini_section_end(&ini, sec);
            while (at > sec + 1 && ini.line[at - 1][0] == 0) at--;
        }
        memmove(ini.line + at + 1, ini.line + at, (ini.n - at) * sizeof(char *));
        ini.n++;
        if (asprintf(&line, "%s=%s", key, value) < 0) line = NULL;
        ini.line[at] = line;
    }
    rc = ini_save(file, &ini);
    ini_free(&ini);
    return rc;
}

/* clsThermoFisher declares the same functions under their names without the A. */
int GetPrivateProfileString(const char *app, const char *key, const char *def,
                            char *buf, int size, const char *file)
{
    return GetPrivateProfileStringA(app, key, def, buf, size, file);
}

int WritePrivateProfileString(const char *app, const char *key, const char *value, const char *file)
{
    return WritePrivateProfileStringA(app, key, value, file);
}

/* ---- user32: screen saver and input time of this process; no desktop here ---- */

#define HWND_DESKTOP_WINDOW 0x10010
#define HWND_SCREEN_SAVER   0x10020
#define WM_CLOSE            0x0010
#define WM_SYSCOMMAND       0x0112
#define SC_SCREENSAVE       0xF140
#define SPI_GETSCREENSAVETIMEOUT  14
#define SPI_SETSCREENSAVETIMEOUT  15
#define SPI_GETSCREENSAVEACTIVE   16
#define SPI_SETSCREENSAVEACTIVE   17
#define SPI_GETSCREENSAVERRUNNING 114

static int saver_timeout = 600, saver_active = 1, saver_running = 0;
static uint32_t last_input;

/* Milliseconds since boot, the clock of GetTickCount; the coarse clock is the one that Mono's
 * Environment.TickCount reads, so that TickCount - dwTime is never negative. */
static uint32_t tick_count(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC_COARSE, &ts);
    return (uint32_t)(ts.tv_sec * 1000 + ts.tv_nsec / 1000000);
}

__attribute__((constructor)) static void start_input_clock(void) { last_input = tick_count(); }

int GetDesktopWindow(void) { return HWND_DESKTOP_WINDOW; }

/* While the screen saver runs, its window holds the foreground; otherwise there is none. */
int GetForegroundWindow(void) { return saver_running ? HWND_SCREEN_SAVER : 0; }

/* SC_SCREENSAVE to the desktop starts the screen saver (if active), WM_CLOSE to it ends it. */
int SendMessageA(int hwnd, int msg, int wparam, int lparam)
{
    (void)lparam;
    if (hwnd == HWND_DESKTOP_WINDOW && msg == WM_SYSCOMMAND && (wparam & 0xFFF0) == SC_SCREENSAVE)
        saver_running = saver_active;
    else if (hwnd == HWND_SCREEN_SAVER && msg == WM_CLOSE)
        saver_running = 0;
    return 0;
}

int SystemParametersInfoA(int action, int uparam, int *pvparam, int winini)
{
    (void)winini;
    switch (action) {
    case SPI_GETSCREENSAVETIMEOUT: if (!pvparam) return 0; *pvparam = saver_timeout; return 1;
    case SPI_SETSCREENSAVETIMEOUT: if (uparam <= 0) return 0; saver_timeout = uparam; return 1;
    case SPI_GETSCREENSAVEACTIVE: if (!pvparam) return 0; *pvparam = saver_active; return 1;
    case SPI_SETSCREENSAVEACTIVE: saver_active = uparam != 0; return 1;
    case SPI_GETSCREENSAVERRUNNING: if (!pvparam) return 0; *pvparam = saver_running; return 1;
    }
    return 0;
}

/* A key event is input: it ends a running screen saver and resets the input time. */
void keybd_event(unsigned char vk, unsigned char scan, int64_t flags, int64_t extra)
{
    (void)vk; (void)scan; (void)flags; (void)extra;
    last_input = tick_count();
    saver_running = 0;
}

typedef struct { uint32_t cbSize, dwTime; } LASTINPUTINFO;

int GetLastInputInfo(LASTINPUTINFO *plii)
{
    if (!plii || plii->cbSize != sizeof(LASTINPUTINFO)) return 0;
    plii->dwTime = last_input;
    return 1;
}

/* MsgBoxExHook: no Windows desktop and no hooks here. SetWindowsHookEx fails (NULL), so the
 * hook procedure never runs and the message box shows where WinForms puts it. */
void *SetWindowsHookEx(int id, void *proc, void *hinst, int thread) { (void)id; (void)proc; (void)hinst; (void)thread; return NULL; }
int UnhookWindowsHookEx(void *hook) { (void)hook; return 0; }
void *CallNextHookEx(void *hook, int code, void *wparam, void *lparam) { (void)hook; (void)code; (void)wparam; (void)lparam; return NULL; }
int SetDlgItemText(void *hwnd, int item, const char *text) { (void)hwnd; (void)item; (void)text; return 0; }
int SetWindowPos(void *hwnd, int after, int x, int y, int cx, int cy, unsigned flags) { (void)hwnd; (void)after; (void)x; (void)y; (void)cx; (void)cy; (void)flags; return 0; }
int GetWindowRect(void *hwnd, int *rect) { (void)hwnd; if (rect) memset(rect, 0, 4 * sizeof(int)); return 0; }
void *GetParent(void *hwnd) { (void)hwnd; return NULL; }

/* ---- iphlpapi: SendARP from the kernel's ARP table and the machine's own interfaces ---- */

#define NO_ERROR 0
#define ERROR_BAD_NET_NAME 67
#define ERROR_INVALID_PARAMETER 87

static int parse_mac(const char *s, unsigned char *mac)
{
    unsigned int b[6];
    if (sscanf(s, "%x:%x:%x:%x:%x:%x", &b[0], &b[1], &b[2], &b[3], &b[4], &b[5]) != 6) return 0;
    for (int i = 0; i < 6; i++) mac[i] = (unsigned char)b[i];
    return 1;
}

/* DestIP is the IPv4 address in network byte order, as the caller packs it. */
int SendARP(uint32_t dest, uint32_t src, unsigned char *mac, int *len)
{
    unsigned char found[6];
    int ok = 0;
    (void)src;
    if (!mac || !len || *len <= 0) return ERROR_INVALID_PARAMETER;
    FILE *f = fopen("/proc/net/arp", "r");
    if (f) {
        char line[256], ip[64], hw[64];
        unsigned int type, flags;
        struct in_addr a;
        while (!ok && fgets(line, sizeof line, f))
            if (sscanf(line, "%63s %x %x %63s", ip, &type, &flags, hw) == 4 && (flags & 2)
                && inet_aton(ip, &a) && a.s_addr == dest)
                ok = parse_mac(hw, found);
        fclose(f);
    }
    if (!ok) {      /* an address of this machine answers with its own interface's address */
        struct ifaddrs *list, *i, *j;
        if (getifaddrs(&list) == 0) {
            for (i = list; i && !ok; i = i->ifa_next)
                if (i->ifa_addr && i->ifa_addr->sa_family == AF_INET
                    && ((struct sockaddr_in *)i->ifa_addr)->sin_addr.s_addr == dest)
                    for (j = list; j && !ok; j = j->ifa_next)
                        if (j->ifa_addr && j->ifa_addr->sa_family == AF_PACKET && strcmp(i->ifa_name, j->ifa_name) == 0
                            && ((struct sockaddr_ll *)j->ifa_addr)->sll_halen == 6) {
                            memcpy(found, ((struct sockaddr_ll *)j->ifa_addr)->sll_addr, 6);
                            ok = 1;
                        }
            freeifaddrs(list);
        }
    }
    if (!ok) return ERROR_BAD_NET_NAME;
    if (*len > 6) *len = 6;
    memcpy(mac, found, *len);
    return NO_ERROR;
}

/* ---- mpr: there are no network drives here ---- */

#define ERROR_NOT_CONNECTED 2250

int WNetGetConnectionA(const char *local, char *remote, int *len)
{
    (void)local; (void)remote; (void)len;
    return ERROR_NOT_CONNECTED;
}
