/*
 * Native stand-in for the Windows DLLs that Setup declares (kernel32, wininet, user32), which
 * Linux doesn't have. Built with gcc into libkernel32.so, libwininet.so and libuser32.so beside
 * Setup.exe, where Mono looks for them (see README.md).
 *
 * It does the real INI work that every job rests on: GetPrivateProfileString and
 * WritePrivateProfileString (the "Declare Auto" forms, UTF-8 here), with sections and keys
 * matched without regard to case, Windows paths with backslashes, and writes that create the
 * file, section and key. The other calls answer from this machine: the locale calls from its LANG
 * (as WindowsHost seeds the system language), the connection state from its network interfaces;
 * posted messages are accepted.
 */
#include <ctype.h>
#include <ifaddrs.h>
#include <net/if.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

/* The path as this system writes it: backslashes become slashes. */
static char *unix_path(const char *path) {
    char *p = strdup(path ? path : "");
    for (char *c = p; *c; c++)
        if (*c == '\\') *c = '/';
    return p;
}

static char *read_file(const char *path) {
    char *p = unix_path(path);
    FILE *f = fopen(p, "rb");
    free(p);
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    long n = ftell(f);
    fseek(f, 0, SEEK_SET);
    char *buf = malloc(n + 1);
    n = (long)fread(buf, 1, n, f);
    buf[n] = 0;
    fclose(f);
    return buf;
}

/* Copies text without leading and trailing blanks into out (size bytes). */
static void trimmed(const char *start, const char *end, char *out, size_t size) {
    while (start < end && isspace((unsigned char)*start)) start++;
    while (end > start && isspace((unsigned char)end[-1])) end--;
    size_t n = (size_t)(end - start);
    if (n >= size) n = size - 1;
    memcpy(out, start, n);
    out[n] = 0;
}

/* Finds the value of key in section; returns 1 and fills value when found. */
static int ini_lookup(const char *text, const char *section, const char *key, char *value, size_t size) {
    char line[4096], name[4096];
    int in_section = 0;
    const char *p = text;
    while (p && *p) {
        const char *eol = strchr(p, '\n');
        const char *end = eol ? eol : p + strlen(p);
        trimmed(p, end, line, sizeof line);
        p = eol ? eol + 1 : NULL;
        if (line[0] == '[') {
            char *close = strchr(line, ']');
            if (close) *close = 0;
            trimmed(line + 1, line + strlen(line), name, sizeof name);
            in_section = strcasecmp(name, section) == 0;
            continue;
        }
        char *eq = strchr(line, '=');
        if (!in_section || !eq || line[0] == ';') continue;
        trimmed(line, eq, name, sizeof name);
        if (strcasecmp(name, key) == 0) {
            trimmed(eq + 1, eq + 1 + strlen(eq + 1), value, size);
            size_t n = strlen(value);
            if (n >= 2 && value[0] == '"' && value[n - 1] == '"') {
                memmove(value, value + 1, n - 2);
                value[n - 2] = 0;
            }
            return 1;
        }
    }
    return 0;
}

static int get_profile(const char *section, const char *key, const char *def, char *out, int size, const char *path) {
    if (size <= 0) return 0;
    char *text = read_file(path);
    char *value = calloc(65536, 1);
    if (!text || !section || !key || !ini_lookup(text, section, key, value, 65536))
        snprintf(value, 65536, "%s", def ? def : "");
    int n = (int)strlen(value);
    if (n > size - 1) n = size - 1;
    memcpy(out, value, n);
    out[n] = 0;
    free(value);
    free(text);
    return n;
}

/* Splits text into lines (without their line ends); returns the count. */
static int split_lines(char *text, char ***lines) {
    int n = 0, cap = 16;
    *lines = malloc(cap * sizeof(char *));
    char *p = text;
    while (*p) {
        char *eol = strchr(p, '\n');
        if (n == cap) *lines = realloc(*lines, (cap *= 2) * sizeof(char *));
        (*lines)[n++] = p;
        if (!eol) break;
        if (eol > p && eol[-1] == '\r') eol[-1] = 0;
        *eol = 0;
        p = eol + 1;
    }
    return n;
}

/* The section name of a "[name]" line into name, or 0 when the line is no section header. */
static int section_of(const char *line, char *name, size_t size) {
    char t[4096];
    trimmed(line, line + strlen(line), t, sizeof t);
    char *close = strchr(t, ']');
    if (t[0] != '[' || !close) return 0;
    trimmed(t + 1, close, name, size);
    return 1;
}

/* Whether the line is "key=..." for this key. */
static int is_key(const char *line, const char *key) {
    char name[4096];
    const char *eq = strchr(line, '=');
    if (!eq) return 0;
    trimmed(line, eq, name, sizeof name);
    return strcasecmp(name, key) == 0;
}

