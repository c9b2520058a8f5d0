/* Stand-in for the functions of Windows' advapi32.dll that ProcessToken and RegistryHive
   import, built as libadvapi32.so beside the program (Mono loads it for "advapi32.dll").
   Privileges are granted to root and refused to any other user, as Windows refuses those
   that a token does not hold. Registry hives: keys it has no file for get Windows'
   not-found answer. */
#include <errno.h>
#include <stdint.h>
#include <string.h>
#include <unistd.h>

typedef int BOOL;
typedef uint16_t WCHAR;
typedef intptr_t HKEY;

#define ERROR_FILE_NOT_FOUND 2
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

int32_t RegOpenKeyExW(HKEY key, const WCHAR *subKey, uint32_t options, uint32_t desired, HKEY *result)
{
    return ERROR_FILE_NOT_FOUND;
}

int32_t RegSaveKeyW(HKEY key, const WCHAR *file, void *security)
{
    return ERROR_FILE_NOT_FOUND;
}

int32_t RegReplaceKeyW(HKEY key, const WCHAR *subKey, const WCHAR *newFile, const WCHAR *oldFile)
{
    return ERROR_FILE_NOT_FOUND;
}

int32_t RegCloseKey(HKEY key)
{
    return 0;
}
