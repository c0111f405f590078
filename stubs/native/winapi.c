/*
 * Native stand-in for the Windows DLLs that Setup declares (kernel32, wininet, user32), which
 * Linux doesn't have. Built with gcc into libkernel32.so, libwininet.so and libuser32.so beside
 * Setup.exe, where Mono looks for them (see README.md).
 *
 * It does the real INI work that every job rests on: GetPrivateProfileString and
 * WritePrivateProfileString, in the UTF-8 ("Declare Auto") and UTF-16 (the ...W aliases) forms,
 * with sections and keys matched without regard to case, Windows paths with backslashes, and
 * writes that create the file, section and key. The rest give plain answers: the locale calls
 * succeed with US English, the machine counts as connected, and posted messages are accepted.
 */
#include <ctype.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

typedef uint16_t wchar16;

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

/* Finds the value of key in section; returns 1 and fills value when found. When key is NULL,
 * value gets the section's keys, each ended by a NUL. */
static int ini_lookup(const char *text, const char *section, const char *key, char *value, size_t size) {
    char line[4096], name[4096];
    int in_section = 0, found = 0;
    size_t used = 0;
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
        if (!key) {
            size_t n = strlen(name) + 1;
            if (used + n < size) { memcpy(value + used, name, n); used += n; }
            found = 1;
        } else if (strcasecmp(name, key) == 0) {
            trimmed(eq + 1, eq + 1 + strlen(eq + 1), value, size);
            size_t n = strlen(value);
            if (n >= 2 && value[0] == '"' && value[n - 1] == '"') {
                memmove(value, value + 1, n - 2);
                value[n - 2] = 0;
            }
            return 1;
        }
    }
    if (!key && size) value[used < size ? used : size - 1] = 0;
    return found;
}

