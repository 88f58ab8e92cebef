/* Stand-in for the one Windows kernel32 call the C# program makes (OperatingSystemInfo.GetSystemDefaultLCID),
 * which Mono looks up as libkernel32.so: Windows is not here. It gives the Windows locale id of this
 * machine's locale (LC_ALL, else LANG; "C"/"POSIX" or unset as en_US), through ICU. */
#include <stdlib.h>
#include <string.h>
#include <unicode/uloc.h>

int GetSystemDefaultLCID(void)
{
    const char *name = getenv("LC_ALL");
    if (name == NULL || *name == '\0') name = getenv("LANG");
    if (name == NULL || *name == '\0' || strcmp(name, "C") == 0 || strncmp(name, "C.", 2) == 0 || strcmp(name, "POSIX") == 0) name = "en_US";
    return (int)uloc_getLCID(name);
}
