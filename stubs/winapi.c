/* Stand-in for the Windows functions that the program declares from advapi32, kernel32, user32,
 * shell32 and comdlg32, which Linux does not have; Mono binds them here through the <dllmap>
 * entries of src/App.config. Only the functions that the program calls.
 *
 * The registry and the profile are plain text files in the current folder. registry.txt has a
 * section [ROOT\key path] for each key, with lines name=sz:text or name=dword:number; win.ini is
 * the usual profile. Names of keys, values, sections and entries match without regard to case.
 * The fax printer is a plain stand-in of its driver: printing to it copies the document's bytes
 * into the output folder that the fax package's settings name. The file chooser is zenity.
 * Structures follow the VB declarations as Mono marshals them on 64-bit Linux. */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/time.h>
#include <sys/wait.h>
#include <unistd.h>

#define REGISTRY "registry.txt"
#define PROFILE "win.ini"
#define SFCS_KEY "HKEY_LOCAL_MACHINE\\Software\\TALVINO\\SfCs"
#define DEVICES_KEY "HKEY_CURRENT_USER\\Software\\Microsoft\\Windows NT\\CurrentVersion\\Devices"
#define FAX_PRINTER "MEGASOFT STARFAX Engine"
#define MAXLINES 2048
#define LINELEN 1024
#define MAXKEYS 64

#define ERROR_SUCCESS 0
#define ERROR_FILE_NOT_FOUND 2
#define ERROR_INVALID_HANDLE 6
#define ERROR_NOT_ENOUGH_MEMORY 8
#define ERROR_MORE_DATA 234
#define REG_SZ 1
#define REG_DWORD 4

/* The file last loaded, a line each. */
static char lines[MAXLINES][LINELEN];
static int nlines;

static void load(const char *file)
{
    FILE *f = fopen(file, "r");
    nlines = 0;
    if (!f)
        return;
    while (nlines < MAXLINES && fgets(lines[nlines], LINELEN, f)) {
        lines[nlines][strcspn(lines[nlines], "\r\n")] = 0;
        nlines++;
    }
    fclose(f);
}

static void save(const char *file)
{
    FILE *f = fopen(file, "w");
    for (int i = 0; i < nlines; i++)
        fprintf(f, "%s\n", lines[i]);
    fclose(f);
}

/* The line of [section]; with prefix, also of the first [section\subsection]; else -1. */
static int find_section(const char *section, int prefix)
{
    size_t n = strlen(section);
    for (int i = 0; i < nlines; i++)
        if (lines[i][0] == '[' && strncasecmp(lines[i] + 1, section, n) == 0
            && (strcmp(lines[i] + 1 + n, "]") == 0 || (prefix && lines[i][1 + n] == '\\')))
            return i;
    return -1;
}

/* The line of key= in the section that starts at line s, or -1. */
static int find_entry(int s, const char *key)
{
    size_t n = strlen(key);
    for (int i = s + 1; i < nlines && lines[i][0] != '['; i++)
        if (strncasecmp(lines[i], key, n) == 0 && lines[i][n] == '=')
            return i;
    return -1;
}

/* A copy of the value of key in section of file into out; 0 when there is none. */
static int ini_get(const char *file, const char *section, const char *key, char *out)
{
    load(file);
    int s = find_section(section, 0);
    int k = s < 0 ? -1 : find_entry(s, key);
    if (k >= 0)
        strcpy(out, lines[k] + strlen(key) + 1);
    return k >= 0;
}

/* Sets key=value in section of file, adding what is missing; with key NULL only the section. */
static void ini_set(const char *file, const char *section, const char *key, const char *value)
{
    load(file);
    int s = find_section(section, 0);
    if (s < 0) {
        s = nlines++;
        snprintf(lines[s], LINELEN, "[%s]", section);
    }
    if (key) {
        int k = find_entry(s, key);
        if (k < 0) {
            for (k = s + 1; k < nlines && lines[k][0] != '['; k++)
                ;
            memmove(lines[k + 1], lines[k], (size_t)(nlines++ - k) * LINELEN);
        }
        snprintf(lines[k], LINELEN, "%s=%s", key, value);
    }
    save(file);
}

/* Registry: the path of each open key, at its handle less one. */
static char keys[MAXKEYS][LINELEN];
static const char *roots[] = {"HKEY_CLASSES_ROOT", "HKEY_CURRENT_USER", "HKEY_LOCAL_MACHINE", "HKEY_USERS"};

/* The path of sub under hKey into out; 0 for a handle that is not open. */
static int key_path(int hKey, const char *sub, char *out)
{
    unsigned h = (unsigned)hKey;
    const char *base;
    if (h >= 0x80000000u && h <= 0x80000003u)
        base = roots[h - 0x80000000u];
    else if (h >= 1 && h <= MAXKEYS && keys[h - 1][0])
        base = keys[h - 1];
    else
        return 0;
    snprintf(out, LINELEN, sub && *sub ? "%s\\%s" : "%s", base, sub);
    return 1;
}