static int get_profile(const char *section, const char *key, const char *def, char *out, int size, const char *path) {
    if (size <= 0) return 0;
    char *text = read_file(path);
    char *value = calloc(65536, 1);
    if (!text || !section || !ini_lookup(text, section, key, value, 65536))
        snprintf(value, 65536, "%s", def ? def : "");
    int n;
    if (!key && section && text) {
        n = 0;
        while (value[n] || value[n + 1]) n++;
        if (value[0]) n++;
        if (n > size - 2) n = size - 2;
        memcpy(out, value, n);
        out[n] = 0;
        out[n + 1] = 0;
    } else {
        n = (int)strlen(value);
        if (n > size - 1) n = size - 1;
        memcpy(out, value, n);
        out[n] = 0;
    }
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

/* Sets key in section (value NULL removes the key, key NULL removes the section), creating the
 * file, the section and the key as needed. */
static int write_profile(const char *section, const char *key, const char *value, const char *path) {
    if (!section || !path) return 0;
    char *text = read_file(path);
    if (!text) text = strdup("");
    char **lines, name[4096];
    int n = split_lines(text, &lines), start = -1, stop = n, keyline = -1, last = -1;
    for (int i = 0; i < n; i++) {
        if (section_of(lines[i], name, sizeof name)) {
            if (start >= 0) { stop = i; break; }
            if (strcasecmp(name, section) == 0) { start = i; last = i; }
        } else if (start >= 0) {
            char t[4096];
            trimmed(lines[i], lines[i] + strlen(lines[i]), t, sizeof t);
            if (t[0]) last = i;
            if (key && keyline < 0 && is_key(lines[i], key)) keyline = i;
        }
    }
    char *file = unix_path(path);
    FILE *f = fopen(file, "wb");
    free(file);
    if (!f) { free(lines); free(text); return 0; }
    for (int i = 0; i < n; i++) {
        if (start >= 0 && !key && i >= start && i < stop) continue;
        if (i == keyline) {
            if (value) fprintf(f, "%s=%s\r\n", key, value);
            continue;
        }
        fprintf(f, "%s\r\n", lines[i]);
        if (i == last && keyline < 0 && key && value) fprintf(f, "%s=%s\r\n", key, value);
    }
    if (start < 0 && key && value) fprintf(f, "[%s]\r\n%s=%s\r\n", section, key, value);
    fclose(f);
    free(lines);
    free(text);
    return 1;
}

/* UTF-16 to a new UTF-8 string (NULL stays NULL). */
static char *to_utf8(const wchar16 *w) {
    if (!w) return NULL;
    size_t n = 0;
    while (w[n]) n++;
    char *s = malloc(n * 3 + 1), *o = s;
    for (size_t i = 0; i < n; i++) {
        uint32_t c = w[i];
        if (c >= 0xD800 && c < 0xDC00 && i + 1 < n) c = 0x10000 + ((c - 0xD800) << 10) + (w[++i] - 0xDC00);
        if (c < 0x80) *o++ = (char)c;
        else if (c < 0x800) { *o++ = 0xC0 | (c >> 6); *o++ = 0x80 | (c & 0x3F); }
        else if (c < 0x10000) { *o++ = 0xE0 | (c >> 12); *o++ = 0x80 | ((c >> 6) & 0x3F); *o++ = 0x80 | (c & 0x3F); }
        else { *o++ = 0xF0 | (c >> 18); *o++ = 0x80 | ((c >> 12) & 0x3F); *o++ = 0x80 | ((c >> 6) & 0x3F); *o++ = 0x80 | (c & 0x3F); }
    }
    *o = 0;
    return s;
}

/* UTF-8 (len bytes, NULs kept) to UTF-16 in out (size units); returns the units written. */
static int to_utf16(const char *s, int len, wchar16 *out, int size) {
    int o = 0;
    for (int i = 0; i < len && o < size; ) {
        unsigned char c = (unsigned char)s[i];
        uint32_t u;
        int k = c < 0x80 ? 1 : c < 0xE0 ? 2 : c < 0xF0 ? 3 : 4;
        u = k == 1 ? c : k == 2 ? c & 0x1F : k == 3 ? c & 0x0F : c & 0x07;
        for (int j = 1; j < k && i + j < len; j++) u = (u << 6) | (s[i + j] & 0x3F);
        i += k;
        if (u >= 0x10000 && o + 1 < size) { u -= 0x10000; out[o++] = 0xD800 + (u >> 10); out[o++] = 0xDC00 + (u & 0x3FF); }
        else out[o++] = (wchar16)u;
    }
    return o;
}

int GetPrivateProfileString(const char *section, const char *key, const char *def, char *out, int size, const char *path) {
    return get_profile(section, key, def, out, size, path);
}

int64_t WritePrivateProfileString(const char *section, const char *key, const char *value, const char *path) {
    return write_profile(section, key, value, path);
}

int GetPrivateProfileStringW(const wchar16 *section, const wchar16 *key, const wchar16 *def, wchar16 *out, int size, const wchar16 *path) {
    if (size <= 0) return 0;
    char *s = to_utf8(section), *k = to_utf8(key), *d = to_utf8(def), *p = to_utf8(path);
    char *buf = calloc((size_t)size * 4 + 2, 1);
    int n = get_profile(s, k, d, buf, size * 4, p);
    int units = to_utf16(buf, n, out, size - 1);
    out[units] = 0;
    free(s); free(k); free(d); free(p); free(buf);
    return units;
}

int WritePrivateProfileStringW(const wchar16 *section, const wchar16 *key, const wchar16 *value, const wchar16 *path) {
    char *s = to_utf8(section), *k = to_utf8(key), *v = to_utf8(value), *p = to_utf8(path);
    int r = write_profile(s, k, v, p);
    free(s); free(k); free(v); free(p);
    return r;
}

int SetLocaleInfoA(int locale, int type, const char *data) { return 1; }

int GetSystemDefaultLCID(void) { return 0x0409; }

int64_t GetExitCodeProcess(int64_t process, int64_t exitCode) { return 1; }

int InternetGetConnectedState(int *flags, int reserved) {
    if (flags) *flags = 0x02; /* INTERNET_CONNECTION_LAN */
    return 1;
}

int PostMessageA(int hwnd, int msg, int wparam, int lparam) { return 1; }
