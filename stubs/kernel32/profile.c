/* Stand-in for kernel32.dll's GetPrivateProfileString and WritePrivateProfileStringA,
   which the launcher declares for GallaliaUPDATE.ini and which Mono cannot give it.
   Built into libprofile.so and loaded with LD_PRELOAD. It reads and writes INI files as
   Windows does: [section] and key=value, names matched without regard to case, the
   default when the section or the key is missing, the file and the section made on the
   first write, and backslashes in paths taken as folder separators. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

static char *unix_path(const char *file)
{
    char *path = strdup(file), *p;
    for (p = path; *p; p++)
        if (*p == '\\')
            *p = '/';
    return path;
}

static char *read_all(const char *file)
{
    char *path = unix_path(file), *text;
    FILE *f = fopen(path, "rb");
    long n = 0;
    free(path);
    if (f && fseek(f, 0, SEEK_END) == 0)
        n = ftell(f), rewind(f);
    text = calloc(n + 1, 1);
    if (f) {
        n = (long)fread(text, 1, n, f);
        fclose(f);
    }
    text[n] = 0;
    return text;
}

/* Trims [*s, *e) of blanks; returns its length. */
static size_t trim(const char **s, const char **e)
{
    while (*s < *e && isspace((unsigned char)**s)) (*s)++;
    while (*e > *s && isspace((unsigned char)(*e)[-1])) (*e)--;
    return (size_t)(*e - *s);
}

static int same(const char *s, size_t n, const char *name)
{
    return strlen(name) == n && strncasecmp(s, name, n) == 0;
}

/* Walks the lines of text. Sets *section_end to the end of the section's last line
   (NULL where there is no such section) and returns the start of the key's line,
   or NULL; *value and *value_end bound its value. */
static const char *find(const char *text, const char *app, const char *key,
                        const char **section_end, const char **value, const char **value_end)
{
    const char *line = text, *next, *s, *e, *eq;
    int inside = 0;
    *section_end = NULL;
    for (; *line; line = next) {
        next = strchr(line, '\n');
        next = next ? next + 1 : line + strlen(line);
        s = line, e = next;
        if (!trim(&s, &e))
            continue;
        if (*s == '[') {
            const char *close = memchr(s, ']', e - s);
            const char *ns = s + 1, *ne = close ? close : e;
            trim(&ns, &ne);
            inside = same(ns, ne - ns, app);
            if (inside)
                *section_end = next;
            continue;
        }
        if (!inside)
            continue;
        *section_end = next;
        eq = memchr(s, '=', e - s);
        if (eq) {
            const char *ks = s, *ke = eq;
            trim(&ks, &ke);
            if (same(ks, ke - ks, key)) {
                *value = eq + 1, *value_end = e;
                trim(value, value_end);
                return line;
            }
        }
    }
    return NULL;
}

int GetPrivateProfileString(const char *app, const char *key, const char *def,
                            char *ret, int size, const char *file)
{
    char *text = read_all(file);
    const char *section_end, *s, *e;
    size_t n;
    if (!find(text, app, key, &section_end, &s, &e)) {
        s = def, e = def + strlen(def);
        trim(&s, &e);
    }
    n = (size_t)(e - s);
    if (n > (size_t)size - 1)
        n = (size_t)size - 1;
    memcpy(ret, s, n);
    ret[n] = 0;
    free(text);
    return (int)n;
}

int WritePrivateProfileStringA(const char *app, const char *key, const char *value, const char *file)
{
    char *text = read_all(file), *path = unix_path(file);
    const char *section_end, *vs, *ve, *line = find(text, app, key, &section_end, &vs, &ve);
    FILE *f = fopen(path, "wb");
    free(path);
    if (!f) {
        free(text);
        return 0;
    }
    if (line) {                     /* the key's line is written anew */
        const char *after = strchr(line, '\n');
        fwrite(text, 1, line - text, f);
        fprintf(f, "%s=%s\r\n%s", key, value, after ? after + 1 : "");
    } else if (section_end) {       /* the key goes at the end of its section */
        fwrite(text, 1, section_end - text, f);
        if (section_end > text && section_end[-1] != '\n')
            fputs("\r\n", f);
        fprintf(f, "%s=%s\r\n%s", key, value, section_end);
    } else {                        /* the section goes at the end of the file */
        size_t n = strlen(text);
        fputs(text, f);
        if (n && text[n - 1] != '\n')
            fputs("\r\n", f);
        fprintf(f, "[%s]\r\n%s=%s\r\n", app, key, value);
    }
    free(text);
    return fclose(f) == 0;
}
