/*
 * Stand-in for Windows' kernel32, for running DirMirror under Mono on Linux.
 * Mono's DllImport("kernel32") loads libkernel32.so from the folder of the .exe; the build makes it
 * from this file. It holds only what src/WinAPI.vb calls: FindFirstFileW, FindNextFileW, FindClose
 * and GetVolumeInformationW, done over opendir/readdir/stat/statfs with Win32 values (UTF-16 names,
 * attribute bits, FILETIMEs in 100 ns since 1601).
 */
#define _GNU_SOURCE
#include <dirent.h>
#include <fcntl.h>
#include <fnmatch.h>
#include <stdio.h>
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <sys/statfs.h>

typedef uint16_t WCHAR;
typedef uint32_t DWORD;
typedef int BOOL;

#define MAX_PATH 260
#define INVALID_HANDLE_VALUE ((void *)(intptr_t)-1)
#define FILE_ATTRIBUTE_READONLY 0x1
#define FILE_ATTRIBUTE_DIRECTORY 0x10
#define FILE_ATTRIBUTE_ARCHIVE 0x20
#define FILE_CASE_SENSITIVE_SEARCH 0x1
#define FILE_CASE_PRESERVED_NAMES 0x2
#define FILE_UNICODE_ON_DISK 0x4
#define FILETIME_1970 116444736000000000LL

typedef struct {
    DWORD dwFileAttributes;
    DWORD ftCreationTimeLow, ftCreationTimeHigh;
    DWORD ftLastAccessTimeLow, ftLastAccessTimeHigh;
    DWORD ftLastWriteTimeLow, ftLastWriteTimeHigh;
    DWORD nFileSizeHigh, nFileSizeLow;
    DWORD dwReserved0, dwReserved1;
    WCHAR cFileName[MAX_PATH];
    WCHAR cAlternateFileName[14];
} WIN32_FIND_DATAW;

typedef struct {
    DIR *dir;
    char *folder;
    char *pattern;
    int dots; /* how many of "." and ".." were given */
} FIND_STATE;

/* UTF-16 to a new UTF-8 string. */
static char *to_utf8(const WCHAR *w)
{
    size_t n = 0;
    while (w[n]) n++;
    char *s = malloc(n * 3 + 1), *p = s;
    for (size_t i = 0; i < n; i++) {
        uint32_t c = w[i];
        if (c >= 0xD800 && c < 0xDC00 && i + 1 < n && w[i + 1] >= 0xDC00 && w[i + 1] < 0xE000)
            c = 0x10000 + ((c - 0xD800) << 10) + (w[++i] - 0xDC00);
        if (c < 0x80) *p++ = (char)c;
        else if (c < 0x800) { *p++ = 0xC0 | c >> 6; *p++ = 0x80 | (c & 0x3F); }
        else if (c < 0x10000) { *p++ = 0xE0 | c >> 12; *p++ = 0x80 | (c >> 6 & 0x3F); *p++ = 0x80 | (c & 0x3F); }
        else { *p++ = 0xF0 | c >> 18; *p++ = 0x80 | (c >> 12 & 0x3F); *p++ = 0x80 | (c >> 6 & 0x3F); *p++ = 0x80 | (c & 0x3F); }
    }
    *p = 0;
    return s;
}

/* UTF-8 to UTF-16 into a buffer of size units, always terminated. */
static void to_utf16(const char *s, WCHAR *w, size_t size)
{
    const unsigned char *p = (const unsigned char *)s;
    size_t n = 0;
    while (*p && n + 1 < size) {
        uint32_t c = *p++;
        if (c >= 0xF0) { c = (c & 0x07) << 18; c |= (*p++ & 0x3F) << 12; c |= (*p++ & 0x3F) << 6; c |= *p++ & 0x3F; }
        else if (c >= 0xE0) { c = (c & 0x0F) << 12; c |= (*p++ & 0x3F) << 6; c |= *p++ & 0x3F; }
        else if (c >= 0xC0) { c = (c & 0x1F) << 6; c |= *p++ & 0x3F; }
        if (c >= 0x10000) {
            if (n + 2 >= size) break;
            c -= 0x10000;
            w[n++] = 0xD800 | (c >> 10);
            w[n++] = 0xDC00 | (c & 0x3FF);
        } else {
            w[n++] = (WCHAR)c;
        }
    }
    w[n] = 0;
}

static void set_filetime(DWORD *low, DWORD *high, int64_t sec, int64_t nsec)
{
    uint64_t ft = (uint64_t)(sec * 10000000LL + nsec / 100 + FILETIME_1970);
    *low = (DWORD)ft;
    *high = (DWORD)(ft >> 32);
}

