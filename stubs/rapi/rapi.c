/* Stand-in for ActiveSync's rapi.dll: the remote API to a connected handheld. No handheld is
 * reached; its OS version comes from the environment variable RAPI_DEVICE_VERSION, such as
 * 4.21.1088 (major.minor.build). With the variable unset, no handheld is connected. */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>

typedef struct {
    int32_t cbSize;
    int32_t heRapiInit;
    int32_t hrRapiInit;
} RAPIINIT;

typedef struct {
    int32_t dwOSVersionInfoSize;
    int32_t dwMajorVersion;
    int32_t dwMinorVersion;
    int32_t dwBuildNumber;
    int32_t dwPlatformId;
    uint16_t szCSDVersion[128];
} CEOSVERSIONINFO;

#define VER_PLATFORM_WIN32_CE 3

int64_t CeRapiInitEx(RAPIINIT *init)
{
    init->heRapiInit = 0;
    init->hrRapiInit = 0;
    return 0;
}

int32_t CeGetVersionEx(CEOSVERSIONINFO *info)
{
    const char *version = getenv("RAPI_DEVICE_VERSION");
    int major = 0, minor = 0, build = 0;
    if (version == NULL || sscanf(version, "%d.%d.%d", &major, &minor, &build) < 1)
        return 0;
    info->dwMajorVersion = major;
    info->dwMinorVersion = minor;
    info->dwBuildNumber = build;
    info->dwPlatformId = VER_PLATFORM_WIN32_CE;
    info->szCSDVersion[0] = 0;
    return 1;
}

int64_t CeRapiUninit(void)
{
    return 0;
}