/* Sets key in section, creating the file, the section and the key as needed. */
static int64_t write_profile(const char *section, const char *key, const char *value, const char *path) {
    if (!section || !key || !path) return 0;
    if (!value) value = "";
    char *text = read_file(path);
    if (!text) text = strdup("");
    char **lines, name[4096];
    int n = split_lines(text, &lines), start = -1, keyline = -1, last = -1;
    for (int i = 0; i < n; i++) {
        if (section_of(lines[i], name, sizeof name)) {
            if (start >= 0) break;
            if (strcasecmp(name, section) == 0) { start = i; last = i; }
        } else if (start >= 0) {
            char t[4096];
            trimmed(lines[i], lines[i] + strlen(lines[i]), t, sizeof t);
            if (t[0]) last = i;
            if (keyline < 0 && is_key(lines[i], key)) keyline = i;
        }
    }
    char *file = unix_path(path);
    FILE *f = fopen(file, "wb");
    free(file);
    if (!f) { free(lines); free(text); return 0; }
    for (int i = 0; i < n; i++) {
        if (i == keyline) {
            fprintf(f, "%s=%s\r\n", key, value);
            continue;
        }
        fprintf(f, "%s\r\n", lines[i]);
        if (i == last && keyline < 0) fprintf(f, "%s=%s\r\n", key, value);
    }
    if (start < 0) fprintf(f, "[%s]\r\n%s=%s\r\n", section, key, value);
    fclose(f);
    free(lines);
    free(text);
    return 1;
}

/* Mono copies a Declare's String arguments back after the call (VB's copy-in/copy-out), reading
 * as many UTF-8 bytes as the string has characters, which cuts a non-ASCII character short and
 * throws. Once used, the bytes of non-ASCII characters are made '?', so that any cut is valid. */
static void used(char *s) {
    for (; s && *s; s++)
        if ((unsigned char)*s >= 0x80) *s = '?';
}

int GetPrivateProfileString(char *section, char *key, char *def, char *out, int size, char *path) {
    int n = get_profile(section, key, def, out, size, path);
    used(section); used(key); used(def); used(path);
    return n;
}

int64_t WritePrivateProfileString(char *section, char *key, char *value, char *path) {
    int64_t written = write_profile(section, key, value, path);
    used(section); used(key); used(value); used(path);
    return written;
}

/* The Windows locale id of this machine's LANG ("en_US.UTF-8" gives 0x0409); 0x1000, the id of a
 * locale Windows doesn't name, for any other. */
int GetSystemDefaultLCID(void) {
    static const struct { const char *name; int lcid; } locales[] = {
        {"en_US", 0x0409}, {"en_GB", 0x0809}, {"en_AU", 0x0C09}, {"en_CA", 0x1009}, {"en_NZ", 0x1409},
        {"en_IE", 0x1809}, {"en_ZA", 0x1C09}, {"en_JM", 0x2009}, {"en_BZ", 0x2809}, {"en_TT", 0x2C09},
        {"en_ZW", 0x3009}, {"en_PH", 0x3409}, {"en_IN", 0x4009}, {"en_MY", 0x4409}, {"en_SG", 0x4809},
        {"fr_FR", 0x040C}, {"de_DE", 0x0407}, {"es_ES", 0x0C0A}, {"it_IT", 0x0410}, {"pt_BR", 0x0416},
        {"nl_NL", 0x0413}, {"ru_RU", 0x0419}, {"ja_JP", 0x0411}, {"zh_CN", 0x0804}, {"ar_SA", 0x0401},
        {"hi_IN", 0x0439}, {"ta_IN", 0x0449}, {"ms_MY", 0x043E},
    };
    const char *lang = getenv("LC_ALL");
    if (!lang || !*lang) lang = getenv("LANG");
    if (!lang) return 0x1000;
    for (size_t i = 0; i < sizeof locales / sizeof locales[0]; i++)
        if (strncmp(lang, locales[i].name, 5) == 0) return locales[i].lcid;
    return 0x1000;
}

/* Succeeds for this machine's locale only, as Windows changes only the user's own locale. */
int SetLocaleInfoA(int locale, int type, const char *data) {
    return locale == GetSystemDefaultLCID() && data && *data;
}

/* Connected (INTERNET_CONNECTION_LAN) when an interface other than loopback is up and running
 * with an address; else offline. */
int InternetGetConnectedState(int *flags, int reserved) {
    struct ifaddrs *list, *a;
    int up = 0;
    if (getifaddrs(&list) == 0) {
        for (a = list; a; a = a->ifa_next)
            if (a->ifa_addr && (a->ifa_flags & IFF_UP) && (a->ifa_flags & IFF_RUNNING) && !(a->ifa_flags & IFF_LOOPBACK)) up = 1;
        freeifaddrs(list);
    }
    if (flags) *flags = up ? 0x02 : 0x20;
    return up;
}

int PostMessageA(int hwnd, int msg, int wparam, int lparam) { return 1; }
