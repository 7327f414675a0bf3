/* Stand-in for Windows' kernel32.dll: the two INI file calls that clsINI declares, over real INI
   files ([section] lines, key=value lines; names match without regard to case). */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

static char *trim(char *s)
{
    char *end;
    while (isspace((unsigned char)*s)) s++;
    end = s + strlen(s);
    while (end > s && isspace((unsigned char)end[-1])) *--end = 0;
    return s;
}

/* Reads the file's lines into lines[], returning their count (at most max). */
static int read_lines(const char *file, char lines[][1024], int max)
{
    FILE *f = fopen(file, "r");
    int n = 0;
    if (!f) return 0;
    while (n < max && fgets(lines[n], 1024, f)) {
        lines[n][strcspn(lines[n], "\r\n")] = 0;
        n++;
    }
    fclose(f);
    return n;
}

/* Is the line the header of section app, or a key=value line of key? */
static int is_section(char *line, const char *app)
{
    char tmp[1024], *s;
    strcpy(tmp, line);
    s = trim(tmp);
    if (*s != '[' || !strchr(s, ']')) return -1;
    *strchr(s, ']') = 0;
    return strcasecmp(trim(s + 1), app) == 0;
}
static char *key_value(char *line, const char *key)
{
    static char tmp[1024];
    char *eq;
    strcpy(tmp, line);
    eq = strchr(tmp, '=');
    if (!eq) return NULL;
    *eq = 0;
    return strcasecmp(trim(tmp), key) == 0 ? trim(eq + 1) : NULL;
}

#define MAXLINES 4096
static char lines[MAXLINES][1024];

/* Writes the value (or the default) and one NUL into the buffer, leaving the rest of it as it is. */
int GetPrivateProfileStringA(const char *app, const char *key, const char *def, char *buf, int size, const char *file)
{
    int n = read_lines(file, lines, MAXLINES), in = 0, i, len;
    const char *value = def ? def : "";
    char *v;
    for (i = 0; i < n; i++) {
        int s = is_section(lines[i], app);
        if (s >= 0) in = s;
        else if (in && (v = key_value(lines[i], key))) { value = v; break; }
    }
    len = strlen(value);
    if (len > size - 1) len = size - 1;
    memcpy(buf, value, len);
    buf[len] = 0;
    return len;
}

/* Adds or replaces the key, creating the section and the file when they are missing. */
int WritePrivateProfileStringA(const char *app, const char *key, const char *value, const char *file)
{
    int n = read_lines(file, lines, MAXLINES), in = 0, end = -1, found = -1, i;
    FILE *f;
    for (i = 0; i < n; i++) {
        int s = is_section(lines[i], app);
        if (s >= 0) { in = s; if (s) end = i; }
        else if (in) {
            if (key_value(lines[i], key)) found = i;
            if (*trim(lines[i])) end = i;
        }
    }
    f = fopen(file, "w");
    if (!f) return 0;
    for (i = 0; i < n; i++) {
        if (i != found) fprintf(f, "%s\n", lines[i]);
        else fprintf(f, "%s=%s\n", key, value);
        if (i == end && found < 0) fprintf(f, "%s=%s\n", key, value);
    }
    if (end < 0) fprintf(f, "[%s]\n%s=%s\n", app, key, value);
    fclose(f);
    return 1;
}
