/*
 * Stand-in for Coredll, the Windows CE system library, built as libCoredll.so by
 * src/NetBubbles.vbproj so that Mono finds it beside the exe.
 *
 * The registry calls that NetBubbles makes do the real work: keys and their REG_SZ values are
 * kept in one file, $NETBUBBLES_REGISTRY, or ~/.netbubbles-registry when it is not set. The file
 * is read again at each call and written at each change. It is a run of records of four
 * NUL-terminated fields: key path, value name, type, data; a key's own record has an empty type.
 * Visual Basic's Declare hands strings over as UTF-8 char *.
 *
 * GetFocus and SendMessageW are a plain stand-in for the window manager: no window, no effect.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define ERROR_SUCCESS 0
#define ERROR_FILE_NOT_FOUND 2
#define ERROR_INVALID_HANDLE 6
#define ERROR_OUTOFMEMORY 14
#define ERROR_WRITE_FAULT 29
#define ERROR_INVALID_PARAMETER 87
#define ERROR_MORE_DATA 234
#define REG_SZ 1
#define HKEY_CURRENT_USER ((int)0x80000001)
#define HKEY_LOCAL_MACHINE ((int)0x80000002)
#define MAX_OPEN_KEYS 64

enum { PATH, NAME, TYPE, DATA, FIELDS };
typedef struct { char *f[FIELDS]; } record;

static record *records;
static int count;
static char *open_keys[MAX_OPEN_KEYS]; /* a handle is its index + 1 */

static const char *store_path(void)
{
    static char path[4096];
    const char *env = getenv("NETBUBBLES_REGISTRY");
    if (env && *env) return env;
    snprintf(path, sizeof path, "%s/.netbubbles-registry", getenv("HOME") ? getenv("HOME") : ".");
    return path;
}

static void clear(void)
{
    for (int i = 0; i < count; i++)
        for (int j = 0; j < FIELDS; j++) free(records[i].f[j]);
    free(records);
    records = NULL;
    count = 0;
}

static int add(const char *path, const char *name, const char *type, const char *data)
{
    record *grown = realloc(records, (count + 1) * sizeof *records);
    if (!grown) return 0;
    records = grown;
    records[count].f[PATH] = strdup(path);
    records[count].f[NAME] = strdup(name);
    records[count].f[TYPE] = strdup(type);
    records[count].f[DATA] = strdup(data);
    count++;
    return 1;
}

static void load(void)
{
    FILE *file = fopen(store_path(), "rb");
    char *text = NULL;
    long size = 0;
    clear();
    if (!file) return;
    if (fseek(file, 0, SEEK_END) == 0 && (size = ftell(file)) > 0 && (text = malloc(size + 1))) {
        rewind(file);
        size = (long)fread(text, 1, size, file);
        text[size] = '\0';
        char *field[FIELDS];
        for (long at = 0; at < size;) {
            int j;
            for (j = 0; j < FIELDS && at < size; j++) {
                field[j] = text + at;
                at += strlen(text + at) + 1;
            }
            if (j == FIELDS) add(field[PATH], field[NAME], field[TYPE], field[DATA]);
        }
        free(text);
    }
    fclose(file);
}

static int save(void)
{
    FILE *file = fopen(store_path(), "wb");
    if (!file) return 0;
    for (int i = 0; i < count; i++)
        for (int j = 0; j < FIELDS; j++) fwrite(records[i].f[j], 1, strlen(records[i].f[j]) + 1, file);
    return fclose(file) == 0;
}

static record *find(const char *path, const char *name, int is_value)
{
    for (int i = 0; i < count; i++)
        if (strcasecmp(records[i].f[PATH], path) == 0 && (*records[i].f[TYPE] != '\0') == is_value
            && (!is_value || strcasecmp(records[i].f[NAME], name) == 0))
            return &records[i];
    return NULL;
}

static const char *key_path(int hkey)
{
    if (hkey == HKEY_CURRENT_USER) return "HKEY_CURRENT_USER";
    if (hkey == HKEY_LOCAL_MACHINE) return "HKEY_LOCAL_MACHINE";
    if (hkey < 1 || hkey > MAX_OPEN_KEYS) return NULL;
    return open_keys[hkey - 1];
}

