/* Stands in for the Windows DLLs wininet (InternetGetConnectedState) and winmm (PlaySoundA), mapped to this
   library by <dllmap> in RSSXpress.exe.config. There is no sound device here: PlaySoundA plays nothing and only
   answers whether the file is a readable WAV. */
#include <ifaddrs.h>
#include <net/if.h>
#include <stdio.h>
#include <string.h>

/* 1 when a network interface other than loopback is up (flags then INTERNET_CONNECTION_LAN), else 0 */
int InternetGetConnectedState(int *flags, int reserved)
{
    struct ifaddrs *list, *i;
    int up = 0;
    if (getifaddrs(&list) == 0) {
        for (i = list; i; i = i->ifa_next)
            if ((i->ifa_flags & IFF_UP) && !(i->ifa_flags & IFF_LOOPBACK))
                up = 1;
        freeifaddrs(list);
    }
    if (flags)
        *flags = up ? 2 : 0;
    return up;
}

/* Returns long so that callers declaring the result Long (64 bits) or Integer both read it whole;
   flags is read as int, which is the low half of a Long argument too. */
long PlaySoundA(const char *file, void *hmod, int flags)
{
    char head[12];
    FILE *f = file ? fopen(file, "rb") : NULL;
    int ok = f && fread(head, 1, 12, f) == 12 && !memcmp(head, "RIFF", 4) && !memcmp(head + 8, "WAVE", 4);
    if (f)
        fclose(f);
    return ok;
}