static int open_key(const char *path, int *phkResult)
{
    for (int i = 0; i < MAXKEYS; i++)
        if (!keys[i][0]) {
            strcpy(keys[i], path);
            *phkResult = i + 1;
            return ERROR_SUCCESS;
        }
    return ERROR_NOT_ENOUGH_MEMORY;
}

int RegOpenKeyExA(int hKey, const char *lpSubKey, int ulOptions, int samDesired, int *phkResult)
{
    char path[LINELEN];
    if (!key_path(hKey, lpSubKey, path))
        return ERROR_INVALID_HANDLE;
    load(REGISTRY);
    if (find_section(path, 1) < 0)
        return ERROR_FILE_NOT_FOUND;
    return open_key(path, phkResult);
}

int RegCreateKeyExA(int hKey, const char *lpSubKey, int Reserved, const char *lpClass, int dwOptions,
                    int samDesired, void *lpSecurityAttributes, int *phkResult, int *lpdwDisposition)
{
    char path[LINELEN];
    if (!key_path(hKey, lpSubKey, path))
        return ERROR_INVALID_HANDLE;
    load(REGISTRY);
    int existed = find_section(path, 1) >= 0;
    if (!existed)
        ini_set(REGISTRY, path, NULL, NULL);
    *lpdwDisposition = existed ? 2 : 1; /* REG_OPENED_EXISTING_KEY : REG_CREATED_NEW_KEY */
    return open_key(path, phkResult);
}

int RegCloseKey(int hKey)
{
    if (hKey < 1 || hKey > MAXKEYS || !keys[hKey - 1][0])
        return ERROR_INVALID_HANDLE;
    keys[hKey - 1][0] = 0;
    return ERROR_SUCCESS;
}

/* lpType is a pointer, or NULL; RegQueryValueExREG_SZ passes it as a ByVal Integer 0, which sets
 * only the low 32 bits of the argument. */
int RegQueryValueExA(int hKey, const char *lpValueName, int lpReserved, uintptr_t lpType,
                     unsigned char *lpData, int *lpcbData)
{
    char path[LINELEN], value[LINELEN];
    if (!key_path(hKey, NULL, path))
        return ERROR_INVALID_HANDLE;
    if (!ini_get(REGISTRY, path, lpValueName ? lpValueName : "", value))
        return ERROR_FILE_NOT_FOUND;
    int type = strncasecmp(value, "dword:", 6) == 0 ? REG_DWORD : REG_SZ;
    char *text = strchr(value, ':') ? strchr(value, ':') + 1 : value;
    int size = type == REG_DWORD ? 4 : (int)strlen(text) + 1;
    int32_t number = (int32_t)strtoll(text, NULL, 0);
    if ((uint32_t)lpType)
        *(int *)lpType = type;
    if (lpData && *lpcbData < size) {
        *lpcbData = size;
        return ERROR_MORE_DATA;
    }
    if (lpData)
        memcpy(lpData, type == REG_DWORD ? (void *)&number : text, size);
    *lpcbData = size;
    return ERROR_SUCCESS;
}

int RegSetValueExA(int hKey, const char *lpValueName, int Reserved, int dwType, const void *lpData, int cbData)
{
    char path[LINELEN], value[LINELEN];
    if (!key_path(hKey, NULL, path))
        return ERROR_INVALID_HANDLE;
    if (dwType == REG_DWORD)
        snprintf(value, LINELEN, "dword:%d", *(const int32_t *)lpData);
    else
        snprintf(value, LINELEN, "sz:%s", (const char *)lpData);
    ini_set(REGISTRY, path, lpValueName ? lpValueName : "", value);
    return ERROR_SUCCESS;
}

/* Profile (win.ini). */
int GetProfileStringA(const char *lpAppName, const char *lpKeyName, const char *lpDefault,
                      char *lpReturnedString, int nSize)
{
    char value[LINELEN];
    if (!ini_get(PROFILE, lpAppName, lpKeyName, value))
        snprintf(value, LINELEN, "%s", lpDefault ? lpDefault : "");
    snprintf(lpReturnedString, (size_t)nSize, "%s", value);
    return (int)strlen(lpReturnedString);
}

int WriteProfileStringA(const char *lpszSection, const char *lpszKeyName, const char *lpszString)
{
    ini_set(PROFILE, lpszSection, lpszKeyName, lpszString);
    return 1;
}

typedef struct {
    int dwOSVersionInfoSize, dwMajorVersion, dwMinorVersion, dwBuildNumber, dwPlatformId;
    char szCSDVersion[128];
} OSVERSIONINFO;

