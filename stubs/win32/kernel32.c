/*
 * A stand-in for Windows' kernel32.dll for running the program under Mono on Linux. It is not
 * the real kernel32: it holds only the two INI-file calls the program uses, reading and writing
 * plain INI files the way Windows does. ANSI strings are UTF-8 here, and a "\" in a file path
 * is read as "/".
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

/* An INI file as its lines, each without its "\n" (a "\r" before it stays in the line). */
struct ini {
    char **line;
    int n;
};

static char *unix_path(const char *path)
{
    char *p = strdup(path);
    for (char *c = p; *c; c++)
        if (*c == '\\')
            *c = '/';
    return p;
}

/* Loads the file; a missing file gives no lines. */
static void ini_load(struct ini *ini, const char *path)
{
    ini->line = NULL;
    ini->n = 0;
    FILE *f = fopen(path, "r");
    if (!f)
        return;
    char *buf = NULL;
    size_t cap = 0;
    ssize_t len;
    while ((len = getline(&buf, &cap, f)) >= 0) {
        if (len > 0 && buf[len - 1] == '\n')
            buf[len - 1] = '\0';
        ini->line = realloc(ini->line, (ini->n + 1) * sizeof(char *));
        ini->line[ini->n++] = strdup(buf);
    }
    free(buf);
    fclose(f);
}

static void ini_free(struct ini *ini)
{
    for (int i = 0; i < ini->n; i++)
        free(ini->line[i]);
    free(ini->line);
}

static void ini_insert(struct ini *ini, int at, char *line)
{
    ini->line = realloc(ini->line, (ini->n + 1) * sizeof(char *));
    memmove(ini->line + at + 1, ini->line + at, (ini->n - at) * sizeof(char *));
    ini->line[at] = line;
    ini->n++;
}

/* Removes lines from..to-1. */
static void ini_remove(struct ini *ini, int from, int to)
{
    for (int i = from; i < to; i++)
        free(ini->line[i]);
    memmove(ini->line + from, ini->line + to, (ini->n - to) * sizeof(char *));
    ini->n -= to - from;
}

/* Is s[0..n), without the blanks around it, the name (compared case-insensitively)? */
static int same_name(const char *s, size_t n, const char *name)
{
    while (n > 0 && isspace((unsigned char)*s))
        s++, n--;
    while (n > 0 && isspace((unsigned char)s[n - 1]))
        n--;
    return n == strlen(name) && strncasecmp(s, name, n) == 0;
}

/* Is the line a "[section]" header? If so, *name and *n give the part between the brackets. */
static int is_section(const char *line, const char **name, size_t *n)
{
    while (isspace((unsigned char)*line))
        line++;
    const char *end = strchr(line, ']');
    if (*line != '[' || !end)
        return 0;
    *name = line + 1;
    *n = end - line - 1;
    return 1;
}

/* Is the line "key=value" for this key? */
static int is_key(const char *line, const char *key)
{
    const char *eq = strchr(line, '=');
    return eq && same_name(line, eq - line, key);
}

/* Finds the section: *start = its header line, *end = the next header or the end of the file.
   Returns 0 when there is no such section. */
static int find_section(const struct ini *ini, const char *section, int *start, int *end)
{
    const char *name;
    size_t n;
    for (int i = 0; i < ini->n; i++) {
        if (is_section(ini->line[i], &name, &n) && same_name(name, n, section)) {
            int j = i + 1;
            while (j < ini->n && !is_section(ini->line[j], &name, &n))
                j++;
            *start = i;
            *end = j;
            return 1;
        }
    }
    return 0;
}

/* The line of the key within the section, or -1. */
static int find_key(const struct ini *ini, int start, int end, const char *key)
{
    for (int i = start + 1; i < end; i++)
        if (is_key(ini->line[i], key))
            return i;
    return -1;
}

