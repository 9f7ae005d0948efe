/*
 * Stand-in for the two Windows DLL calls the programs make (wininet.dll and kernel32.dll),
 * for running them under Mono on Linux. It is the only non-VB file of the project.
 * Built by the build into the output folder as libwinapi.so; each program's .exe.config maps
 * "wininet.dll" and "kernel32.dll" to it with <dllmap>.
 *
 * InternetGetConnectedState: answers as Windows does on a machine connected through a LAN.
 * GetVolumeInformation: the serial number of the volume that holds the root folder.
 */
#include <string.h>
#include <sys/statvfs.h>

#define INTERNET_CONNECTION_LAN 0x02
#define INTERNET_RAS_INSTALLED 0x10

int InternetGetConnectedState(int *flags, int reserved)
{
    (void)reserved;
    if (flags)
        *flags = INTERNET_CONNECTION_LAN | INTERNET_RAS_INSTALLED;
    return 1;
}

int GetVolumeInformation(const char *root, char *volumeName, int volumeNameSize,
                         int *serial, int *maxComponentLength, int *fileSystemFlags,
                         char *fileSystemName, int fileSystemNameSize)
{
    struct statvfs info;
    (void)root;
    if (statvfs("/", &info) != 0)
        return 0;
    if (serial)
        *serial = (int)(unsigned int)info.f_fsid;
    if (maxComponentLength)
        *maxComponentLength = (int)info.f_namemax;
    if (fileSystemFlags)
        *fileSystemFlags = 0;
    if (volumeName && volumeNameSize > 0)
        volumeName[0] = '\0';
    if (fileSystemName && fileSystemNameSize > 0)
        strncpy(fileSystemName, "NTFS", (size_t)fileSystemNameSize);
    return 1;
}