int GetVersionExA(OSVERSIONINFO *v)
{
    v->dwMajorVersion = 10;
    v->dwMinorVersion = 0;
    v->dwBuildNumber = 19045;
    v->dwPlatformId = 2; /* VER_PLATFORM_WIN32_NT */
    v->szCSDVersion[0] = 0;
    return 1;
}

void Sleep(int dwMilliseconds)
{
    usleep((useconds_t)dwMilliseconds * 1000);
}

/* user32: no other program's window exists here, so a broadcast reaches nobody and succeeds. */
int SendMessageTimeoutA(int hwnd, int wMsg, int wParam, const void *lParam, int fuFlags, int uTimeout,
                        int *lpdwResult)
{
    *lpdwResult = 0;
    return 1;
}

int FindWindowA(const char *lpClassName, const char *lpWindowName)
{
    return 0;
}

int PostMessageA(int hwnd, int Msg, int wParam, int lParam)
{
    return 0;
}

/* The fax printer's driver: when it is the default printer and the fax package's ExecFlag is 0,
 * the document goes into OutFolder as a .tif file whose name begins with DocName. */
static void print_to_fax(FILE *in)
{
    char device[LINELEN], value[LINELEN], folder[LINELEN], out[3 * LINELEN], buf[8192];
    struct timeval now;
    size_t n;
    GetProfileStringA("windows", "device", "", device, LINELEN);
    device[strcspn(device, ",")] = 0;
    if (strcasecmp(device, FAX_PRINTER) != 0 || !ini_get(REGISTRY, DEVICES_KEY, device, value))
        return;
    if (!ini_get(REGISTRY, SFCS_KEY, "ExecFlag", value) || strtol(strchr(value, ':') + 1, NULL, 0) != 0)
        return;
    if (!ini_get(REGISTRY, SFCS_KEY, "OutFolder", folder) || !ini_get(REGISTRY, SFCS_KEY, "DocName", value))
        return;
    gettimeofday(&now, NULL);
    snprintf(out, sizeof out, "%s/%s%ld%06ld.tif", strchr(folder, ':') + 1, strchr(value, ':') + 1,
             (long)now.tv_sec, (long)now.tv_usec);
    FILE *tif = fopen(out, "wb");
    if (!tif)
        return;
    while ((n = fread(buf, 1, sizeof buf, in)) > 0)
        fwrite(buf, 1, n, tif);
    fclose(tif);
}

int ShellExecuteA(int hwnd, const char *lpOperation, const char *lpFile, const char *lpParameters,
                  const char *lpDirectory, int nShowCmd)
{
    FILE *in = fopen(lpFile, "rb");
    if (!in)
        return ERROR_FILE_NOT_FOUND;
    if (lpOperation && strcasecmp(lpOperation, "print") == 0)
        print_to_fax(in);
    fclose(in);
    return 42;
}

typedef struct {
    int lStructSize, hwndOwner, hInstance;
    char *lpstrFilter, *lpstrCustomFilter;
    int nMaxCustFilter, nFilterIndex;
    char *lpstrFile;
    int nMaxFile;
    char *lpstrFileTitle;
    int nMaxFileTitle;
    char *lpstrInitialDir, *lpstrTitle;
    int flags;
    short nFileOffset, nFileExtension;
    char *lpstrDefExt;
    int lCustData, lpfnHook;
    char *lpTemplateName;
} OPENFILENAME;

/* The file chooser: zenity, titled lpstrTitle and starting in lpstrInitialDir. */
int GetOpenFileNameA(OPENFILENAME *ofn)
{
    char title[LINELEN], start[LINELEN], path[LINELEN];
    int fd[2], status = 1;
    size_t n = 0;
    ssize_t r;
    snprintf(title, LINELEN, "--title=%s", ofn->lpstrTitle ? ofn->lpstrTitle : "");
    snprintf(start, LINELEN, "--filename=%s/", ofn->lpstrInitialDir ? ofn->lpstrInitialDir : ".");
    if (pipe(fd) != 0)
        return 0;
    pid_t pid = fork();
    if (pid == 0) {
        dup2(fd[1], 1);
        close(fd[0]);
        execlp("zenity", "zenity", "--file-selection", title, start, (char *)NULL);
        _exit(127);
    }
    close(fd[1]);
    while (n < LINELEN - 1 && (r = read(fd[0], path + n, LINELEN - 1 - n)) > 0)
        n += (size_t)r;
    close(fd[0]);
    if (pid > 0)
        waitpid(pid, &status, 0);
    path[n] = 0;
    path[strcspn(path, "\n")] = 0;
    if (status != 0 || !path[0])
        return 0;
    snprintf(ofn->lpstrFile, (size_t)ofn->nMaxFile, "%s", path);
    return 1;
}