/* Copies s[0..len) into buf of size bytes with a NUL, cut short at a UTF-8 character boundary
   when it does not fit; returns the bytes copied before the NUL. */
static int copy_out(char *buf, int size, const char *s, size_t len)
{
    if (!buf || size <= 0)
        return 0;
    if (len > (size_t)size - 1) {
        len = size - 1;
        while (len > 0 && ((unsigned char)s[len] & 0xC0) == 0x80)
            len--;
    }
    memcpy(buf, s, len);
    buf[len] = '\0';
    return (int)len;
}

/* The value without blanks around it, nor a pair of quotes around it. The program always names
   both the section and the key. */
int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                             char *buf, int size, const char *file)
{
    struct ini ini;
    char *path = unix_path(file ? file : "");
    ini_load(&ini, path);
    free(path);

    int start, end, k = -1;
    if (section && key && find_section(&ini, section, &start, &end))
        k = find_key(&ini, start, end, key);

    const char *s;
    size_t len;
    if (k >= 0) {
        s = strchr(ini.line[k], '=') + 1;
        len = strlen(s);
        while (len > 0 && isspace((unsigned char)*s))
            s++, len--;
        while (len > 0 && isspace((unsigned char)s[len - 1]))
            len--;
        if (len >= 2 && (s[0] == '"' || s[0] == '\'') && s[len - 1] == s[0])
            s++, len -= 2;
    } else {
        /* Windows drops the default's trailing blanks. */
        s = def ? def : "";
        len = strlen(s);
        while (len > 0 && isspace((unsigned char)s[len - 1]))
            len--;
    }
    int copied = copy_out(buf, size, s, len);
    ini_free(&ini);
    return copied;
}

static char *make_line(const char *a, const char *b, const char *c, const char *eol)
{
    char *line = malloc(strlen(a) + strlen(b) + strlen(c) + strlen(eol) + 1);
    sprintf(line, "%s%s%s%s", a, b, c, eol);
    return line;
}

/* Sets section/key to value, creating the file, section or key as needed. A NULL key deletes
   the whole section, a NULL value deletes the key. A new key goes after the last line of its
   section, a new section at the end of the file. Lines written use the file's line ends
   ("\r\n" for a new file, as Windows writes). */
int WritePrivateProfileStringA(const char *section, const char *key, const char *value,
                               const char *file)
{
    if (!section || !file)
        return 0;
    struct ini ini;
    char *path = unix_path(file);
    ini_load(&ini, path);

    const char *eol = "\r";
    if (ini.n > 0) {
        size_t len = strlen(ini.line[0]);
        if (len == 0 || ini.line[0][len - 1] != '\r')
            eol = "";
    }

    int start, end, k = -1;
    int found = find_section(&ini, section, &start, &end);
    if (found && key)
        k = find_key(&ini, start, end, key);

    int changed = 1;
    if (!key) {
        if (found)
            ini_remove(&ini, start, end);
        changed = found;
    } else if (!value) {
        if (k >= 0)
            ini_remove(&ini, k, k + 1);
        changed = k >= 0;
    } else if (k >= 0) {
        free(ini.line[k]);
        ini.line[k] = make_line(key, "=", value, eol);
    } else if (found) {
        int last = end - 1;
        while (last > start && strspn(ini.line[last], " \t\r") == strlen(ini.line[last]))
            last--;
        ini_insert(&ini, last + 1, make_line(key, "=", value, eol));
    } else {
        ini_insert(&ini, ini.n, make_line("[", section, "]", eol));
        ini_insert(&ini, ini.n, make_line(key, "=", value, eol));
    }

    int ok = 1;
    if (changed) {
        FILE *f = fopen(path, "w");
        ok = f != NULL;
        if (f) {
            for (int i = 0; i < ini.n; i++)
                fprintf(f, "%s\n", ini.line[i]);
            ok = fclose(f) == 0;
        }
    }
    free(path);
    ini_free(&ini);
    return ok;
}
