/* Stand-in for the Windows DLL kernel32: the INI-file calls (GetPrivateProfileStringA,
 * GetPrivateProfileIntA, GetPrivateProfileSectionNamesA, GetPrivateProfileSectionA,
 * WritePrivateProfileStringA) and GetTickCount, as frmMain declares them, on real INI files.
 * "\" in a path is read as "/", section and key names match without regard to case, a missing
 * file, section or key gives the default. Built into libkernel32.so, which Mono loads for
 * Lib "kernel32".
 * Mono hands a VB "ByVal s As String" over as its UTF-8 bytes, but reads the buffer back into the
 * VB variable as only as many bytes as the string had characters, and fails on a character cut
 * there. So every text is cut at a whole character: a copied value where the buffer ends, and a
 * string that was only read (a Japanese section name, say) where Mono will stop reading it. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <time.h>

/* The length of s cut to at most n bytes, at the start of a UTF-8 character. */
static size_t whole(const char *s, size_t n)
{
    if (strlen(s) <= n)
        return strlen(s);
    while (n > 0 && ((unsigned char)s[n] & 0xC0) == 0x80)
        n--;
    return n;
}

/* Cuts s where Mono stops reading it back: one byte for each UTF-16 unit it had. */
static void fit(char *s)
{
    size_t units = 0, keep;
    unsigned char *p;

    for (p = (unsigned char *)s; *p; p++)
        if ((*p & 0xC0) != 0x80)
            units += *p >= 0xF0 ? 2 : 1;
    keep = whole(s, units);
    memset(s + keep, 0, strlen(s) - keep);
}

/* The whole file with "\r" dropped, or NULL when it can't be read. */
static char *read_file(const char *name, char *path)
{
    char *p, *text = NULL, *out;
    long n;
    FILE *f;

    strncpy(path, name, 4095);
    path[4095] = 0;
    for (p = path; *p; p++)
        if (*p == '\\')
            *p = '/';
    if (!(f = fopen(path, "rb")))
        return NULL;
    fseek(f, 0, SEEK_END);
    n = ftell(f);
    fseek(f, 0, SEEK_SET);
    text = calloc(n + 1, 1);
    n = fread(text, 1, n, f);
    fclose(f);
    for (p = out = text; p < text + n; p++)
        if (*p != '\r')
            *out++ = *p;
    *out = 0;
    return text;
}

/* Cuts the line at s (ended by "\n" or the end) and trims its blanks; returns the next line. */
static char *cut_line(char **s)
{
    char *end = strchr(*s, '\n'), *next = end ? end + 1 : *s + strlen(*s);

    if (end)
        *end = 0;
    while (isspace((unsigned char)**s))
        (*s)++;
    for (end = *s + strlen(*s); end > *s && isspace((unsigned char)end[-1]); end--)
        end[-1] = 0;
    return next;
}

/* The section's name when the line is a "[section]" header, else NULL. */
static char *header(char *line)
{
    char *end;

    if (line[0] != '[' || !(end = strchr(line, ']')))
        return NULL;
    *end = 0;
    return line + 1;
}

/* The value when line is "key=value" for this key, else NULL. */
static char *value_of(char *line, const char *key)
{
    char *eq = strchr(line, '='), *k;

    if (!eq)
        return NULL;
    for (k = eq; k > line && isspace((unsigned char)k[-1]); k--)
        ;
    *k = 0;
    if (strcasecmp(line, key) != 0)
        return NULL;
    for (eq++; isspace((unsigned char)*eq); eq++)
        ;
    return eq;
}

/* The value of key in section (pointing into text), or NULL. */
static char *find_value(char *text, const char *section, const char *key)
{
    char *line, *next, *name, *value;
    int inside = 0;

    for (line = text; *line; line = next) {
        next = cut_line(&line);
        if ((name = header(line)))
            inside = strcasecmp(name, section) == 0;
        else if (inside && (value = value_of(line, key)))
            return value;
    }
    return NULL;
}

