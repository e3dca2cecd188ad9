/* Stands in for the Windows kernel32.dll under Mono: only the entry points the code declares.
   Sleep waits the given milliseconds; GetPrivateProfileStringA and WritePrivateProfileStringA read and write the
   named ini file ([section] headers, name=value lines, ';' comments; section and key names in any case). */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <time.h>

void Sleep(unsigned int ms)
{
    struct timespec t = { ms / 1000, (long)(ms % 1000) * 1000000L };
    while (nanosleep(&t, &t) != 0)
        ;
}

/* The whole file as text, or NULL when it cannot be read. */
static char *slurp(const char *file)
{
    FILE *f = fopen(file, "rb");
    char *s;
    long n;
    if (!f)
        return NULL;
    fseek(f, 0, SEEK_END);
    n = ftell(f);
    rewind(f);
    s = malloc(n + 1);
    s[fread(s, 1, n, f)] = 0;
    fclose(f);
    return s;
}

static char *trim(char *s)
{
    char *e = s + strlen(s);
    while (isspace((unsigned char)*s))
        s++;
    while (e > s && isspace((unsigned char)e[-1]))
        *--e = 0;
    return s;
}

enum { OTHER, SECTION, ENTRY };

/* The kind of the line, which it cuts up: name is a section's or an entry's name, val an entry's value. */
static int parse(char *line, char **name, char **val)
{
    char *s = trim(line), *e;
    if (*s == '[' && (e = strchr(s, ']'))) {
        *e = 0;
        *name = trim(s + 1);
        return SECTION;
    }
    if (*s == ';' || !(e = strchr(s, '=')))
        return OTHER;
    *e = 0;
    *name = trim(s);
    *val = trim(e + 1);
    return ENTRY;
}

/* Copies the key's value, or the default when the file, the section or the key is absent, into buf, cut to
   size - 1 bytes and ended by a null; returns the number of bytes copied. */
int GetPrivateProfileStringA(const char *sec, const char *key, const char *def, char *buf, int size, const char *file)
{
    char *text = file ? slurp(file) : NULL, *line, *next, *name, *val;
    const char *found = def ? def : "";
    int in = 0, n;
    for (line = text; line; line = next) {
        if ((next = strchr(line, '\n')))
            *next++ = 0;
        switch (parse(line, &name, &val)) {
        case SECTION:
            in = sec && !strcasecmp(name, sec);
            break;
        case ENTRY:
            if (in && key && !strcasecmp(name, key)) {
                found = val;
                next = NULL;
            }
            break;
        }
    }
    n = size > 0 ? (int)strlen(found) : 0;
    if (n > size - 1)
        for (n = size - 1; n > 0 && (found[n] & 0xC0) == 0x80; n--)
            ; /* not inside a multibyte character (Mono passes UTF-8) */
    if (size > 0) {
        memcpy(buf, found, n);
        buf[n] = 0;
    }
    free(text);
    return n;
}

/* Sets the key to str, adding the key, the section or the file as needed; a null str removes the key, a null key
   the whole section. Returns 0 when the file cannot be written. */
int WritePrivateProfileStringA(const char *sec, const char *key, const char *str, const char *file)
{
    char *text, *line, *next, *name, *val, *res, *copy;
    size_t len;
    FILE *m, *out;
    int in = 0, done = !key || !str, kind, drop, ok;
    if (!sec || !file)
        return 0;
    if (!(text = slurp(file)))
        text = strdup("");
    m = open_memstream(&res, &len);
    for (line = text; *line; line = next) {
        next = line + strcspn(line, "\n");
        if (*next)
            *next++ = 0;
        copy = strdup(line);
        kind = parse(copy, &name, &val);
        if (kind == SECTION) {
            if (in && !done)
                done = fprintf(m, "%s=%s\r\n", key, str) > 0;
            in = !strcasecmp(name, sec);
        }
        drop = in && (!key || (kind == ENTRY && !strcasecmp(name, key)));
        if (drop && kind == ENTRY && str && !done)
            done = fprintf(m, "%s=%s\r\n", key, str) > 0;
        else if (!drop)
            fprintf(m, "%s\n", line);
        free(copy);
    }
    if (!done) {
        if (!in)
            fprintf(m, "[%s]\r\n", sec);
        fprintf(m, "%s=%s\r\n", key, str);
    }
    fclose(m);
    ok = (out = fopen(file, "wb")) && fwrite(res, 1, len, out) == len;
    if (out)
        ok = fclose(out) == 0 && ok;
    free(res);
    free(text);
    return ok;
}
