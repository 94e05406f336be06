/*
 * Stand-in for KERNEL32's INI functions, which don't exist outside Windows: GetPrivateProfileStringA
 * and WritePrivateProfileStringA as RegAccess7 calls them. Mono maps "KERNEL32.DLL" to the process
 * itself, so the programs load this library with LD_PRELOAD. Section and key names match without
 * regard to case, and the file name may come with backslashes, as the code builds it.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

static char *unix_path(const char *name)
{
    char *path = strdup(name), *p;
    for (p = path; *p; p++)
        if (*p == '\\')
            *p = '/';
    return path;
}

static char *read_all(const char *path)
{
    FILE *f = fopen(path, "rb");
    long n;
    char *text;
    if (!f)
        return NULL;
    fseek(f, 0, SEEK_END);
    n = ftell(f);
    fseek(f, 0, SEEK_SET);
    text = malloc(n + 1);
    n = (long)fread(text, 1, n, f);
    text[n] = '\0';
    fclose(f);
    return text;
}

/* The line's trimmed text between from and to, into out (size outsize). */
static void trimmed(const char *from, const char *to, char *out, size_t outsize)
{
    size_t n;
    while (from < to && isspace((unsigned char)*from))
        from++;
    while (to > from && isspace((unsigned char)to[-1]))
        to--;
    n = (size_t)(to - from);
    if (n >= outsize)
        n = outsize - 1;
    memcpy(out, from, n);
    out[n] = '\0';
}

/*
 * Finds key in section. Returns 1 when found, with the value's span in *vstart/*vend and the line's
 * span in *lstart/*lend; else 0. *after is where a new key of the section goes (the end of its last
 * line), or NULL when the section is missing.
 */
static int find_key(const char *text, const char *section, const char *key,
                    const char **lstart, const char **lend, const char **vstart, const char **vend,
                    const char **after)
{
    const char *line = text, *end;
    int in_section = 0;
    char name[1024];
    *after = NULL;
    while (*line) {
        end = strchr(line, '\n');
        if (!end)
            end = line + strlen(line);
        trimmed(line, end, name, sizeof name);
        if (name[0] == '[') {
            char *close = strchr(name, ']');
            if (close)
                *close = '\0';
            trimmed(name + 1, name + strlen(name), name, sizeof name);
            in_section = strcasecmp(name, section) == 0;
            if (in_section)
                *after = *end ? end + 1 : end;
        } else if (in_section) {
            const char *eq = memchr(line, '=', (size_t)(end - line));
            if (name[0])
                *after = *end ? end + 1 : end;
            if (eq) {
                trimmed(line, eq, name, sizeof name);
                if (strcasecmp(name, key) == 0) {
                    *lstart = line;
                    *lend = *end ? end + 1 : end;
                    *vstart = eq + 1;
                    *vend = end;
                    return 1;
                }
            }
        }
        line = *end ? end + 1 : end;
    }
    return 0;
}

int GetPrivateProfileStringA(const char *app, const char *key, const char *def,
                             char *buf, int size, const char *file)
{
    char *path = unix_path(file), *text = read_all(path);
    const char *ls, *le, *vs, *ve, *after;
    char value[4096];
    int n;
    if (size <= 0) {
        free(path);
        free(text);
        return 0;
    }
    if (text && find_key(text, app, key, &ls, &le, &vs, &ve, &after))
        trimmed(vs, ve, value, sizeof value);
    else
        snprintf(value, sizeof value, "%s", def ? def : "");
    n = (int)strlen(value);
    if (n > size - 1)
        n = size - 1;
    memcpy(buf, value, (size_t)n);
    buf[n] = '\0';
    free(path);
    free(text);
    return n;
}

int WritePrivateProfileStringA(const char *app, const char *key, const char *value, const char *file)
{
    char *path = unix_path(file), *text = read_all(path);
    const char *ls, *le, *vs, *ve, *after;
    FILE *f;
    if (!text)
        text = strdup("");
    f = fopen(path, "wb");
    if (!f) {
        free(path);
        free(text);
        return 0;
    }
    if (find_key(text, app, key, &ls, &le, &vs, &ve, &after)) {
        fwrite(text, 1, (size_t)(ls - text), f);
        fprintf(f, "%s=%s\n", key, value ? value : "");
        fputs(le, f);
    } else if (after) {
        fwrite(text, 1, (size_t)(after - text), f);
        if (after > text && after[-1] != '\n')
            fputc('\n', f);
        fprintf(f, "%s=%s\n", key, value ? value : "");
        fputs(after, f);
    } else {
        fputs(text, f);
        if (text[0] && text[strlen(text) - 1] != '\n')
            fputc('\n', f);
        fprintf(f, "[%s]\n%s=%s\n", app, key, value ? value : "");
    }
    fclose(f);
    free(path);
    free(text);
    return 1;
}