/* Fills data for the entry name in folder; 0 when it can't be read. */
static int fill_data(const char *folder, const char *name, WIN32_FIND_DATAW *data)
{
    size_t len = strlen(folder) + strlen(name) + 2;
    char *path = malloc(len);
    struct statx sx;
    snprintf(path, len, "%s/%s", folder, name);
    int rc = statx(AT_FDCWD, path, 0, STATX_BASIC_STATS | STATX_BTIME, &sx);
    if (rc != 0) rc = statx(AT_FDCWD, path, AT_SYMLINK_NOFOLLOW, STATX_BASIC_STATS | STATX_BTIME, &sx);
    free(path);
    if (rc != 0) return 0;

    memset(data, 0, sizeof(*data));
    int isdir = S_ISDIR(sx.stx_mode);
    data->dwFileAttributes = isdir ? FILE_ATTRIBUTE_DIRECTORY : FILE_ATTRIBUTE_ARCHIVE;
    if (!(sx.stx_mode & S_IWUSR)) data->dwFileAttributes |= FILE_ATTRIBUTE_READONLY;
    set_filetime(&data->ftLastWriteTimeLow, &data->ftLastWriteTimeHigh, sx.stx_mtime.tv_sec, sx.stx_mtime.tv_nsec);
    set_filetime(&data->ftLastAccessTimeLow, &data->ftLastAccessTimeHigh, sx.stx_atime.tv_sec, sx.stx_atime.tv_nsec);
    if (sx.stx_mask & STATX_BTIME)
        set_filetime(&data->ftCreationTimeLow, &data->ftCreationTimeHigh, sx.stx_btime.tv_sec, sx.stx_btime.tv_nsec);
    else
        set_filetime(&data->ftCreationTimeLow, &data->ftCreationTimeHigh, sx.stx_mtime.tv_sec, sx.stx_mtime.tv_nsec);
    if (!isdir) {
        data->nFileSizeHigh = (DWORD)(sx.stx_size >> 32);
        data->nFileSizeLow = (DWORD)sx.stx_size;
    }
    to_utf16(name, data->cFileName, MAX_PATH);
    return 1;
}

/* The next entry that matches the pattern; 0 when there are no more. Windows lists "." and ".."
   first, so they are given before readdir's entries and readdir's own copies are passed over. */
static int next_match(FIND_STATE *st, WIN32_FIND_DATAW *data)
{
    static const char *dots[] = { ".", ".." };
    while (st->dots < 2) {
        const char *name = dots[st->dots++];
        if (fnmatch(st->pattern, name, 0) == 0 && fill_data(st->folder, name, data)) return 1;
    }
    struct dirent *ent;
    while ((ent = readdir(st->dir)) != NULL) {
        if (strcmp(ent->d_name, ".") == 0 || strcmp(ent->d_name, "..") == 0) continue;
        if (fnmatch(st->pattern, ent->d_name, 0) == 0 && fill_data(st->folder, ent->d_name, data)) return 1;
    }
    return 0;
}

/* lpFileName is a folder, a separator ('\\' or '/') and a pattern. */
void *FindFirstFileW(const WCHAR *lpFileName, WIN32_FIND_DATAW *lpFindFileData)
{
    char *spec = to_utf8(lpFileName);
    char *sep = NULL;
    for (char *p = spec; *p; p++)
        if (*p == '\\' || *p == '/') sep = p;
    FIND_STATE *st = calloc(1, sizeof(FIND_STATE));
    if (sep == NULL) {
        st->folder = strdup(".");
        st->pattern = strdup(spec);
    } else {
        st->pattern = strdup(sep + 1);
        *sep = 0;
        st->folder = strdup(sep == spec ? "/" : spec);
    }
    free(spec);
    st->dir = opendir(st->folder);
    if (st->dir != NULL) {
        if (next_match(st, lpFindFileData)) return st;
        closedir(st->dir);
    }
    free(st->folder);
    free(st->pattern);
    free(st);
    return INVALID_HANDLE_VALUE;
}

BOOL FindNextFileW(void *hFindFile, WIN32_FIND_DATAW *lpFindFileData)
{
    return next_match(hFindFile, lpFindFileData);
}

BOOL FindClose(void *hFindFile)
{
    FIND_STATE *st = hFindFile;
    closedir(st->dir);
    free(st->folder);
    free(st->pattern);
    free(st);
    return 1;
}

BOOL GetVolumeInformationW(const WCHAR *lpRootPathName, WCHAR *lpVolumeNameBuffer, DWORD nVolumeNameSize,
                           DWORD *lpVolumeSerialNumber, DWORD *lpMaximumComponentLength, DWORD *lpFileSystemFlags,
                           WCHAR *lpFileSystemNameBuffer, DWORD nFileSystemNameSize)
{
    char *path = to_utf8(lpRootPathName);
    struct statfs fs;
    int rc = statfs(path, &fs);
    free(path);
    if (rc != 0) return 0;

    /* FAT and exFAT keep their names; every other POSIX file system is shown as NTFS, the way
       Samba presents such volumes to Windows. */
    const char *name = "NTFS";
    DWORD flags = FILE_CASE_SENSITIVE_SEARCH | FILE_CASE_PRESERVED_NAMES | FILE_UNICODE_ON_DISK;
    if (fs.f_type == 0x4d44) { name = "FAT32"; flags = FILE_CASE_PRESERVED_NAMES | FILE_UNICODE_ON_DISK; }
    else if (fs.f_type == 0x2011BAB0) { name = "exFAT"; flags = FILE_CASE_PRESERVED_NAMES | FILE_UNICODE_ON_DISK; }

    if (lpVolumeNameBuffer && nVolumeNameSize) lpVolumeNameBuffer[0] = 0;
    if (lpVolumeSerialNumber) *lpVolumeSerialNumber = (DWORD)fs.f_fsid.__val[0];
    if (lpMaximumComponentLength) *lpMaximumComponentLength = (DWORD)fs.f_namelen;
    if (lpFileSystemFlags) *lpFileSystemFlags = flags;
    if (lpFileSystemNameBuffer && nFileSystemNameSize) to_utf16(name, lpFileSystemNameBuffer, nFileSystemNameSize);
    return 1;
}
