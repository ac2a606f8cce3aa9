/*
 * Stand-in for the Windows kernel32.dll calls that the program declares
 * (FunzioniCodice: the hardware id of the licence check). Mono reaches it
 * through the dllmap lines of app.config.
 * GetVolumeInformationA gives the serial number of the volume (file system)
 * that holds the root path, taken from its file-system id (statvfs f_fsid,
 * or the device number when that id is 0), folded to 32 bits as a Windows
 * serial is. The path comes as Windows writes it ("X:\"): backslashes are
 * read as slashes, a drive letter is dropped, and a path that does not exist
 * stands for the nearest folder above it that does ("/" at last).
 * GetComputerNameA gives the host name.
 * Types follow the program's Declare statements (VB Integer = int,
 * Long = long long, String = char *).
 */
#include <string.h>
#include <unistd.h>
#include <sys/stat.h>
#include <sys/statvfs.h>

static unsigned int folded(unsigned long long v)
{
    return (unsigned int)(v ^ (v >> 32));
}

/* The Declare passes lpMaximumComponentLength and lpFileSystemFlags as
   ByVal Integer 0 (no buffer), so they are taken as int and left alone. */
int GetVolumeInformationA(const char *lpRootPathName, char *lpVolumeNameBuffer,
                          int nVolumeNameSize, int *lpVolumeSerialNumber,
                          int lpMaximumComponentLength, int lpFileSystemFlags,
                          char *lpFileSystemNameBuffer, int nFileSystemNameSize)
{
    char path[4096] = "/";
    struct stat st;
    struct statvfs vfs;
    unsigned int serial;
    char *p;

    if (lpRootPathName && lpRootPathName[0]) {
        const char *s = lpRootPathName;
        if (((s[0] >= 'A' && s[0] <= 'Z') || (s[0] >= 'a' && s[0] <= 'z')) && s[1] == ':')
            s += 2;
        strncpy(path, s, sizeof path - 1);
        path[sizeof path - 1] = '\0';
        for (p = path; *p; p++)
            if (*p == '\\') *p = '/';
        if (path[0] == '\0') strcpy(path, "/");
    }
    while (stat(path, &st) != 0) {
        p = strrchr(path, '/');
        if (p == NULL || p == path) { strcpy(path, "/"); break; }
        *p = '\0';
    }
    if (stat(path, &st) != 0 || statvfs(path, &vfs) != 0) return 0;

    serial = folded((unsigned long long)vfs.f_fsid);
    if (serial == 0) serial = folded((unsigned long long)st.st_dev);
    if (lpVolumeSerialNumber) *lpVolumeSerialNumber = (int)serial;
    /* No volume label, no file-system name: empty strings. */
    if (lpVolumeNameBuffer && nVolumeNameSize > 0) lpVolumeNameBuffer[0] = '\0';
    if (lpFileSystemNameBuffer && nFileSystemNameSize > 0) lpFileSystemNameBuffer[0] = '\0';
    return 1;
}

/* The Declare passes nSize ByVal (Long), so the length cannot be sent back. */
long long GetComputerNameA(char *lpBuffer, long long nSize)
{
    if (lpBuffer == NULL || nSize <= 0) return 0;
    if (gethostname(lpBuffer, (size_t)nSize) != 0) return 0;
    lpBuffer[nSize - 1] = '\0';
    return 1;
}
