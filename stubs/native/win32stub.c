/* Stand-in for the Windows kernel32/user32 functions that the code P/Invokes, for running
 * under Mono on Linux (found through the dllmap in dllmap.config): GetPrivateProfileStringA and
 * WritePrivateProfileStringA read and write INI files for real; LoadLibrary, GetProcAddress and
 * FreeLibrary go to dlopen/dlsym/dlclose; FindWindowW finds no window. */
#include <ctype.h>
#include <dirent.h>
#include <dlfcn.h>
#include <limits.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>

/* Windows path -> Linux path: '\' -> '/', and each missing component matched case-insensitively. */
static void fixpath(const char *in, char *out)
{
    char p[PATH_MAX], cand[PATH_MAX], name[NAME_MAX + 1], *sv, *tok;
    size_t o = 0;
    snprintf(p, sizeof p, "%s", in);
    for (char *c = p; *c; c++) if (*c == '\\') *c = '/';
    if (access(p, F_OK) == 0) { strcpy(out, p); return; }
    out[0] = 0;
    if (p[0] == '/') strcpy(out, "/"), o = 1;
    for (tok = strtok_r(p, "/", &sv); tok; tok = strtok_r(NULL, "/", &sv)) {
        snprintf(name, sizeof name, "%s", tok);
        snprintf(cand, sizeof cand, "%s%s", out, name);
        if (access(cand, F_OK) != 0) {
            DIR *d = opendir(o ? out : ".");
            struct dirent *de;
            while (d && (de = readdir(d)))
                if (!strcasecmp(de->d_name, tok)) { snprintf(name, sizeof name, "%s", de->d_name); break; }
            if (d) closedir(d);
        }
        o += snprintf(out + o, PATH_MAX - o, "%s/", name);
        if (o >= PATH_MAX) { strcpy(out, p); return; }
    }
    if (o > 1) out[o - 1] = 0;
}

/* The INI file as lines (pointing into one buffer); returns the buffer, NULL if no file. */
static char *load(const char *path, char ***lines, int *n, int *crlf)
{
    FILE *f = fopen(path, "rb");
    char *data, *s;
    long len;
    *lines = NULL, *n = 0, *crlf = 1;
    if (!f) return NULL;
    fseek(f, 0, SEEK_END), len = ftell(f), fseek(f, 0, SEEK_SET);
    if (len < 0 || !(data = malloc(len + 1))) { fclose(f); return NULL; }
    len = (long)fread(data, 1, len, f);
    data[len] = 0;
    fclose(f);
    if (len) *crlf = strstr(data, "\r\n") != NULL;
    *lines = malloc(sizeof(char *) * (len + 1));
    for (s = data; *s; ) {
        char *e = strchr(s, '\n');
        (*lines)[(*n)++] = s;
        if (!e) break;
        *e = 0;
        if (e > s && e[-1] == '\r') e[-1] = 0;
        s = e + 1;
    }
    return data;
}

/* Start and length of s without surrounding blanks. */
static const char *span(const char *s, const char *end, size_t *len)
{
    if (!end) end = s + strlen(s);
    while (s < end && isspace((unsigned char)*s)) s++;
    while (end > s && isspace((unsigned char)end[-1])) end--;
    *len = end - s;
    return s;
}

/* Name of a "[section]" line, or NULL. */
static const char *secname(const char *l, size_t *len)
{
    const char *e;
    l = span(l, NULL, len);
    if (*l != '[' || !(e = strchr(l, ']'))) return NULL;
    return span(l + 1, e, len);
}

/* Key of a "key=value" line, or NULL (also for comments). */
static const char *keyname(const char *l, size_t *len)
{
    const char *eq = strchr(l, '=');
    size_t n;
    const char *t = span(l, NULL, &n);
    if (!eq || !n || *t == ';' || *t == '[') return NULL;
    return span(l, eq, len);
}

static int same(const char *a, size_t alen, const char *b)
{
    return alen == strlen(b) && !strncasecmp(a, b, alen);
}

/* Index of the section header (-1 if missing), and in *end the index after its last line. */
static int findsec(char **lines, int n, const char *sec, int *end)
{
    size_t len;
    const char *nm;
    int s = -1, i;
    for (i = 0; i < n && s < 0; i++)
        if ((nm = secname(lines[i], &len)) && same(nm, len, sec)) s = i;
    for (*end = i; *end < n && !secname(lines[*end], &len); ) (*end)++;
    return s;
}

