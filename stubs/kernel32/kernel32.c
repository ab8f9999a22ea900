/* Stand-in for the two INI calls of Windows' kernel32 that CXSetup declares
 * (GetPrivateProfileStringA, WritePrivateProfileStringA), built as libkernel32.so so that Mono
 * resolves `Lib "kernel32"` to it. It reads and writes real INI files. Paths come in Windows form
 * ("C:\CXFW\cxfw.pro") and are mapped as MONO_IOMAP=all maps the program's own file calls:
 * backslashes become slashes, each part matches in any case, and "C:" is a folder under the
 * current directory. */
#include <ctype.h>
#include <dirent.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

/* Maps a Windows path onto an existing file or folder, keeping a missing last part as given. */
static void map_path(const char *windows, char *out, size_t size)
{
    char path[4096], *part, *rest;
    snprintf(path, sizeof path, "%s", windows);
    for (char *c = path; *c; c++)
        if (*c == '\\') *c = '/';
    snprintf(out, size, "%s", path[0] == '/' ? "" : ".");
    for (part = strtok_r(path, "/", &rest); part; part = strtok_r(NULL, "/", &rest)) {
        char *match = part;
        DIR *dir = opendir(out[0] ? out : "/");
        struct dirent *entry;
        while (dir && (entry = readdir(dir)))
            if (strcasecmp(entry->d_name, part) == 0) { match = entry->d_name; break; }
        size_t used = strlen(out);
        snprintf(out + used, size - used, "/%s", match);
        if (dir) closedir(dir);
    }
}

/* Whether line is "[section]" (any case). */
static int is_section(const char *line, const char *section)
{
    size_t n = strlen(section);
    return line[0] == '[' && strncasecmp(line + 1, section, n) == 0 && line[n + 1] == ']';
}

/* The value when line is "key=value" (any case, spaces around the key), else NULL. */
static const char *key_value(const char *line, const char *key)
{
    while (isspace((unsigned char)*line)) line++;
    size_t n = strlen(key);
    if (strncasecmp(line, key, n) != 0) return NULL;
    line += n;
    while (*line == ' ' || *line == '\t') line++;
    return *line == '=' ? line + 1 : NULL;
}

uint32_t GetPrivateProfileStringA(const char *section, const char *key, const char *deflt,
                                  char *buffer, uint32_t size, const char *filename)
{
    char path[4096], line[4096];
    const char *found = deflt ? deflt : "";
    char value[4096];
    map_path(filename, path, sizeof path);
    FILE *file = fopen(path, "r");
    int inside = 0;
    while (file && fgets(line, sizeof line, file)) {
        line[strcspn(line, "\r\n")] = 0;
        if (line[0] == '[') { inside = is_section(line, section); continue; }
        const char *v = inside ? key_value(line, key) : NULL;
        if (v) { snprintf(value, sizeof value, "%s", v); found = value; break; }
    }
    if (file) fclose(file);
    if (size == 0) return 0;
    size_t length = strlen(found);
    if (length > (size_t)size - 1) length = (size_t)size - 1;
    memcpy(buffer, found, length);
    buffer[length] = 0;
    return (uint32_t)length;
}

int32_t WritePrivateProfileStringA(const char *section, const char *key, const char *value,
                                   const char *filename)
{
    char path[4096], line[4096];
    map_path(filename, path, sizeof path);
    FILE *file = fopen(path, "r");
    size_t cap = 4096, used = 0;
    char *text = malloc(cap);
    int inside = 0, done = 0, seen = 0;
#define ADD(...) do { char add[8200]; int n = snprintf(add, sizeof add, __VA_ARGS__); \
        while (used + n + 1 > cap) text = realloc(text, cap *= 2); \
        memcpy(text + used, add, n + 1); used += n; } while (0)
    while (file && fgets(line, sizeof line, file)) {
        line[strcspn(line, "\r\n")] = 0;
        if (line[0] == '[') {
            if (inside && !done) { ADD("%s=%s\r\n", key, value); done = 1; }
            inside = is_section(line, section);
            seen |= inside;
        } else if (inside && !done && key_value(line, key)) {
            ADD("%s=%s\r\n", key, value); done = 1;
            continue;
        }
        ADD("%s\r\n", line);
    }
    if (file) fclose(file);
    if (!done) {
        if (!seen) ADD("[%s]\r\n", section);
        ADD("%s=%s\r\n", key, value);
    }
    file = fopen(path, "w");
    if (file) { fputs(text, file); fclose(file); }
    free(text);
    return file != NULL;
}
