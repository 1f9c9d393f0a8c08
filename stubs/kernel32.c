/*
 * Stand-in for kernel32's profile functions (GetPrivateProfileStringW and
 * WritePrivateProfileString) on a machine without Windows. musasi keeps its
 * settings in musasi.ini through these two calls; nothing else of kernel32 is
 * called. The build compiles this file into libkernel32.so beside musasi.exe.
 *
 * The file is UTF-8 text of "[section]" lines and "key=value" lines. Under
 * Mono the strings arrive as UTF-8; the read buffer is UTF-16 of nSize units.
 * Section and key names match without regard to case, as on Windows, and "\"
 * in the file path is a path separator.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <stdint.h>

/* Reads the whole file into a zero-terminated buffer; NULL when it cannot be read. */
static char *read_all(const char *path, size_t *len)
{
    FILE *fp = fopen(path, "rb");
    char *data;
    if (fp == NULL)
        return NULL;
    fseek(fp, 0, SEEK_END);
    *len = (size_t)ftell(fp);
    fseek(fp, 0, SEEK_SET);
    data = malloc(*len + 1);
    *len = fread(data, 1, *len, fp);
    data[*len] = '\0';
    fclose(fp);
    return data;
}

static char *unix_path(const char *path)
{
    char *p = strdup(path), *c;
    for (c = p; *c; c++)
        if (*c == '\\')
            *c = '/';
    return p;
}

/* Trims blanks from both ends of s[0..*n), returning the new start. */
static const char *trim(const char *s, size_t *n)
{
    while (*n > 0 && (*s == ' ' || *s == '\t')) { s++; (*n)--; }
    while (*n > 0 && (s[*n - 1] == ' ' || s[*n - 1] == '\t' || s[*n - 1] == '\r')) (*n)--;
    return s;
}

static int same_name(const char *s, size_t n, const char *name)
{
    return strlen(name) == n && strncasecmp(s, name, n) == 0;
}

/*
 * Walks the lines of data. For each line it tells the section the line is in
 * (is_section: whether it names section) and, for a key line of that section
 * named key, where its value is. Returns the offset just past the last line of
 * the section (or -1 when the section is missing); *key_line and *key_end get
 * the bounds of the key's line, -1 when the key is missing.
 */
static long find_entry(const char *data, size_t len, const char *section, const char *key,
                       long *key_line, long *key_end, const char **value, size_t *value_len)
{
    size_t pos = 0;
    int in_section = 0;
    long section_end = -1;
    *key_line = *key_end = -1;
    while (pos < len) {
        size_t end = pos, n;
        const char *line, *eq;
        while (end < len && data[end] != '\n')
            end++;
        n = end - pos;
        line = trim(data + pos, &n);
        if (n > 0 && line[0] == '[') {
            const char *close = memchr(line, ']', n);
            size_t name_len = close ? (size_t)(close - line - 1) : n - 1;
            const char *name = trim(line + 1, &name_len);
            in_section = same_name(name, name_len, section);
        } else if (in_section && n > 0 && (eq = memchr(line, '=', n)) != NULL) {
            size_t key_len = (size_t)(eq - line), vlen = n - key_len - 1;
            const char *k = trim(line, &key_len);
            if (*key_line < 0 && same_name(k, key_len, key)) {
                *key_line = (long)pos;
                *key_end = (long)(end < len ? end + 1 : end);
                *value = trim(eq + 1, &vlen);
                *value_len = vlen;
            }
        }
        if (in_section && n > 0)
            section_end = (long)(end < len ? end + 1 : end);
        pos = end + 1;
    }
    return section_end;
}

/* Decodes UTF-8 into at most size-1 UTF-16 units and a terminating zero; returns the units written. */
static uint32_t to_utf16(const char *s, size_t n, uint16_t *buf, uint32_t size)
{
    uint32_t out = 0;
    size_t i = 0;
    if (size == 0)
        return 0;
    while (i < n) {
        unsigned char c = (unsigned char)s[i];
        uint32_t cp;
        int extra = c >= 0xF0 ? 3 : c >= 0xE0 ? 2 : c >= 0xC0 ? 1 : 0;
        cp = extra == 3 ? c & 0x07 : extra == 2 ? c & 0x0F : extra == 1 ? c & 0x1F : c;
        for (i++; extra > 0 && i < n; extra--, i++)
            cp = (cp << 6) | ((unsigned char)s[i] & 0x3F);
        if (cp >= 0x10000) {
            if (out + 2 > size - 1)
                break;
            cp -= 0x10000;
            buf[out++] = (uint16_t)(0xD800 | (cp >> 10));
            buf[out++] = (uint16_t)(0xDC00 | (cp & 0x3FF));
        } else {
            if (out + 1 > size - 1)
                break;
            buf[out++] = (uint16_t)cp;
        }
    }
    buf[out] = 0;
    return out;
}

uint32_t GetPrivateProfileStringW(const char *section, const char *key, const char *def,
                                  uint16_t *buf, uint32_t size, const char *file)
{
    char *path = unix_path(file), *data;
    const char *value = def ? def : "";
    size_t len = 0, value_len = strlen(value);
    long key_line, key_end;
    uint32_t count;

    data = read_all(path, &len);
    if (data != NULL)
        find_entry(data, len, section, key, &key_line, &key_end, &value, &value_len);
    count = to_utf16(value, value_len, buf, size);
    free(data);
    free(path);
    return count;
}

int WritePrivateProfileString(const char *section, const char *key, const char *value, const char *file)
{
    char *path = unix_path(file), *data;
    const char *old_value;
    size_t len = 0, old_len;
    long section_end = -1, key_line = -1, key_end = -1;
    FILE *fp;
    int ok;

    data = read_all(path, &len);
    if (data == NULL)
        data = calloc(1, 1);
    else
        section_end = find_entry(data, len, section, key, &key_line, &key_end, &old_value, &old_len);

    fp = fopen(path, "wb");
    free(path);
    if (fp == NULL) {
        free(data);
        return 0;
    }
    if (key_line >= 0) {
        /* Replace the key's line. */
        fwrite(data, 1, (size_t)key_line, fp);
        fprintf(fp, "%s=%s\r\n", key, value);
        fwrite(data + key_end, 1, len - (size_t)key_end, fp);
    } else if (section_end >= 0) {
        /* Add the key after the last line of its section. */
        fwrite(data, 1, (size_t)section_end, fp);
        if (section_end > 0 && data[section_end - 1] != '\n')
            fputs("\r\n", fp);
        fprintf(fp, "%s=%s\r\n", key, value);
        fwrite(data + section_end, 1, len - (size_t)section_end, fp);
    } else {
        /* Add the section at the end of the file. */
        fwrite(data, 1, len, fp);
        if (len > 0 && data[len - 1] != '\n')
            fputs("\r\n", fp);
        fprintf(fp, "[%s]\r\n%s=%s\r\n", section, key, value);
    }
    ok = fclose(fp) == 0;
    free(data);
    return ok;
}
