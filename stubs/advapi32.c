/* Stand-in for the functions of Windows' advapi32.dll that ProcessToken and RegistryHive
   import, built as libadvapi32.so beside the program (Mono loads it for "advapi32.dll").
   Privileges are granted to root and refused to any other user, as Windows refuses those
   that a token does not hold. Registry hives: as on Windows, the keys of HKEY_LOCAL_MACHINE
   that are hives live in %SystemRoot%\System32\config\<NAME>; saving one writes its file
   without the unused zero tail, and replacing one swaps the files at once. Keys it has no
   file for get Windows' not-found answer. */
#include <errno.h>
#include <fcntl.h>
#include <limits.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

typedef int BOOL;
typedef uint16_t WCHAR;
typedef intptr_t HKEY;

#define ERROR_FILE_NOT_FOUND 2
#define ERROR_ACCESS_DENIED 5
#define ERROR_WRITE_FAULT 29
#define ERROR_ALREADY_EXISTS 183
#define ERROR_NOT_ALL_ASSIGNED 1300
#define ERROR_NO_SUCH_PRIVILEGE 1313

/* Mono hands the last error of a call to the program through errno. */
static BOOL fail(int error) { errno = error; return 0; }

static int equals(const WCHAR *w, const char *s)
{
    while (*s && *w == (WCHAR)*s) { w++; s++; }
    return *w == 0 && *s == 0;
}

BOOL OpenProcessToken(void *process, uint32_t access, intptr_t *token)
{
    *token = 1;
    return 1;
}

BOOL LookupPrivilegeValueW(const WCHAR *system, const WCHAR *name, int64_t *luid)
{
    if (equals(name, "SeBackupPrivilege")) *luid = 17;
    else if (equals(name, "SeRestorePrivilege")) *luid = 18;
    else return fail(ERROR_NO_SUCH_PRIVILEGE);
    return 1;
}

/* Succeeds either way; a privilege the token does not hold leaves ERROR_NOT_ALL_ASSIGNED. */
BOOL AdjustTokenPrivileges(intptr_t token, BOOL disableAll, void *newState, uint32_t length, void *previous, uint32_t *returned)
{
    errno = geteuid() == 0 ? 0 : ERROR_NOT_ALL_ASSIGNED;
    return 1;
}

/* The keys of HKEY_LOCAL_MACHINE that are hives: %SystemRoot%\System32\config\<name>. */
static const HKEY HKEY_LOCAL_MACHINE = (HKEY)(int32_t)0x80000002;

/* A Windows path as this system's: UTF-16 to UTF-8, backslashes to slashes. */
static void local_path(const WCHAR *w, char *out, size_t size)
{
    size_t n = 0;
    for (; *w && n + 4 < size; w++) {
        unsigned c = *w == '\\' ? '/' : *w;
        if (c < 0x80) out[n++] = (char)c;
        else if (c < 0x800) { out[n++] = (char)(0xC0 | c >> 6); out[n++] = (char)(0x80 | (c & 0x3F)); }
        else { out[n++] = (char)(0xE0 | c >> 12); out[n++] = (char)(0x80 | (c >> 6 & 0x3F)); out[n++] = (char)(0x80 | (c & 0x3F)); }
    }
    out[n] = 0;
}

/* The file of the hive key\subKey, or 0 when it has none. */
static int hive_file(HKEY key, const WCHAR *subKey, char *file, size_t size)
{
    char name[PATH_MAX];
    const char *root = getenv("SystemRoot");
    local_path(subKey, name, sizeof name);
    if (key != HKEY_LOCAL_MACHINE || !root || !*name || strchr(name, '/')) return 0;
    snprintf(file, size, "%s/System32/config/%s", root, name);
    for (char *c = file; *c; c++) if (*c == '\\') *c = '/';
    return access(file, F_OK) == 0;
}

/* An open hive is its file's name. */
int32_t RegOpenKeyExW(HKEY key, const WCHAR *subKey, uint32_t options, uint32_t desired, HKEY *result)
{
    char file[PATH_MAX];
    if (!hive_file(key, subKey, file, sizeof file)) return ERROR_FILE_NOT_FOUND;
    *result = (HKEY)strdup(file);
    return 0;
}

/* Writes the hive without the zero bytes that end it; an existing file is refused. */
int32_t RegSaveKeyW(HKEY key, const WCHAR *file, void *security)
{
    char target[PATH_MAX];
    FILE *in = fopen((const char *)key, "rb");
    if (!in) return ERROR_FILE_NOT_FOUND;
    fseek(in, 0, SEEK_END);
    long length = ftell(in);
    char *data = malloc(length > 0 ? length : 1);
    rewind(in);
    length = (long)fread(data, 1, length, in);
    fclose(in);
    while (length > 0 && data[length - 1] == 0) length--;
    local_path(file, target, sizeof target);
    int out = open(target, O_WRONLY | O_CREAT | O_EXCL, 0666);
    int error = out < 0 ? (errno == EEXIST ? ERROR_ALREADY_EXISTS : ERROR_ACCESS_DENIED) : 0;
    if (out >= 0) {
        if (write(out, data, length) != length) error = ERROR_WRITE_FAULT;
        close(out);
    }
    free(data);
    return error;
}

/* Done at once, where Windows waits for the next start: the hive's file is kept as oldFile
   and newFile takes its place. */
int32_t RegReplaceKeyW(HKEY key, const WCHAR *subKey, const WCHAR *newFile, const WCHAR *oldFile)
{
    char hive[PATH_MAX], replacement[PATH_MAX], backup[PATH_MAX];
    if (!hive_file(key, subKey, hive, sizeof hive)) return ERROR_FILE_NOT_FOUND;
    local_path(newFile, replacement, sizeof replacement);
    local_path(oldFile, backup, sizeof backup);
    if (access(replacement, F_OK) != 0) return ERROR_FILE_NOT_FOUND;
    if (rename(hive, backup) != 0 || rename(replacement, hive) != 0) return ERROR_ACCESS_DENIED;
    return 0;
}

int32_t RegCloseKey(HKEY key)
{
    if (key != HKEY_LOCAL_MACHINE) free((void *)key);
    return 0;
}
