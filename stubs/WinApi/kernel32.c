/* Stand-in for the Windows kernel32 functions the programs call through Declare (INI files and
 * the user's language), built into libkernel32.so for Mono, which finds it beside the calling
 * assembly. INI paths may be Windows paths: backslashes become slashes and a drive letter is
 * dropped. Lines are "[Section]" and "Key=Value"; names match without regard to case. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

static void unix_path(const char *in, char *out, size_t size)
{
    size_t i = 0;
    if (in && isalpha((unsigned char)in[0]) && in[1] == ':') in += 2;
    for (; in && *in && i + 1 < size; in++) out[i++] = (*in == '\\') ? '/' : *in;
    out[i] = 0;
}

static char *trim(char *s)
{
    char *e;
    while (isspace((unsigned char)*s)) s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
    return s;
}

/* Reads the whole file into lines; returns the number of lines (0 when it cannot be read). */
static int read_lines(const char *file, char ***lines)
{
    char path[4096], buf[4096];
    int n = 0, cap = 64;
    FILE *f;
    unix_path(file, path, sizeof path);
    *lines = malloc(cap * sizeof(char *));
    f = fopen(path, "r");
    if (!f) return 0;
    while (fgets(buf, sizeof buf, f))
    {
        buf[strcspn(buf, "\r\n")] = 0;
        if (n == cap) *lines = realloc(*lines, (cap *= 2) * sizeof(char *));
        (*lines)[n++] = strdup(buf);
    }
    fclose(f);
    return n;
}

static void free_lines(char **lines, int n)
{
    while (n--) free(lines[n]);
    free(lines);
}

/* Section name of a "[Section]" line copied to name, or 0 when the line is no section line. */
static int section_of(const char *line, char *name, size_t size)
{
    char tmp[4096], *t, *end;
    strncpy(tmp, line, sizeof tmp - 1);
    tmp[sizeof tmp - 1] = 0;
    t = trim(tmp);
    if (*t != '[' || !(end = strchr(t, ']'))) return 0;
    *end = 0;
    strncpy(name, trim(t + 1), size - 1);
    name[size - 1] = 0;
    return 1;
}

/* Key of a "Key=Value" line copied to key; returns the value part, or NULL. */
static const char *key_of(const char *line, char *key, size_t size)
{
    const char *eq = strchr(line, '=');
    size_t len;
    char tmp[4096];
    if (!eq) return NULL;
    len = (size_t)(eq - line) < sizeof tmp - 1 ? (size_t)(eq - line) : sizeof tmp - 1;
    memcpy(tmp, line, len);
    tmp[len] = 0;
    strncpy(key, trim(tmp), size - 1);
    key[size - 1] = 0;
    return eq + 1;
}

/* Appends a string and its null to a double-null list in out; returns the new length. */
static unsigned add_name(char *out, unsigned size, unsigned len, const char *name)
{
    size_t l = strlen(name);
    if (size < 2 || len + l + 2 > size) return len;
    memcpy(out + len, name, l + 1);
    len += (unsigned)l + 1;
    out[len] = 0;
    return len;
}

unsigned GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                                  char *out, unsigned size, const char *file)
{
    char **lines, name[4096], k[4096], val[4096];
    int n, i, in_section = 0;
    unsigned len = 0;
    const char *v, *found = NULL;
    if (!out || size == 0) return 0;
    out[0] = 0;
    if (size > 1) out[1] = 0;
    n = read_lines(file, &lines);
    for (i = 0; i < n; i++)
    {
        if (section_of(lines[i], name, sizeof name))
        {
            in_section = section && strcasecmp(name, section) == 0;
            if (!section) len = add_name(out, size, len, name);
            continue;
        }
        if (!in_section || !(v = key_of(lines[i], k, sizeof k))) continue;
        if (!key) len = add_name(out, size, len, k);
        else if (!found && strcasecmp(k, key) == 0) found = v;
    }
    if (section && key)
    {
        strncpy(val, found ? found : (def ? def : ""), sizeof val - 1);
        val[sizeof val - 1] = 0;
        v = found ? trim(val) : val;
        len = (unsigned)strlen(v) < size - 1 ? (unsigned)strlen(v) : size - 1;
        memcpy(out, v, len);
        out[len] = 0;
    }
    free_lines(lines, n);
    return len;
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value, const char *file)
{
    char **lines, name[4096], k[4096], path[4096];
    int n, i, in_section = 0, seen = 0, done = 0;
    FILE *f;
    if (!section) return 0;
    n = read_lines(file, &lines);
    unix_path(file, path, sizeof path);
    f = fopen(path, "w");
    if (!f) { free_lines(lines, n); return 0; }
    for (i = 0; i < n; i++)
    {
        if (section_of(lines[i], name, sizeof name))
        {
            if (in_section && !done && key && value) { fprintf(f, "%s=%s\n", key, value); done = 1; }
            in_section = strcasecmp(name, section) == 0;
            seen |= in_section;
            if (in_section && !key) continue;
        }
        else if (in_section)
        {
            if (!key) continue;
            if (key_of(lines[i], k, sizeof k) && strcasecmp(k, key) == 0)
            {
                if (value && !done) fprintf(f, "%s=%s\n", key, value);
                done = 1;
                continue;
            }
        }
        fprintf(f, "%s\n", lines[i]);
    }
    if (key && value && !done)
    {
        if (in_section) fprintf(f, "%s=%s\n", key, value);
        else fprintf(f, "[%s]\n%s=%s\n", section, key, value);
    }
    (void)seen;
    fclose(f);
    free_lines(lines, n);
    return 1;
}

/* The language of the environment (LANG): German 0x0407, English 0x0409, else German. */
unsigned short GetUserDefaultLangID(void)
{
    const char *lang = getenv("LANG");
    if (lang && strncmp(lang, "en", 2) == 0) return 0x0409;
    return 0x0407;
}