static int findkey(char **lines, int s, int e, const char *key)
{
    size_t len;
    const char *k;
    for (int i = s + 1; s >= 0 && i < e; i++)
        if ((k = keyname(lines[i], &len)) && same(k, len, key)) return i;
    return -1;
}

static unsigned copyval(char *buf, unsigned size, const char *v, size_t n)
{
    if (n >= size) n = size - 1;
    memcpy(buf, v, n);
    buf[n] = 0;
    return (unsigned)n;
}

unsigned GetPrivateProfileStringA(const char *sec, const char *key, const char *def,
                                  char *buf, unsigned size, const char *file)
{
    char path[PATH_MAX], **lines, *data, *list = NULL;
    int n, crlf, s, e, i, k;
    size_t len, tot = 0;
    const char *nm, *v;
    if (!buf || !size) return 0;
    fixpath(file ? file : "win.ini", path);
    data = load(path, &lines, &n, &crlf);
    if (sec && key) {
        s = findsec(lines, n, sec, &e);
        if ((k = findkey(lines, s, e, key)) >= 0) {
            v = span(strchr(lines[k], '=') + 1, NULL, &len);
            if (len > 1 && (*v == '"' || *v == '\'') && v[len - 1] == *v) v++, len -= 2;
        } else {
            v = def ? def : "";
            for (len = strlen(v); len && v[len - 1] == ' '; ) len--;
        }
        len = copyval(buf, size, v, len);
    } else {                       /* list of sections, or of the keys of one section */
        list = malloc(strlen(data ? data : "") + n + 2);
        s = sec ? findsec(lines, n, sec, &e) : 0;
        for (i = sec ? s + 1 : 0; (sec ? s >= 0 && i < e : i < n); i++)
            if ((nm = sec ? keyname(lines[i], &len) : secname(lines[i], &len)))
                memcpy(list + tot, nm, len), tot += len, list[tot++] = 0;
        if (tot + 1 <= size) memcpy(buf, list, tot), buf[tot] = 0, len = tot;
        else if (size < 2) buf[0] = 0, len = 0;
        else memcpy(buf, list, size - 2), buf[size - 2] = buf[size - 1] = 0, len = size - 2;
        if (!tot && size > 1) buf[1] = 0;
    }
    free(list), free(lines), free(data);
    return (unsigned)len;
}

int64_t WritePrivateProfileStringA(const char *sec, const char *key, const char *val, const char *file)
{
    char path[PATH_MAX], **lines, *data;
    int n, crlf, s, e, k = -1, ins = -1, i;
    const char *eol, *nm;
    size_t len;
    FILE *f;
    if (!sec || !file) return 0;
    fixpath(file, path);
    data = load(path, &lines, &n, &crlf);
    eol = crlf ? "\r\n" : "\n";
    s = findsec(lines, n, sec, &e);
    if (key) k = findkey(lines, s, e, key);
    if ((!key && s < 0) || (key && !val && k < 0)) { free(lines), free(data); return 1; }
    if (key && val && k < 0 && s >= 0)        /* new key: after the last non-blank line of the section */
        for (ins = e - 1; ins > s && !lines[ins][strspn(lines[ins], " \t")]; ) ins--;
    if (!(f = fopen(path, "wb"))) { free(lines), free(data); return 0; }
    for (i = 0; i < n; i++) {
        if (!key && i >= s && i < e) continue;
        if (i == k) { if (val) nm = keyname(lines[i], &len), fprintf(f, "%.*s=%s%s", (int)len, nm, val, eol); }
        else fprintf(f, "%s%s", lines[i], eol);
        if (i == ins) fprintf(f, "%s=%s%s", key, val, eol);
    }
    if (key && val && s < 0) fprintf(f, "[%s]%s%s=%s%s", sec, eol, key, val, eol);
    i = fclose(f);
    free(lines), free(data);
    return i == 0;
}

void *LoadLibrary(const char *name) { return name ? dlopen(name, RTLD_NOW) : NULL; }
void *GetProcAddress(void *h, const char *name) { return h && name ? dlsym(h, name) : NULL; }
int FreeLibrary(void *h) { return h && dlclose(h) == 0; }

void *FindWindowW(const uint16_t *cls, const uint16_t *title) { (void)cls, (void)title; return NULL; }