/* Appends s and its null to buf while room is left for the closing null; returns the new length. */
static int add_entry(char *buf, int size, int used, const char *s)
{
    int n = strlen(s);

    if (used + n + 2 > size)
        return used;
    memcpy(buf + used, s, n + 1);
    return used + n + 1;
}

int GetPrivateProfileStringA(char *section, char *key, char *def, char *buf, int size,
                             char *file)
{
    char path[4096], *text = read_file(file, path), *value = NULL;
    int n;

    if (text)
        value = find_value(text, section, key);
    if (!value)
        value = def ? def : "";
    n = whole(value, size - 1);
    memcpy(buf, value, n);
    buf[n] = 0;
    free(text);
    fit(section);
    fit(key);
    fit(file);
    return n;
}

int GetPrivateProfileIntA(char *section, char *key, int def, char *file)
{
    char path[4096], *text = read_file(file, path), *value = NULL;
    int n = def;

    if (text && (value = find_value(text, section, key)))
        n = atoi(value);
    free(text);
    fit(section);
    fit(key);
    fit(file);
    return n;
}

int GetPrivateProfileSectionNamesA(char *buf, int size, char *file)
{
    char path[4096], *text = read_file(file, path), *line, *next, *name;
    int used = 0;

    for (line = text; line && *line; line = next) {
        next = cut_line(&line);
        if ((name = header(line)))
            used = add_entry(buf, size, used, name);
    }
    buf[used] = 0;
    free(text);
    fit(file);
    return used;
}

int GetPrivateProfileSectionA(char *section, char *buf, int size, char *file)
{
    char path[4096], *text = read_file(file, path), *line, *next, *name;
    int used = 0, inside = 0;

    for (line = text; line && *line; line = next) {
        next = cut_line(&line);
        if ((name = header(line)))
            inside = strcasecmp(name, section) == 0;
        else if (inside && *line)
            used = add_entry(buf, size, used, line);
    }
    buf[used] = 0;
    free(text);
    fit(section);
    fit(file);
    return used;
}

/* Writes text back to f as it was, but the key's own line, which gets the new value; a key not
 * yet there goes at the end of its section, a section not yet there at the end. */
static void write_ini(FILE *f, char *text, char *section, char *key, char *value)
{
    char *line, *next, *name;
    int inside = 0, seen = 0, done = 0;

    for (line = text; *line; line = next) {
        size_t n = strcspn(line, "\n");
        char *copy = strndup(line, n), *s = copy;

        next = line[n] ? line + n + 1 : line + n;
        cut_line(&s);
        if ((name = header(s))) {
            if (inside && !done) {
                fprintf(f, "%s=%s\r\n", key, value);
                done = 1;
            }
            inside = strcasecmp(name, section) == 0;
            seen |= inside;
        } else if (inside && !done && value_of(s, key)) {
            fprintf(f, "%s=%s\r\n", key, value);
            done = 1;
            free(copy);
            continue;
        }
        fprintf(f, "%.*s\r\n", (int)n, line);
        free(copy);
    }
    if (!seen)
        fprintf(f, "[%s]\r\n", section);
    if (!done)
        fprintf(f, "%s=%s\r\n", key, value);
}

int WritePrivateProfileStringA(char *section, char *key, char *value, char *file)
{
    char path[4096], *text = read_file(file, path);
    FILE *f = fopen(path, "wb");
    int written = f != NULL;

    if (f) {
        write_ini(f, text ? text : "", section, key, value);
        fclose(f);
    }
    free(text);
    fit(section);
    fit(key);
    fit(value);
    fit(file);
    return written;
}

unsigned int GetTickCount(void)
{
    struct timespec t;

    clock_gettime(CLOCK_MONOTONIC, &t);
    return (unsigned int)(t.tv_sec * 1000 + t.tv_nsec / 1000000);
}