static int open_key(int hkey, const char *subkey, int create, int *result)
{
    const char *parent = key_path(hkey);
    char *path;
    int slot, status = ERROR_SUCCESS;
    if (!parent || !result) return ERROR_INVALID_HANDLE;
    if (!subkey) subkey = "";
    if (!(path = malloc(strlen(parent) + strlen(subkey) + 2))) return ERROR_OUTOFMEMORY;
    sprintf(path, *subkey ? "%s\\%s" : "%s", parent, subkey);
    load();
    if (!find(path, "", 0)) {
        if (!create) status = ERROR_FILE_NOT_FOUND;
        else if (!add(path, "", "", "") || !save()) status = ERROR_WRITE_FAULT;
    }
    for (slot = 0; status == ERROR_SUCCESS && slot < MAX_OPEN_KEYS && open_keys[slot]; slot++);
    if (status == ERROR_SUCCESS && slot == MAX_OPEN_KEYS) status = ERROR_OUTOFMEMORY;
    if (status != ERROR_SUCCESS) {
        free(path);
        return status;
    }
    open_keys[slot] = path;
    *result = slot + 1;
    return ERROR_SUCCESS;
}

int RegCreateKeyExW(int hkey, const char *subkey, int reserved, int class_name, int options,
                    int desired, int security, int *result, int disposition)
{
    return open_key(hkey, subkey, 1, result);
}

int RegOpenKeyExW(int hkey, const char *subkey, int options, int desired, int *result)
{
    return open_key(hkey, subkey, 0, result);
}

int RegCloseKey(int hkey)
{
    if (!key_path(hkey)) return ERROR_INVALID_HANDLE;
    if (hkey > 0) {
        free(open_keys[hkey - 1]);
        open_keys[hkey - 1] = NULL;
    }
    return ERROR_SUCCESS;
}

/* The size is told in bytes of UTF-16 text with its null, as the real call tells it; data, when
 * given, must hold that many bytes, and receives the UTF-8 text with its null. */
int RegQueryValueExW(int hkey, const char *name, int reserved, int *type, char *data, int *size)
{
    const char *path = key_path(hkey);
    record *value;
    int units = 1;
    if (!path) return ERROR_INVALID_HANDLE;
    load();
    if (!(value = find(path, name ? name : "", 1))) return ERROR_FILE_NOT_FOUND;
    size_t bytes = strlen(value->f[DATA]) + 1;
    for (const unsigned char *c = (const unsigned char *)value->f[DATA]; *c; c++)
        if ((*c & 0xC0) != 0x80) units += (*c >= 0xF0) ? 2 : 1;
    if (type) *type = atoi(value->f[TYPE]);
    if (data) {
        if (!size || *size < units * 2 || (size_t)*size < bytes) {
            if (size) *size = units * 2;
            return ERROR_MORE_DATA;
        }
        memcpy(data, value->f[DATA], bytes);
    }
    if (size) *size = units * 2;
    return ERROR_SUCCESS;
}

int RegSetValueExW(int hkey, const char *name, int reserved, int type, const char *data, int size)
{
    const char *path = key_path(hkey);
    record *value;
    char *copy;
    if (!path) return ERROR_INVALID_HANDLE;
    if (type != REG_SZ || !data) return ERROR_INVALID_PARAMETER;
    load();
    if (!(value = find(path, name ? name : "", 1)))
        return add(path, name ? name : "", "1", data) && save() ? ERROR_SUCCESS : ERROR_WRITE_FAULT;
    if (!(copy = strdup(data))) return ERROR_OUTOFMEMORY;
    free(value->f[DATA]);
    value->f[DATA] = copy;
    return save() ? ERROR_SUCCESS : ERROR_WRITE_FAULT;
}

int GetFocus(void)
{
    return 0;
}

int SendMessageW(int hwnd, int message, int wparam, int lparam)
{
    return 0;
}
