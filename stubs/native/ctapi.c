/* Stand-in for CtApi.dll, the client library of the SCADA system: a plain native library
 * with the calls the code makes (ctOpen, ctClose, ctCicode, ctFindFirst, ctFindNext,
 * ctFindClose, ctGetProperty, ctTagRead, ctTagWrite). No real SCADA is behind it: alarms,
 * tags and server answers come from a text file that whoever runs the program writes.
 *
 * The file's path is in the environment variable CTAPI_DATA. It is read again on every
 * ctOpen, ctFindFirst, ctCicode and ctTagRead, so alarms are added, cleared or acknowledged
 * by editing it; ctOpen and ctCicode fail (return 0) while it cannot be read (server down).
 * One item a line; blank lines and lines starting with # are skipped:
 *   version=7                 answer of Version() (default 7; 0 makes the code ask GetDateFormat())
 *   dateformat=dd/MM/yyyy     answer of GetShortDateFormat() and GetDateFormat() (.NET pattern,
 *                             default dd/MM/yyyy); ALARMDATE, OFFDATE, ACKDATE are written in it
 *   server=<name> status=<n>  answer of AlarmServerStatus("<name>"), <name> being the cluster's name
 *                             (Settings -> Alarm servers; a new install's is "default"), not its
 *                             address; AlarmServerStatus() takes the first server line; a cluster
 *                             with no line answers 1 (active)
 *   tag <name>=<value>        a tag for ctTagRead/ctTagWrite (name as the code sends it, any case)
 *   alarm <FIELD>=<value>|<FIELD>=<value>|...   one alarm record; the fields are the properties
 *       that ctGetProperty reads: RECORDNUMBER (default: the record's place among the alarm
 *       lines, from 1), CONTROLLERTAG (the alarm's tag), NAME, DESC, CATEGORY, AREA, CLUSTER,
 *       COMMENT, PAGING, STATE, ALARMDATE, ALARMTIME (HH:mm:ss), OFFDATE, OFFTIME, ACKDATE, ACKTIME,
 *       and EVENTCAT.
 *       A field that is missing reads as empty and ctGetProperty returns 0. An alarm is off
 *       when OFFDATE or OFFTIME holds something other than 0, and acknowledged when both
 *       ACKDATE and ACKTIME do.
 * ctFindFirst lists the alarm lines (whatever the table; the code gives table and filter in
 * either order) that pass every "AND" clause of the filter: EVENTCAT(n)=1 passes records with
 * no EVENTCAT field or EVENTCAT=n; ALARMOFF=0/1 passes records that are on/off; FIELD=value
 * (quotes optional) compares a field, ignoring case. It returns 0 when nothing matches.
 * Cicode answers (ctCicode returns 1, or 0 for any other function, with an empty answer):
 *   AckAlarm(rec[,"cluster"])       sets ACKDATE/ACKTIME to now and STATE=Acknowledged; "0"
 *   SetAcknowledgeAlarmText(rec,t)  the record number (ctCicode returns 0 if there is no such record)
 *   SetAlarmText(rec,"text")        sets COMMENT; "0"
 *   GetLastError()                  the error of the last failed Cicode call, empty if none
 * An unknown record number answers "1" (the error). Writes rewrite the file in place.
 * Answers are written into the caller's string (VB passes Space(n) and trims), padded with
 * spaces, never past its length nor past dwLength - 1 characters. */
#define _GNU_SOURCE
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>
#include <time.h>
#include <pthread.h>

static pthread_mutex_t mu = PTHREAD_MUTEX_INITIALIZER;
static char **L; static int nL, lasterr, nopen;
static struct { int used, pos, n; char **rec; } S[64];

static char *trim(char *s) {
    char *e;
    while (isspace((unsigned char)*s)) s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
    return s;
}

static int load(void) {
    const char *p = getenv("CTAPI_DATA"); FILE *f; char *ln = NULL; size_t cap = 0; ssize_t k;
    while (nL) free(L[--nL]);
    if (!p || !(f = fopen(p, "r"))) return 0;
    while ((k = getline(&ln, &cap, f)) >= 0) {
        while (k && (ln[k - 1] == '\n' || ln[k - 1] == '\r')) ln[--k] = 0;
        L = realloc(L, (nL + 1) * sizeof *L); L[nL++] = strdup(ln);
    }
    free(ln); fclose(f); return 1;
}

static void save(void) {
    const char *p = getenv("CTAPI_DATA"); FILE *f; int i;
    if (!p || !(f = fopen(p, "w"))) return;
    for (i = 0; i < nL; i++) fprintf(f, "%s\n", L[i]);
    fclose(f);
}

