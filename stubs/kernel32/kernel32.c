/* Stand-in for kernel32's GlobalMemoryStatus (the IRC !status command), which Mono has no library for.
 * The exe's config maps "kernel32" to this library. It fills the MEMORYSTATUS record from this machine's
 * real figures: physical memory and its load from /proc/meminfo, the page file as memory plus swap, the
 * virtual space as this process's address-space limit and what it has not used yet. As the record's fields
 * are 32 bits, larger values are given as the largest that fits. */
#include <stdint.h>
#include <stdio.h>
#include <string.h>
#include <sys/resource.h>

typedef struct {
    int32_t dwLength, dwMemoryLoad, dwTotalPhys, dwAvailPhys,
            dwTotalPageFile, dwAvailPageFile, dwTotalVirtual, dwAvailVirtual;
} MEMORYSTATUS;

static int32_t fit(unsigned long long bytes) { return bytes > 0x7fffffffULL ? 0x7fffffff : (int32_t)bytes; }

/* A value in kB from a /proc file, as bytes. */
static unsigned long long field(const char *file, const char *name) {
    char line[256];
    unsigned long long kb = 0;
    FILE *f = fopen(file, "r");
    if (!f) return 0;
    while (fgets(line, sizeof line, f))
        if (strncmp(line, name, strlen(name)) == 0) { sscanf(line + strlen(name), " %llu", &kb); break; }
    fclose(f);
    return kb * 1024;
}

void GlobalMemoryStatus(MEMORYSTATUS *status) {
    unsigned long long total = field("/proc/meminfo", "MemTotal:"), avail = field("/proc/meminfo", "MemAvailable:");
    unsigned long long used = field("/proc/self/status", "VmSize:"), space = 1ULL << 47;
    struct rlimit limit;
    if (getrlimit(RLIMIT_AS, &limit) == 0 && limit.rlim_cur != RLIM_INFINITY) space = limit.rlim_cur;
    status->dwLength = sizeof *status;
    status->dwMemoryLoad = total ? (int32_t)(100 * (total - avail) / total) : 0;
    status->dwTotalPhys = fit(total);
    status->dwAvailPhys = fit(avail);
    status->dwTotalPageFile = fit(total + field("/proc/meminfo", "SwapTotal:"));
    status->dwAvailPageFile = fit(avail + field("/proc/meminfo", "SwapFree:"));
    status->dwTotalVirtual = fit(space);
    status->dwAvailVirtual = fit(space > used ? space - used : 0);
}
