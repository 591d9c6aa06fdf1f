/* Stand-in for Windows' kernel32 GetDriveTypeA, built as libkernel32.so beside FolderTree.exe.
 * It answers Windows' codes from this machine's file system: 5 (CD-ROM) where the path's file
 * system is a CD's (iso9660 or udf), 3 (fixed) for another existing root, 1 (no root) where the
 * root does not exist. An empty or missing name means the working folder's drive. */
#include <string.h>
#include <sys/vfs.h>

#define DRIVE_NO_ROOT_DIR 1
#define DRIVE_FIXED 3
#define DRIVE_CDROM 5
#define ISO9660_MAGIC 0x9660
#define UDF_MAGIC 0x15013346

int GetDriveTypeA(const char *root)
{
    char path[4096];
    struct statfs fs;
    size_t i;

    if (root == NULL || root[0] == '\0')
        root = ".";
    strncpy(path, root, sizeof path - 1);
    path[sizeof path - 1] = '\0';
    for (i = 0; path[i] != '\0'; i++)
        if (path[i] == '\\')
            path[i] = '/';
    if (statfs(path, &fs) != 0)
        return DRIVE_NO_ROOT_DIR;
    if (fs.f_type == ISO9660_MAGIC || fs.f_type == UDF_MAGIC)
        return DRIVE_CDROM;
    return DRIVE_FIXED;
}
