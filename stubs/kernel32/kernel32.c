/* A stand-in for Windows' KERNEL32.DLL under Mono on Linux, holding only the two INI-file calls
   that src/FM_inifile.vb declares: GetPrivateProfileStringA and WritePrivateProfileStringA. It is
   not Windows' code: it reads and writes "[section]" and "key=value" lines itself, matching
   section and key names without regard to case and taking a backslash in a path as '/'.
   src/App.config maps KERNEL32.DLL to this library for Mono (dllmap, os="!windows"). */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

struct found {
    int has_section;
    long section_end;          /* just past the section's last line */
    long key_start, key_end;   /* the key's line without its line break; key_start -1 if absent */
    char value[4096];
};

static void unix_path(const char *in, char *out)
{
    size_t i;
    for (i = 0; in[i] && i < 4095; i++)
        out[i] = in[i] == '\\' ? '/' : in[i];
    out[i] = 0;
}

/* The whole file as text, or NULL when it can't be read. */
static char *read_file(const char *path)
{
    FILE *f = fopen(path, "rb");
    long n;
    char *s;
    if (!f)
        return NULL;
    fseek(f, 0, SEEK_END);
    n = ftell(f);
    fseek(f, 0, SEEK_SET);
    s = malloc(n + 1);
    n = (long)fread(s, 1, n, f);
    s[n] = 0;
    fclose(f);
    return s;
}

/* s[0..n) without blanks (and CR) at either end, into out (4096 bytes). */
static void trim(const char *s, size_t n, char *out)
{
    while (n && isspace((unsigned char)*s)) {
        s++;
        n--;
    }
    while (n && isspace((unsigned char)s[n - 1]))
        n--;
    if (n > 4095)
        n = 4095;
    memcpy(out, s, n);
    out[n] = 0;
}

static void scan(const char *s, const char *section, const char *key, struct found *f)
{
    const char *pos = s;
    int inside = 0;
    char line[4096], name[4096];
    f->has_section = 0;
    f->key_start = -1;
    while (*pos) {
        const char *end = strchr(pos, '\n');
        const char *next;
        if (!end)
            end = pos + strlen(pos);
        next = *end ? end + 1 : end;
        trim(pos, end - pos, line);
        if (line[0] == '[') {
            char *close = strchr(line, ']');
            trim(line + 1, close ? (size_t)(close - line - 1) : strlen(line + 1), name);
            inside = strcasecmp(name, section) == 0;
            f->has_section |= inside;
        } else if (inside && f->key_start < 0) {
            char *eq = strchr(line, '=');
            if (eq) {
                trim(line, eq - line, name);
                if (strcasecmp(name, key) == 0) {
                    trim(eq + 1, strlen(eq + 1), f->value);
                    f->key_start = pos - s;
                    f->key_end = end - s;
                    if (end > pos && end[-1] == '\r')
                        f->key_end--;
                }
            }
        }
        if (inside)
            f->section_end = next - s;
        pos = next;
    }
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *deflt,
                             char *returned, int size, const char *file)
{
    char path[4096];
    char *s;
    struct found f;
    const char *value = deflt ? deflt : "";
    int n;
    unix_path(file, path);
    s = read_file(path);
    if (s) {
        scan(s, section, key, &f);
        if (f.key_start >= 0)
            value = f.value;
    }
    n = (int)strlen(value);
    if (n > size - 1)
        n = size - 1;
    memcpy(returned, value, n);
    returned[n] = 0;
    free(s);
    return n;
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value, const char *file)
{
    char path[4096];
    char *s;
    FILE *out;
    struct found f;
    long len;
    unix_path(file, path);
    s = read_file(path);
    if (!s)
        s = calloc(1, 1);
    len = (long)strlen(s);
    scan(s, section, key, &f);
    out = fopen(path, "wb");
    if (!out) {
        free(s);
        return 0;
    }
    if (f.key_start >= 0) {
        fwrite(s, 1, f.key_start, out);
        fprintf(out, "%s=%s", key, value);
        fputs(s + f.key_end, out);
    } else if (f.has_section) {
        fwrite(s, 1, f.section_end, out);
        if (f.section_end > 0 && s[f.section_end - 1] != '\n')
            fputs("\r\n", out);
        fprintf(out, "%s=%s\r\n", key, value);
        fputs(s + f.section_end, out);
    } else {
        fputs(s, out);
        if (len > 0 && s[len - 1] != '\n')
            fputs("\r\n", out);
        fprintf(out, "[%s]\r\n%s=%s\r\n", section, key, value);
    }
    fclose(out);
    free(s);
    return 1;
}
