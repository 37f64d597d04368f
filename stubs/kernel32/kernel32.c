/* Stand-in for Windows' kernel32.dll: the INI functions BELRATO's INILibrary calls (real reading and
   writing of the file, as UTF-8 text) and GetVolumeInformationA (the file system id of "/"). */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/statvfs.h>

/* Mono hands the W functions' VBByRefStr strings over as UTF-8 (as it does for ANSI) and reads the buffer back
   the same way; only the counts returned are in UTF-16 units, as INILibrary cuts its string with them. */

/* The file's path with Windows separators made Unix ones. */
static char *file_name(const char *s)
{
    char *name = strdup(s);
    for (char *c = name; *c; c++) if (*c == '\\') *c = '/';
    return name;
}

/* Length in UTF-16 code units of len bytes of UTF-8 text. */
static uint32_t utf16_length(const char *s, size_t len)
{
    uint32_t n = 0;
    for (size_t i = 0; i < len; i++) {
        unsigned char c = s[i];
        if ((c & 0xC0) != 0x80) n += c >= 0xF0 ? 2 : 1;
    }
    return n;
}

typedef struct { char **line; int count; } Lines;

static Lines read_lines(const char *name)
{
    Lines l = { NULL, 0 };
    FILE *f = fopen(name, "rb");
    if (f == NULL) return l;
    char buf[4096];
    while (fgets(buf, sizeof buf, f)) {
        buf[strcspn(buf, "\r\n")] = 0;
        l.line = realloc(l.line, sizeof(char *) * (l.count + 1));
        l.line[l.count++] = strdup(buf);
    }
    fclose(f);
    return l;
}

static void free_lines(Lines *l)
{
    for (int i = 0; i < l->count; i++) free(l->line[i]);
    free(l->line);
}

/* Trims blanks in place and returns the start. */
static char *trim(char *s)
{
    while (*s == ' ' || *s == '\t') s++;
    char *e = s + strlen(s);
    while (e > s && (e[-1] == ' ' || e[-1] == '\t')) *--e = 0;
    return s;
}

/* The section's name if the line is a header, else NULL (the line is left as it was). */
static char *section_of(const char *line, char *tmp)
{
    strcpy(tmp, line);
    char *s = trim(tmp);
    if (*s != '[') return NULL;
    char *e = strchr(s, ']');
    if (e == NULL) return NULL;
    *e = 0;
    return trim(s + 1);
}

/* The key of a key=value line, with the value in *value, else NULL. */
static char *key_of(const char *line, char *tmp, char **value)
{
    strcpy(tmp, line);
    char *s = trim(tmp);
    if (*s == ';' || *s == '[') return NULL;
    char *eq = strchr(s, '=');
    if (eq == NULL) return NULL;
    *eq = 0;
    *value = trim(eq + 1);
    return trim(s);
}

/* Index of the header line of section app, or -1. */
static int find_section(Lines *l, const char *app)
{
    char tmp[4096], *name;
    for (int i = 0; i < l->count; i++)
        if ((name = section_of(l->line[i], tmp)) && strcasecmp(name, app) == 0) return i;
    return -1;
}

/* Index of the line after the last line of the section whose header is at i. */
static int section_end(Lines *l, int i)
{
    char tmp[4096];
    for (i++; i < l->count; i++)
        if (section_of(l->line[i], tmp)) break;
    return i;
}

static int find_key(Lines *l, int sec, const char *key, char **value, char *tmp)
{
    char *name;
    for (int i = sec + 1, end = section_end(l, sec); i < end; i++)
        if ((name = key_of(l->line[i], tmp, value)) && strcasecmp(name, key) == 0) return i;
    return -1;
}

/* Mono cannot hand a Nothing through VBByRefStr (it throws a NullReferenceException), so the section and key lists and
   the deletions that INILibrary asks for with Nothing never arrive here: each string is a real one. */
uint32_t GetPrivateProfileStringW(const char *app, const char *key, const char *lpDefault,
                                  char *lpReturnedString, uint32_t nSize, const char *lpFileName)
{
    char *name = file_name(lpFileName);
    Lines l = read_lines(name);
    char tmp[4096], *value;
    int sec = find_section(&l, app);
    int at = sec < 0 ? -1 : find_key(&l, sec, key, &value, tmp);
    if (at < 0) {
        snprintf(tmp, sizeof tmp, "%s", lpDefault);
        value = trim(tmp);
    } else {
        size_t n = strlen(value);
        if (n >= 2 && (value[0] == '"' || value[0] == '\'') && value[n - 1] == value[0]) {
            value[n - 1] = 0;
            value++;
        }
    }
    /* The value is cut to the buffer (on a whole character); the count is in UTF-16 units. */
    size_t n = strlen(value);
    if (nSize == 0) n = 0;
    else if (n > nSize - 1) for (n = nSize - 1; n > 0 && ((unsigned char)value[n] & 0xC0) == 0x80; n--);
    if (nSize) { memcpy(lpReturnedString, value, n); lpReturnedString[n] = 0; }
    uint32_t result = utf16_length(value, n);
    free_lines(&l);
    free(name);
    return result;
}

int32_t WritePrivateProfileStringW(const char *app, const char *key, const char *text, const char *lpFileName)
{
    char *name = file_name(lpFileName);
    Lines l = read_lines(name);
    char tmp[4096], *value;
    int sec = find_section(&l, app), from = l.count, to = l.count;
    int at = sec < 0 ? -1 : find_key(&l, sec, key, &value, tmp);
    if (at >= 0) { from = at; to = at + 1; }
    else if (sec >= 0) {
        /* A new key goes after the section's last non-blank line. */
        for (from = section_end(&l, sec); from > sec + 1 && *trim(strcpy(tmp, l.line[from - 1])) == 0; from--);
        to = from;
    }

    FILE *f = fopen(name, "wb");
    if (f == NULL) { free_lines(&l); free(name); return 0; }
    for (int i = 0; i < l.count; i++) {
        if (i == from) fprintf(f, "%s=%s\r\n", key, text);
        if (i < from || i >= to) fprintf(f, "%s\r\n", l.line[i]);
    }
    if (from == l.count) {
        if (sec < 0) fprintf(f, "[%s]\r\n", app);
        fprintf(f, "%s=%s\r\n", key, text);
    }
    fclose(f);
    free_lines(&l);
    free(name);
    return 1;
}

/* The volume's serial number is the file system id of "/" (every drive letter stands for it), kept positive. */
int32_t GetVolumeInformationA(const char *lpRootPathName, char *lpVolumeNameBuffer, uint32_t nVolumeNameSize,
                              uint32_t *lpVolumeSerialNumber, uint32_t *lpMaximumComponentLength,
                              uint32_t *lpFileSystemFlags, char *lpFileSystemNameBuffer, uint32_t nFileSystemNameSize)
{
    struct statvfs st;
    if (statvfs("/", &st) != 0) return 0;
    if (lpVolumeSerialNumber) *lpVolumeSerialNumber = (uint32_t)(st.f_fsid ^ (st.f_fsid >> 32)) & 0x7FFFFFFF;
    if (lpMaximumComponentLength) *lpMaximumComponentLength = st.f_namemax;
    if (lpFileSystemFlags) *lpFileSystemFlags = 0;
    if (lpVolumeNameBuffer && nVolumeNameSize) lpVolumeNameBuffer[0] = 0;
    if (lpFileSystemNameBuffer && nFileSystemNameSize) lpFileSystemNameBuffer[0] = 0;
    return 1;
}
