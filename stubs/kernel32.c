/* Stand-in for the Windows kernel32.dll under Mono: only the functions that MoType and MoGamen
 * declare. GetPrivateProfileStringA and WritePrivateProfileStringA keep real INI files as
 * Windows does ([section], key=value, names matched without regard to case); '\' in a path is
 * taken as '/'. lstrlenA counts bytes. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

static char *unix_path(const char *path)
{
    char *p = strdup(path ? path : "");
    for (char *c = p; *c; c++)
        if (*c == '\\') *c = '/';
    return p;
}

static char *trim(char *s)
{
    char *e;
    while (*s == ' ' || *s == '\t') s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = '\0';
    return s;
}

/* Reads the whole file; NULL when it is missing. */
static char *read_all(const char *path)
{
    FILE *f = fopen(path, "rb");
    char *buf;
    long n;
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    n = ftell(f);
    fseek(f, 0, SEEK_SET);
    buf = malloc(n + 1);
    n = (long)fread(buf, 1, n, f);
    buf[n] = '\0';
    fclose(f);
    return buf;
}

/* Is this line "[section]"? */
static int is_section(char *line, const char *section)
{
    char *s = trim(line), *e;
    if (*s != '[' || !(e = strchr(s, ']'))) return 0;
    *e = '\0';
    return section == NULL || strcasecmp(trim(s + 1), section) == 0;
}

/* Is this line "key=..."? Gives the value. */
static int is_key(char *line, const char *key, char **value)
{
    char *eq = strchr(line, '=');
    if (!eq) return 0;
    *eq = '\0';
    if (strcasecmp(trim(line), key) != 0) return 0;
    *value = trim(eq + 1);
    return 1;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                             char *out, int size, const char *file)
{
    char *path = unix_path(file), *text = read_all(path), *line, *next, *value;
    const char *found = def ? def : "";
    int in_section = 0, n;

    free(path);
    for (line = text; line && *line; line = next) {
        next = line + strcspn(line, "\n");
        if (*next) *next++ = '\0';
        if (strchr(trim(line), '[') == trim(line)) {
            in_section = is_section(line, section);
        } else if (in_section && is_key(line, key, &value)) {
            found = value;
            break;
        }
    }
    if (size <= 0) { free(text); return 0; }
    n = (int)strlen(found);
    if (n > size - 1) n = size - 1;
    /* Cut on a whole character: the ANSI code page here is UTF-8. */
    while (n > 0 && n < (int)strlen(found) && ((unsigned char)found[n] & 0xC0) == 0x80) n--;
    memcpy(out, found, n);
    out[n] = '\0';
    free(text);
    return n;
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value,
                               const char *file)
{
    char *path = unix_path(file), *text = read_all(path), *line, *next, *dummy;
    char *copy;
    FILE *f;
    int in_section = 0, seen_section = 0, done = 0;

    f = fopen(path, "wb");
    free(path);
    if (!f) { free(text); return 0; }
    if (!value) value = "";
    for (line = text; line && *line; line = next) {
        next = line + strcspn(line, "\n");
        if (*next) *next++ = '\0';
        if (line[0] && line[strlen(line) - 1] == '\r') line[strlen(line) - 1] = '\0';
        copy = strdup(line);
        if (strchr(trim(copy), '[') == trim(copy)) {
            if (in_section && !done) { fprintf(f, "%s=%s\r\n", key, value); done = 1; }
            in_section = is_section(copy, section);
            seen_section |= in_section;
        } else if (in_section && !done && is_key(copy, key, &dummy)) {
            fprintf(f, "%s=%s\r\n", key, value);
            done = 1;
            free(copy);
            continue;
        }
        free(copy);
        fprintf(f, "%s\r\n", line);
    }
    if (!done) {
        if (!seen_section) fprintf(f, "[%s]\r\n", section);
        fprintf(f, "%s=%s\r\n", key, value);
    }
    fclose(f);
    free(text);
    return 1;
}

int lstrlenA(const char *s)
{
    return s ? (int)strlen(s) : 0;
}
