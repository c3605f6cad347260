/* Stand-in for the three INI-file functions of the Windows DLL kernel32 that ModuleINI calls,
 * built as libkernel32.so for Mono on Linux. Sections and keys match without regard to case,
 * as on Windows, and "\" in a path is read as a separator. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

#define MAX_LINES 4096

static char *lines[MAX_LINES];
static int count;

static char *trim(char *s)
{
    char *end;
    while (isspace((unsigned char)*s)) s++;
    end = s + strlen(s);
    while (end > s && isspace((unsigned char)end[-1])) *--end = 0;
    return s;
}

static void load(const char *file, char *path)
{
    char buf[4096];
    FILE *f;
    size_t i;
    for (i = 0; file[i] && i < 4095; i++) path[i] = file[i] == '\\' ? '/' : file[i];
    path[i] = 0;
    count = 0;
    if ((f = fopen(path, "r")) == NULL) return;
    while (count < MAX_LINES && fgets(buf, sizeof buf, f)) {
        buf[strcspn(buf, "\r\n")] = 0;
        lines[count++] = strdup(buf);
    }
    fclose(f);
}

static int save(const char *path)
{
    FILE *f = fopen(path, "w");
    int i;
    for (i = 0; i < count; i++) {
        if (f) fprintf(f, "%s\n", lines[i]);
        free(lines[i]);
    }
    count = 0;
    return f != NULL && fclose(f) == 0;
}

static void release(void)
{
    while (count > 0) free(lines[--count]);
}

/* Index of the "[section]" line, or -1. */
static int find_section(const char *section)
{
    char buf[4096], *t;
    int i;
    for (i = 0; i < count; i++) {
        snprintf(buf, sizeof buf, "%s", lines[i]);
        t = trim(buf);
        if (*t == '[' && t[strlen(t) - 1] == ']') {
            t[strlen(t) - 1] = 0;
            if (strcasecmp(trim(t + 1), section) == 0) return i;
        }
    }
    return -1;
}

/* End of the section that starts at line s: the next "[" line, or the end of the file. */
static int section_end(int s)
{
    char buf[4096];
    int i;
    for (i = s + 1; i < count; i++) {
        snprintf(buf, sizeof buf, "%s", lines[i]);
        if (*trim(buf) == '[') break;
    }
    return i;
}

/* Index of the "key=value" line in the section that starts at line s, or -1; *value gets a
 * copy of the trimmed value. */
static int find_key(int s, const char *key, char *value, size_t size)
{
    char buf[4096], *eq;
    int i, end = section_end(s);
    for (i = s + 1; i < end; i++) {
        snprintf(buf, sizeof buf, "%s", lines[i]);
        if ((eq = strchr(buf, '=')) == NULL) continue;
        *eq = 0;
        if (strcasecmp(trim(buf), key) == 0) {
            if (value) snprintf(value, size, "%s", trim(eq + 1));
            return i;
        }
    }
    return -1;
}

static void insert(int at, const char *text)
{
    if (count >= MAX_LINES) return;
    memmove(&lines[at + 1], &lines[at], (count - at) * sizeof *lines);
    lines[at] = strdup(text);
    count++;
}

static void remove_lines(int from, int to)
{
    int i;
    for (i = from; i < to; i++) free(lines[i]);
    memmove(&lines[from], &lines[to], (count - to) * sizeof *lines);
    count -= to - from;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                             char *ret, int size, const char *file)
{
    char path[4096], value[4096];
    int s;
    if (size <= 0) return 0;
    load(file, path);
    snprintf(value, sizeof value, "%s", def ? def : "");
    if (section && key && (s = find_section(section)) >= 0)
        find_key(s, key, value, sizeof value);
    release();
    snprintf(ret, size, "%s", value);
    return (int)strlen(ret);
}

long WritePrivateProfileStringA(const char *section, const char *key, const char *string,
                                const char *file)
{
    char path[4096], line[8192];
    int s, k, end;
    if (section == NULL || key == NULL) return 0;
    load(file, path);
    s = find_section(section);
    k = s >= 0 ? find_key(s, key, NULL, 0) : -1;
    snprintf(line, sizeof line, "%s=%s", key, string ? string : "");
    if (k >= 0 && string == NULL) {
        remove_lines(k, k + 1);
    } else if (k >= 0) {
        free(lines[k]);
        lines[k] = strdup(line);
    } else if (string != NULL) {
        if (s < 0) {
            char header[4096];
            snprintf(header, sizeof header, "[%s]", section);
            s = count;
            insert(count, header);
        }
        end = section_end(s);
        while (end > s + 1 && *lines[end - 1] == 0) end--;
        insert(end, line);
    } else {
        release();
        return 1;
    }
    return save(path);
}

long WritePrivateProfileSectionA(const char *section, const char *string, const char *file)
{
    char path[4096];
    int s;
    if (section == NULL || string != NULL) return 0;
    load(file, path);
    if ((s = find_section(section)) < 0) {
        release();
        return 1;
    }
    remove_lines(s, section_end(s));
    return save(path);
}
