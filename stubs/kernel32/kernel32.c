/* Stand-in for kernel32.dll's GetVolumeInformation (Windows), so that ELisansExtensions.ApiBinds runs
   under Mono on Linux. Mono loads it as libkernel32.so for DllImport("kernel32.dll").
   Reports the real volume that holds the given path: a Windows root such as "C:\" (or NULL) means the
   root filesystem "/". Serial number: the filesystem id from statvfs; name: the mounted device;
   file system: the mount's type from /proc/self/mounts. Strings are UTF-8 (Mono's CharSet.Auto here). */
#include <stdio.h>
#include <string.h>
#include <stdint.h>
#include <mntent.h>
#include <sys/statvfs.h>
#include <sys/stat.h>

#define FILE_CASE_SENSITIVE_SEARCH 0x00000001u
#define FILE_CASE_PRESERVED_NAMES  0x00000002u
#define FILE_READ_ONLY_VOLUME      0x00080000u

static void copy_out(char *dst, uint32_t size, const char *src)
{
    if (!dst || size == 0) return;
    strncpy(dst, src, size - 1);
    dst[size - 1] = '\0';
}

int GetVolumeInformation(const char *root, char *volName, uint32_t volNameSize, uint32_t *serial,
                         uint32_t *maxComponentLength, uint32_t *flags, char *fsName, uint32_t fsNameSize)
{
    const char *path = "/";
    if (root && root[0] && !(root[1] == ':' )) path = root;

    struct statvfs vfs;
    struct stat st;
    if (statvfs(path, &vfs) != 0 || stat(path, &st) != 0) return 0;

    /* the mount that holds path: the longest mount directory that is a prefix of it */
    char dev[256] = "", type[64] = "";
    size_t best = 0;
    FILE *m = setmntent("/proc/self/mounts", "r");
    if (m) {
        struct mntent *e;
        while ((e = getmntent(m)) != NULL) {
            size_t n = strlen(e->mnt_dir);
            int under = strncmp(path, e->mnt_dir, n) == 0 &&
                        (n == 1 || path[n] == '\0' || path[n] == '/');
            if (under && n >= best) {
                best = n;
                const char *b = strrchr(e->mnt_fsname, '/');
                snprintf(dev, sizeof dev, "%s", b ? b + 1 : e->mnt_fsname);
                snprintf(type, sizeof type, "%s", e->mnt_type);
            }
        }
        endmntent(m);
    }

    uint64_t fsid = (uint64_t)vfs.f_fsid;
    uint32_t id = (uint32_t)(fsid ^ (fsid >> 32));
    if (id == 0) id = (uint32_t)st.st_dev;

    copy_out(volName, volNameSize, dev);
    copy_out(fsName, fsNameSize, type);
    if (serial) *serial = id;
    if (maxComponentLength) *maxComponentLength = (uint32_t)vfs.f_namemax;
    if (flags) *flags = FILE_CASE_SENSITIVE_SEARCH | FILE_CASE_PRESERVED_NAMES |
                        ((vfs.f_flag & ST_RDONLY) ? FILE_READ_ONLY_VOLUME : 0);
    return 1;
}
