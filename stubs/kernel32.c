/*
 * Stand-in for Windows' kernel32, which cannot be had here: a native library (libkernel32.so)
 * with only the three functions that Zenlerio declares, under the names it declares. Mono finds
 * it beside the calling assembly. As on Windows, a backslash in a path separates folders.
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>

static char *unix_path(const char *path)
{
    char *p = strdup(path), *c;
    for (c = p; *c; c++)
        if (*c == '\\') *c = '/';
    return p;
}

static char *trim(char *s)
{
    char *end;
    while (isspace((unsigned char)*s)) s++;
    end = s + strlen(s);
    while (end > s && isspace((unsigned char)end[-1])) *--end = '\0';
    return s;
}

/* Reads the file's lines, without their line ends, into a growing array. */
static char **read_lines(const char *file, int *count, int *crlf)
{
    char *path = unix_path(file), buf[4096], **lines = NULL;
    FILE *f = fopen(path, "r");
    *count = 0;
    free(path);
    if (!f) return NULL;
    while (fgets(buf, sizeof buf, f)) {
        size_t n = strcspn(buf, "\r\n");
        if (*count == 0) *crlf = buf[n] == '\r';
        buf[n] = '\0';
        lines = realloc(lines, (*count + 1) * sizeof *lines);
        lines[(*count)++] = strdup(buf);
    }
    fclose(f);
    return lines;
}

/* The section named by a "[name]" line, copied into name; 0 when the line is no header. */
static int header(const char *line, char *name, size_t size)
{
    char tmp[4096], *t, *close;
    snprintf(tmp, sizeof tmp, "%s", line);
    t = trim(tmp);
    if (*t != '[' || !(close = strchr(t, ']'))) return 0;
    *close = '\0';
    snprintf(name, size, "%s", trim(t + 1));
    return 1;
}

/* The line's key, when it is a "key=value" line, with a pointer to its value. */
static int key_of(const char *line, char *key, size_t size, const char **value)
{
    char tmp[4096];
    const char *eq = strchr(line, '=');
    if (!eq) return 0;
    snprintf(tmp, sizeof tmp, "%.*s", (int)(eq - line), line);
    snprintf(key, size, "%s", trim(tmp));
    *value = eq + 1;
    return 1;
}

int GetPrivateProfileString(const char *section, const char *key, const char *def,
                            char *buffer, int size, const char *file)
{
    char name[4096], value[4096];
    const char *v;
    int count = 0, crlf = 1, i, in = 0;
    size_t n;
    char **lines = read_lines(file, &count, &crlf);

    snprintf(value, sizeof value, "%s", def ? def : "");
    for (i = 0; i < count; i++) {
        if (header(lines[i], name, sizeof name)) {
            in = strcasecmp(name, section) == 0;
        } else if (in && key_of(lines[i], name, sizeof name, &v) && strcasecmp(name, key) == 0) {
            snprintf(name, sizeof name, "%s", v);
            snprintf(value, sizeof value, "%s", trim(name));
            break;
        }
    }
    for (i = 0; i < count; i++) free(lines[i]);
    free(lines);

    if (size <= 0) return 0;
    n = strlen(value);
    if (n > (size_t)size - 1) n = size - 1;
    memcpy(buffer, value, n);
    buffer[n] = '\0';
    return (int)n;
}

int WritePrivateProfileString(const char *section, const char *key, const char *value,
                              const char *file)
{
    char name[4096], entry[8192], *path;
    const char *v;
    int count = 0, crlf = 1, i, in = 0, found = -1, last = -1, done = 0;
    char **lines = read_lines(file, &count, &crlf);
    FILE *f;

    snprintf(entry, sizeof entry, "%s=%s", key, value ? value : "");
    for (i = 0; i < count && found < 0; i++) {
        if (header(lines[i], name, sizeof name)) {
            if (in) break;
            in = strcasecmp(name, section) == 0;
            if (in) last = i;
        } else if (in) {
            if (key_of(lines[i], name, sizeof name, &v) && strcasecmp(name, key) == 0) found = i;
            else if (*lines[i] && strspn(lines[i], " \t") < strlen(lines[i])) last = i;
        }
    }

    path = unix_path(file);
    f = fopen(path, "w");
    free(path);
    if (f) {
        for (i = 0; i < count; i++) {
            fprintf(f, "%s%s", i == found ? entry : lines[i], crlf ? "\r\n" : "\n");
            /* A new key goes after the last line of its section. */
            if (found < 0 && i == last) fprintf(f, "%s%s", entry, crlf ? "\r\n" : "\n");
        }
        if (last < 0) fprintf(f, "[%s]%s%s%s", section, crlf ? "\r\n" : "\n", entry, crlf ? "\r\n" : "\n");
        done = fclose(f) == 0;
    }
    for (i = 0; i < count; i++) free(lines[i]);
    free(lines);
    return done;
}

int GetShortPathName(const char *longPath, char *buffer, int size)
{
    struct stat st;
    char *path = unix_path(longPath);
    int exists = stat(path, &st) == 0;
    size_t n = strlen(longPath);
    free(path);

    /* Without short names, an existing path is its own short name. */
    if (!exists) return 0;
    if (n + 1 > (size_t)size) return (int)n + 1;
    memcpy(buffer, longPath, n + 1);
    return (int)n;
}
