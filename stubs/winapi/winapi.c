/*
 * Stand-in for the parts of Windows' kernel32 and advapi32 that DaldaLin calls through P/Invoke
 * (modConfig.vb, modRegistry.vb); built as libkernel32.so and libadvapi32.so beside DaldaLin.exe.
 * GetComputerNameA answers this machine's host name. The registry calls read the store that
 * Mono's Microsoft.Win32.Registry writes: $MONO_REGISTRY_PATH/<hive>/<key path in lower case>/
 * values.xml (Mono's machine store /etc/mono/registry when the variable is unset), and the current
 * user's under $HOME/.mono/registry, where Mono keeps it.
 */
#include <ctype.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <unistd.h>

#define ERROR_SUCCESS 0
#define ERROR_FILE_NOT_FOUND 2
#define ERROR_INVALID_HANDLE 6
#define ERROR_MORE_DATA 234
#define REG_SZ 1
#define REG_EXPAND_SZ 2
#define REG_DWORD 4
#define MAX_KEYS 64

static char *open_keys[MAX_KEYS]; /* handle n is open_keys[n - 1] */

int32_t GetComputerNameA(char *buffer, int32_t *size)
{
    char name[256] = "";
    gethostname(name, sizeof name - 1);
    int32_t length = (int32_t)strlen(name);
    if (length + 1 > *size) {
        *size = length + 1;
        return 0;
    }
    memcpy(buffer, name, length + 1);
    *size = length;
    return 1;
}

/* A predefined root key is a 32-bit value sign-extended to the size of a pointer, as in Windows. */
static const char *hive_folder(intptr_t root)
{
    switch (root) {
    case (intptr_t)(int32_t)0x80000000u: return "ClassesRoot";
    case (intptr_t)(int32_t)0x80000001u: return "CurrentUser";
    case (intptr_t)(int32_t)0x80000002u: return "LocalMachine";
    case (intptr_t)(int32_t)0x80000003u: return "Users";
    default: return NULL;
    }
}

int32_t RegOpenKeyExA(intptr_t key, const char *sub_key, int32_t options, int32_t access, intptr_t *result)
{
    (void)options, (void)access;
    const char *hive = hive_folder(key);
    const char *store = getenv("MONO_REGISTRY_PATH") ? getenv("MONO_REGISTRY_PATH") : "/etc/mono/registry";
    /* Mono keeps the current user's hive in the home folder, whatever MONO_REGISTRY_PATH says. */
    char user_store[4096];
    if (hive != NULL && strcmp(hive, "CurrentUser") == 0 && getenv("HOME") != NULL) {
        snprintf(user_store, sizeof user_store, "%s/.mono/registry", getenv("HOME"));
        store = user_store;
    }
    *result = 0;
    if (hive == NULL || sub_key == NULL)
        return ERROR_INVALID_HANDLE;
    size_t length = strlen(store) + strlen(hive) + strlen(sub_key) + 3;
    char *path = malloc(length);
    int start = snprintf(path, length, "%s/%s/", store, hive);
    for (char *p = path + start; *sub_key; sub_key++, p++)
        *p = *sub_key == '\\' ? '/' : (char)tolower((unsigned char)*sub_key);
    path[length - 1] = '\0';
    struct stat folder;
    int n = 0;
    while (n < MAX_KEYS && open_keys[n] != NULL)
        n++;
    if (stat(path, &folder) != 0 || !S_ISDIR(folder.st_mode) || n == MAX_KEYS) {
        free(path);
        return ERROR_FILE_NOT_FOUND;
    }
    open_keys[n] = path;
    *result = n + 1;
    return ERROR_SUCCESS;
}

int32_t RegCloseKey(intptr_t key)
{
    if (key < 1 || key > MAX_KEYS || open_keys[key - 1] == NULL)
        return ERROR_INVALID_HANDLE;
    free(open_keys[key - 1]);
    open_keys[key - 1] = NULL;
    return ERROR_SUCCESS;
}

/* Replaces the XML escapes in text[0..length) in place, ending it with a NUL. */
static void unescape(char *text, size_t length)
{
    static const char *names[] = {"&lt;", "&gt;", "&amp;", "&quot;", "&apos;"};
    static const char chars[] = "<>&\"'";
    char *out = text;
    for (size_t i = 0; i < length; i++) {
        int n = 0;
        if (text[i] == '&')
            while (n < 5 && strncmp(text + i, names[n], strlen(names[n])) != 0)
                n++;
        if (text[i] == '&' && n < 5) {
            *out++ = chars[n];
            i += strlen(names[n]) - 1;
        } else {
            *out++ = text[i];
        }
    }
    *out = '\0';
}

/* Reads a file whole, NUL-ended; NULL when it cannot be read. */
static char *read_file(const char *path)
{
    FILE *file = fopen(path, "rb");
    if (file == NULL)
        return NULL;
    fseek(file, 0, SEEK_END);
    long size = ftell(file);
    rewind(file);
    char *text = malloc(size + 1);
    text[fread(text, 1, size, file)] = '\0';
    fclose(file);
    return text;
}

int32_t RegQueryValueExA(intptr_t key, const char *value_name, int32_t reserved, int32_t *type, void *data, int32_t *data_size)
{
    (void)reserved;
    if (key < 1 || key > MAX_KEYS || open_keys[key - 1] == NULL)
        return ERROR_INVALID_HANDLE;
    char path[4096];
    snprintf(path, sizeof path, "%s/values.xml", open_keys[key - 1]);
    char *text = read_file(path);
    int32_t status = ERROR_FILE_NOT_FOUND;
    for (char *entry = text; entry != NULL && (entry = strstr(entry, "<value name=\"")) != NULL; entry++) {
        char *name = entry + strlen("<value name=\"");
        char *name_end = strchr(name, '"');
        char *kind = name_end ? strstr(name_end, "type=\"") : NULL;
        char *content = kind ? strchr(kind, '>') : NULL;
        char *content_end = content ? strstr(content, "</value>") : NULL;
        if (content_end == NULL)
            break;
        unescape(name, name_end - name);
        if (strcasecmp(name, value_name ? value_name : "") != 0) {
            entry = content_end;
            continue;
        }
        content++;
        unescape(content, content_end - content);
        int32_t found_type, needed;
        uint32_t number = 0;
        if (strncmp(kind, "type=\"int\"", 10) == 0) {
            found_type = REG_DWORD;
            number = (uint32_t)strtoll(content, NULL, 10);
            needed = 4;
        } else {
            found_type = strncmp(kind, "type=\"expand\"", 13) == 0 ? REG_EXPAND_SZ : REG_SZ;
            needed = (int32_t)strlen(content) + 1;
        }
        if (type != NULL)
            *type = found_type;
        status = ERROR_SUCCESS;
        if (data != NULL && data_size != NULL && *data_size < needed)
            status = ERROR_MORE_DATA;
        else if (data != NULL)
            memcpy(data, found_type == REG_DWORD ? (void *)&number : (void *)content, needed);
        if (data_size != NULL)
            *data_size = needed;
        break;
    }
    free(text);
    return status;
}
