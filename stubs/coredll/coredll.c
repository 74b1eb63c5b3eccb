/* Stand-in for coredll, Windows CE's system library: the two calls the program makes. */
#include <stdio.h>
#include <string.h>
#include <unistd.h>
#include <stdint.h>

/* Fills the device id from this machine's identity and the application data: the same inputs
   give the same id, other application data another. */
int GetDeviceUniqueID(const unsigned char *appData, int cbAppData, int version,
                      unsigned char *out, unsigned int *pcbOut)
{
    char machine[256] = "";
    FILE *f = fopen("/etc/machine-id", "r");
    if (!f || !fgets(machine, sizeof machine, f))
        gethostname(machine, sizeof machine);
    if (f)
        fclose(f);
    uint64_t h = 1469598103934665603ULL + (uint64_t)version;
    unsigned int n = *pcbOut < 20 ? *pcbOut : 20;
    for (unsigned int i = 0; i < n; i++) {
        for (size_t k = 0; machine[k] && machine[k] != '\n'; k++)
            h = (h ^ (unsigned char)machine[k]) * 1099511628211ULL;
        for (int k = 0; k < cbAppData; k++)
            h = (h ^ appData[k]) * 1099511628211ULL;
        out[i] = (unsigned char)(h >> 32);
    }
    *pcbOut = n;
    return 0;
}

/* Registers nothing: writes one line naming the program and the event, and succeeds. */
int CeRunAppAtEvent(const uint16_t *appName, int whichEvent)
{
    fputs("CeRunAppAtEvent: ", stderr);
    for (; appName && *appName; appName++)
        fputc(*appName < 128 ? (int)*appName : '?', stderr);
    fprintf(stderr, " event %d\n", whichEvent);
    return 1;
}