/* the part after "<word> " when line i starts with that word, else NULL */
static char *body(int i, const char *word) {
    char *s = L[i]; size_t n = strlen(word);
    while (isspace((unsigned char)*s)) s++;
    return strncasecmp(s, word, n) == 0 && isspace((unsigned char)s[n]) ? s + n + 1 : NULL;
}

static const char *setting(const char *key, const char *dflt) {
    int i; size_t n = strlen(key);
    for (i = 0; i < nL; i++) {
        char *s = L[i];
        while (isspace((unsigned char)*s)) s++;
        if (strncasecmp(s, key, n) == 0 && s[n] == '=') return s + n + 1;
    }
    return dflt;
}

/* field of an alarm record body into out (n bytes); 1 if present */
static int field(const char *rec, const char *key, char *out, int n) {
    char buf[4096], *f, *sp, *eq;
    snprintf(buf, sizeof buf, "%s", rec); *out = 0;
    for (f = strtok_r(buf, "|", &sp); f; f = strtok_r(NULL, "|", &sp)) {
        if (!(eq = strchr(f, '='))) continue;
        *eq = 0;
        if (strcasecmp(trim(f), key) == 0) { snprintf(out, n, "%s", trim(eq + 1)); return 1; }
    }
    return 0;
}

/* properties of the record stored as "<ordinal>\t<body>" */
static int prop(const char *r, const char *key, char *out, int n) {
    if (field(strchr(r, '\t') + 1, key, out, n)) return 1;
    if (strcasecmp(key, "RECORDNUMBER") == 0) { snprintf(out, n, "%d", atoi(r)); return 1; }
    return 0;
}

static int isset(const char *r, const char *key) {
    char v[256];
    return prop(r, key, v, sizeof v) && *v && strcmp(v, "0") != 0;
}

/* new alarm line with key set to val */
static char *setfield(const char *rec, const char *key, const char *val) {
    char buf[4096], out[8192] = "alarm ", *f, *sp, *eq, v[1024], *c; int done = 0;
    snprintf(v, sizeof v, "%s", val);
    for (c = v; *c; c++) if (*c == '|' || *c == '\n' || *c == '\r') *c = ' ';
    snprintf(buf, sizeof buf, "%s", rec);
    for (f = strtok_r(buf, "|", &sp); f; f = strtok_r(NULL, "|", &sp)) {
        if (out[6]) strcat(out, "|");
        eq = strchr(f, '=');
        if (eq && (*eq = 0, strcasecmp(trim(f), key) == 0)) { snprintf(out + strlen(out), 2048, "%s=%s", trim(f), v); done = 1; }
        else { strncat(out, f, 2048); if (eq) { strcat(out, "="); strncat(out, eq + 1, 2048); } }
    }
    if (!done) snprintf(out + strlen(out), 2048, "%s%s=%s", out[6] ? "|" : "", key, v);
    return strdup(out);
}

/* the answer goes into the caller's string: space-padded, within its length and size - 1 */
static void put(char *buf, int size, const char *v) {
    int len, cap, n;
    if (!buf) return;
    len = cap = strlen(buf);
    if (size > 0 && size <= len) cap = size - 1;
    n = strlen(v); if (n > cap) n = cap;
    memcpy(buf, v, n); memset(buf + n, ' ', cap - n);
    if (cap < len - 1) buf[cap] = 0;
}

static int match(const char *r, const char *filter) {
    char buf[1024], *c, *eq, *k, *v, *p = buf;
    snprintf(buf, sizeof buf, "%s", filter ? filter : "");
    while (p) {
        char *and = strcasestr(p, " AND "), got[256];
        if (and) *and = 0;
        if ((eq = strchr(p, '='))) {
            *eq = 0; k = trim(p); v = trim(eq + 1);
            if (*v == '\'' || *v == '"') v++;
            for (c = v + strlen(v); c > v && (c[-1] == '\'' || c[-1] == '"'); ) *--c = 0;
            if (strncasecmp(k, "EVENTCAT(", 9) == 0) {
                if (field(strchr(r, '\t') + 1, "EVENTCAT", got, sizeof got) && atoi(got) != atoi(k + 9)) return 0;
            } else if (strcasecmp(k, "ALARMOFF") == 0) {
                if ((isset(r, "OFFDATE") || isset(r, "OFFTIME")) != (atoi(v) != 0)) return 0;
            } else {
                prop(r, k, got, sizeof got);
                if (strcasecmp(got, v)) return 0;
            }
        }
        p = and ? and + 5 : NULL;
    }
    return 1;
}

