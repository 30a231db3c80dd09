/* Stands in for the two profile (.ini) functions of the Windows library kernel32 that the code declares
   (Common.Declare PDMDeclare: GetPrivateProfileStringA, WritePrivateProfileStringA); Mono finds this library as
   libkernel32.so beside the program. Keys and sections compare without case, as on Windows. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

static char *trim(char *s)
{
    char *e;
    while (isspace((unsigned char)*s)) s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
    return s;
}

/* the file with '\' read as '/', as MONO_IOMAP does for managed paths */
static void path(const char *file, char *out, size_t n)
{
    size_t i;
    for (i = 0; file[i] && i + 1 < n; i++) out[i] = file[i] == '\\' ? '/' : file[i];
    out[i] = 0;
}

/* finds key in [section]: copies its value to value (size n) and returns 1; else 0 */
static int lookup(const char *file, const char *section, const char *key, char *value, size_t n)
{
    char line[4096], name[1024];
    int in = 0;
    FILE *f;
    path(file, name, sizeof name);
    if (!(f = fopen(name, "r"))) return 0;
    while (fgets(line, sizeof line, f)) {
        char *t = trim(line), *eq;
        if (*t == '[') {
            char *end = strchr(t, ']');
            if (end) *end = 0;
            in = strcasecmp(trim(t + 1), section) == 0;
        } else if (in && (eq = strchr(t, '='))) {
            *eq = 0;
            if (strcasecmp(trim(t), key) == 0) {
                snprintf(value, n, "%s", trim(eq + 1));
                fclose(f);
                return 1;
            }
        }
    }
    fclose(f);
    return 0;
}

int GetPrivateProfileStringA(char *section, char *key, char *def, char *buf, int size, char *file)
{
    if (size <= 0) return 0;
    if (!section || !key || !lookup(file, section, key, buf, (size_t)size))
        snprintf(buf, (size_t)size, "%s", def ? def : "");
    return (int)strlen(buf);
}

static int write_profile(const char *section, const char *key, const char *value, const char *file)
{
    char name[1024], line[4096], copy[4096];
    char *text = NULL;
    size_t len = 0;
    int in = 0, done = 0;
    FILE *f, *out;
    if (!section || !key) return 0;
    path(file, name, sizeof name);
    out = open_memstream(&text, &len);
    if ((f = fopen(name, "r"))) {
        while (fgets(line, sizeof line, f)) {
            char *t, *eq;
            strcpy(copy, line);
            t = trim(copy);
            if (*t == '[') {
                char *end = strchr(t, ']');
                if (in && !done) { fprintf(out, "%s=%s\n", key, value ? value : ""); done = 1; }
                if (end) *end = 0;
                in = strcasecmp(trim(t + 1), section) == 0;
            } else if (in && !done && (eq = strchr(t, '='))) {
                *eq = 0;
                if (strcasecmp(trim(t), key) == 0) {
                    if (value) fprintf(out, "%s=%s\n", key, value);
                    done = 1;
                    continue;
                }
            }
            fputs(line, out);
            if (line[0] && line[strlen(line) - 1] != '\n') fputc('\n', out);
        }
        fclose(f);
    }
    if (!done && value) {
        if (!in) fprintf(out, "[%s]\n", section);
        fprintf(out, "%s=%s\n", key, value);
    }
    fclose(out);
    if (!(f = fopen(name, "w"))) { free(text); return 0; }
    fwrite(text, 1, len, f);
    fclose(f);
    free(text);
    return 1;
}

int WritePrivateProfileStringA(char *section, char *key, char *value, char *file)
{
    return write_profile(section, key, value, file);
}
