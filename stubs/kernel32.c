/* Stand-in for the Windows kernel32 functions that ZapDropbox calls, built as libkernel32.so
   beside the exe: the INI profile functions with Windows' rules (section and key names compared
   without case, white space around names and values dropped, a write creates the file, section
   or key that is missing, a missing key reads as the default), and SetProcessWorkingSetSize. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define MAX_LINES 4096

/* The trimmed text between b and e. */
static char *trim(char *b, char *e) {
    while (b < e && isspace((unsigned char)*b)) b++;
    while (e > b && isspace((unsigned char)e[-1])) e--;
    *e = 0;
    return b;
}

/* Reads the file as lines; returns their count, -1 without the file. */
static int read_lines(const char *file, char **lines) {
    FILE *f = fopen(file, "r");
    char buf[32768];
    int n = 0;
    if (!f) return -1;
    while (n < MAX_LINES && fgets(buf, sizeof buf, f)) {
        buf[strcspn(buf, "\r\n")] = 0;
        lines[n++] = strdup(buf);
    }
    fclose(f);
    return n;
}

/* The section's name when the line heads one, else NULL; tmp holds the copy. */
static char *section_of(const char *line, char *tmp) {
    char *e;
    strcpy(tmp, line);
    line = trim(tmp, tmp + strlen(tmp));
    if (*line != '[' || !(e = strchr(line, ']'))) return NULL;
    return trim((char *)line + 1, e);
}

/* The key of a "key=value" line; *value gets the value. */
static char *key_of(const char *line, char *tmp, char **value) {
    char *eq;
    strcpy(tmp, line);
    if (!(eq = strchr(tmp, '='))) return NULL;
    *value = trim(eq + 1, eq + strlen(eq));
    return trim(tmp, eq);
}

/* Finds the section's line and the key's line inside it (-1 when missing); returns the end of
   the section, the line after its last key. */
static int find(char **lines, int n, const char *app, const char *key, int *sec, int *at) {
    char tmp[32768], *name, *value;
    char *a = strdup(app), *k = strdup(key);
    int i, end = n;
    const char *app_t = trim(a, a + strlen(a)), *key_t = trim(k, k + strlen(k));
    *sec = *at = -1;
    for (i = 0; i < n; i++) {
        if ((name = section_of(lines[i], tmp))) {
            if (*sec >= 0) break;
            if (!strcasecmp(name, app_t)) *sec = i, end = i + 1;
        } else if (*sec >= 0 && (name = key_of(lines[i], tmp, &value))) {
            end = i + 1;
            if (*at < 0 && !strcasecmp(name, key_t)) *at = i;
        }
    }
    free(a); free(k);
    return end;
}

int GetPrivateProfileStringA(const char *app, const char *key, const char *def,
                             char *out, int size, const char *file) {
    char *lines[MAX_LINES], tmp[32768], *value = NULL, *d = strdup(def ? def : "");
    int n = read_lines(file, lines), sec, at, i;
    const char *result = trim(d, d + strlen(d));
    if (n > 0) {
        find(lines, n, app, key, &sec, &at);
        if (at >= 0) { key_of(lines[at], tmp, &value); result = value; }
    }
    if (size > 0) { strncpy(out, result, size - 1); out[size - 1] = 0; }
    for (i = 0; i < n; i++) free(lines[i]);
    free(d);
    return size > 0 ? (int)strlen(out) : 0;
}

int WritePrivateProfileStringA(const char *app, const char *key, const char *value, const char *file) {
    char *lines[MAX_LINES + 2], *k = strdup(key), *v = strdup(value ? value : "");
    char entry[32768 + 512], head[512];
    int n = read_lines(file, lines), sec, at, end, i;
    FILE *f;
    if (n < 0) n = 0;
    end = find(lines, n, app, key, &sec, &at);
    snprintf(entry, sizeof entry, "%s=%s", trim(k, k + strlen(k)), trim(v, v + strlen(v)));
    if (at >= 0) {
        free(lines[at]);
        lines[at] = strdup(entry);
    } else {
        if (sec < 0) {
            snprintf(head, sizeof head, "[%s]", app);
            lines[n++] = strdup(head);
            end = n;
        }
        memmove(lines + end + 1, lines + end, (n - end) * sizeof *lines);
        lines[end] = strdup(entry);
        n++;
    }
    f = fopen(file, "w");
    for (i = 0; i < n; i++) {
        if (f) fprintf(f, "%s\n", lines[i]);
        free(lines[i]);
    }
    free(k); free(v);
    if (!f) return 0;
    fclose(f);
    return 1;
}

/* Windows trims the working set; there is nothing to do here. */
int SetProcessWorkingSetSize(void *process, int min, int max) {
    return 1;
}