/* index of the alarm line with that record number (and cluster, when both have one), or -1 */
static int findrec(const char *num, const char *cluster) {
    int i, ord = 0; char r[4200], v[256];
    for (i = 0; i < nL; i++) {
        char *b = body(i, "alarm");
        if (!b) continue;
        snprintf(r, sizeof r, "%d\t%s", ++ord, b);
        if (*num && prop(r, "RECORDNUMBER", v, sizeof v) && atoi(v) == atoi(num)
            && !(cluster && *cluster && prop(r, "CLUSTER", v, sizeof v) && *v && strcasecmp(v, cluster)))
            return i;
    }
    return -1;
}

static void setrec(int i, const char *key, const char *val) {
    char *n = setfield(body(i, "alarm"), key, val);
    free(L[i]); L[i] = n;
}

/* .NET date pattern (d, dd, M, MM, yy, yyyy; other characters as they are) */
static void fmtdate(char *out, int n, const char *fmt, const struct tm *t) {
    int o = 0;
    while (*fmt && o < n - 8) {
        int run = 1; char c = *fmt;
        while (fmt[run] == c) run++;
        if (c == 'd') o += sprintf(out + o, run > 1 ? "%02d" : "%d", t->tm_mday);
        else if (c == 'M') o += sprintf(out + o, run > 1 ? "%02d" : "%d", t->tm_mon + 1);
        else if (c == 'y') o += sprintf(out + o, run > 2 ? "%04d" : "%02d", run > 2 ? t->tm_year + 1900 : t->tm_year % 100);
        else { memset(out + o, c, run); o += run; }
        fmt += run;
    }
    out[o] = 0;
}

int ctOpen(char *computer, char *user, char *password, int mode) {
    int h = 0;
    (void)computer; (void)user; (void)password; (void)mode;
    pthread_mutex_lock(&mu);
    if (load()) h = ++nopen;
    pthread_mutex_unlock(&mu);
    return h;
}

int ctClose(int h) { return h != 0; }

int ctCicode(int h, char *cmd, int win, int mode, char *result, int size, void *overlapped) {
    char buf[1024], *name, *a, *args[8], ans[256] = ""; int na = 0, ok = 1, err = 0, i;
    (void)win; (void)mode; (void)overlapped;
    pthread_mutex_lock(&mu);
    if (!h || !load()) { put(result, size, ""); pthread_mutex_unlock(&mu); return 0; }
    snprintf(buf, sizeof buf, "%s", cmd ? cmd : "");
    name = trim(buf);
    if ((a = strchr(name, '('))) {
        char *e = strrchr(a, ')'), *c; int q = 0;
        *a++ = 0; if (e) *e = 0;
        if (*trim(a)) for (args[na++] = a, c = a; *c && na < 8; c++) {
            if (*c == '"') q = !q;
            else if (*c == ',' && !q) { *c = 0; args[na++] = c + 1; }
        }
        for (i = 0; i < na; i++) {
            char *s = trim(args[i]); size_t l = strlen(s);
            if (l >= 2 && *s == '"' && s[l - 1] == '"') { s[l - 1] = 0; s++; }
            args[i] = s;
        }
    }
    name = trim(name);
    if (!strcasecmp(name, "Version")) snprintf(ans, sizeof ans, "%s", setting("version", "7"));
    else if (!strcasecmp(name, "GetShortDateFormat") || !strcasecmp(name, "GetDateFormat"))
        snprintf(ans, sizeof ans, "%s", setting("dateformat", "dd/MM/yyyy"));
    else if (!strcasecmp(name, "GetLastError")) { if (lasterr) snprintf(ans, sizeof ans, "%d", lasterr); }
    else if (!strcasecmp(name, "AlarmServerStatus")) {
        strcpy(ans, "1");
        for (i = 0; i < nL; i++) {
            char ln[512], *s, *st;
            snprintf(ln, sizeof ln, "%s", L[i]); s = trim(ln);
            if (strncasecmp(s, "server=", 7)) continue;
            s += 7; st = strcasestr(s, "status=");
            s[strcspn(s, " \t")] = 0;
            if (na == 0 || !strcasecmp(s, args[0])) { snprintf(ans, sizeof ans, "%d", st ? atoi(st + 7) : 1); break; }
        }
    } else if (!strcasecmp(name, "AckAlarm") && na >= 1) {
        if ((i = findrec(args[0], na > 1 ? args[1] : NULL)) < 0) err = 1;
        else {
            time_t now = time(NULL); struct tm t; char d[64];
            localtime_r(&now, &t);
            fmtdate(d, sizeof d, setting("dateformat", "dd/MM/yyyy"), &t); setrec(i, "ACKDATE", d);
            strftime(d, sizeof d, "%H:%M:%S", &t); setrec(i, "ACKTIME", d);
            setrec(i, "STATE", "Acknowledged"); save();
        }
        snprintf(ans, sizeof ans, "%d", err);
    } else if (!strcasecmp(name, "SetAcknowledgeAlarmText") && na >= 1) {
        if (findrec(args[0], NULL) < 0) ok = 0, err = 1;
        else snprintf(ans, sizeof ans, "%d", atoi(args[0]));
    } else if (!strcasecmp(name, "SetAlarmText") && na >= 2) {
        if ((i = findrec(args[0], NULL)) < 0) err = 1;
        else { setrec(i, "COMMENT", args[1]); save(); }
        snprintf(ans, sizeof ans, "%d", err);
    } else ok = 0;
    if (ok || err) lasterr = err;
    put(result, size, ans);
    pthread_mutex_unlock(&mu);
    return ok;
}

int ctFindFirst(int h, char *table, char *filter, int *obj, int flags) {
    int s, i, ord = 0, r = 0; char *t;
    (void)flags;
    if (obj) *obj = 0;
    if (table && strchr(table, '=') && !(filter && strchr(filter, '='))) t = table, table = filter, filter = t;
    pthread_mutex_lock(&mu);
    for (s = 0; s < 64 && S[s].used; s++) ;
    if (h && s < 64 && load()) {
        S[s].n = S[s].pos = 0; S[s].rec = NULL;
        for (i = 0; i < nL; i++) {
            char *b = body(i, "alarm"), *rec;
            if (!b || S[s].n >= 65535) continue;
            rec = malloc(strlen(b) + 16); sprintf(rec, "%d\t%s", ++ord, b);
            if (!match(rec, filter)) { free(rec); continue; }
            S[s].rec = realloc(S[s].rec, (S[s].n + 1) * sizeof(char *)); S[s].rec[S[s].n++] = rec;
        }
        if (S[s].n) { S[s].used = 1; r = s + 1; if (obj) *obj = (s + 1) * 65536 + 1; }
        else free(S[s].rec);
    }
    pthread_mutex_unlock(&mu);
    return r;
}

int ctFindNext(int hnd, int *obj) {
    int s = hnd - 1, r = 0;
    pthread_mutex_lock(&mu);
    if (s >= 0 && s < 64 && S[s].used && S[s].pos + 1 < S[s].n) {
        S[s].pos++; r = 1;
        if (obj) *obj = (s + 1) * 65536 + S[s].pos + 1;
    }
    pthread_mutex_unlock(&mu);
    return r;
}

int ctFindClose(int hnd) {
    int s = hnd - 1, r = 0;
    pthread_mutex_lock(&mu);
    if (s >= 0 && s < 64 && S[s].used) {
        while (S[s].n) free(S[s].rec[--S[s].n]);
        free(S[s].rec); S[s].used = 0; r = 1;
    }
    pthread_mutex_unlock(&mu);
    return r;
}

int ctGetProperty(int obj, char *name, char *data, int size, unsigned *reslen, int type) {
    int s = obj / 65536 - 1, k = obj % 65536 - 1, r = 0; char v[1024] = "";
    (void)type;
    pthread_mutex_lock(&mu);
    if (s >= 0 && s < 64 && S[s].used && k >= 0 && k < S[s].n && name)
        r = prop(S[s].rec[k], name, v, sizeof v);
    if (!r) *v = 0;
    put(data, size, v);
    if (reslen) *reslen = strlen(v) + 1;
    pthread_mutex_unlock(&mu);
    return r;
}

int ctTagRead(int h, char *tag, char *value, int size) {
    int i, r = 0; char *b, *eq, n[512];
    pthread_mutex_lock(&mu);
    if (h && tag && load())
        for (i = 0; i < nL && !r; i++)
            if ((b = body(i, "tag")) && (eq = strchr(b, '='))) {
                snprintf(n, sizeof n, "%.*s", (int)(eq - b), b);
                if (!strcasecmp(trim(n), tag)) { put(value, size, trim(eq + 1)); r = 1; }
            }
    if (!r) put(value, size, "");
    pthread_mutex_unlock(&mu);
    return r;
}

int ctTagWrite(int h, char *tag, char *value) {
    int i, r = 0; char *b, *eq, n[512], *line, *c;
    pthread_mutex_lock(&mu);
    if (h && tag && load()) {
        line = malloc(strlen(tag) + (value ? strlen(value) : 0) + 8);
        sprintf(line, "tag %s=%s", tag, value ? value : "");
        for (c = line; *c; c++) if (*c == '\n' || *c == '\r') *c = ' ';
        for (i = 0; i < nL; i++)
            if ((b = body(i, "tag")) && (eq = strchr(b, '='))) {
                snprintf(n, sizeof n, "%.*s", (int)(eq - b), b);
                if (!strcasecmp(trim(n), tag)) break;
            }
        if (i == nL) L = realloc(L, ++nL * sizeof *L); else free(L[i]);
        L[i] = line; save(); r = 1;
    }
    pthread_mutex_unlock(&mu);
    return r;
}
