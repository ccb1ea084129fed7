/* Stand-in for Windows' srclient.dll (System Restore), which this machine cannot have. It exports
 * SRSetRestorePointA only, written from the calls of 002's RestorePoint class: each restore point
 * begun and ended is a line in $HOME/.srclient-restore-points. */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>

#pragma pack(push, 1)
typedef struct {
    int32_t dwEventType;
    int32_t dwRestorePtType;
    int64_t llSequenceNumber;
    char szDescription[64];
} RESTOREPOINTINFOA;

typedef struct {
    int32_t nStatus;
    int64_t llSequenceNumber;
} STATEMGRSTATUS;
#pragma pack(pop)

#define BEGIN_SYSTEM_CHANGE 100
#define END_SYSTEM_CHANGE 101
#define ERROR_WRITE_FAULT 29
#define ERROR_INVALID_DATA 13

static FILE *open_points(const char *mode)
{
    char path[4096];
    const char *home = getenv("HOME");
    snprintf(path, sizeof path, "%s/.srclient-restore-points", home ? home : ".");
    return fopen(path, mode);
}

/* The highest sequence number begun so far, 0 for none. */
static int64_t last_sequence(void)
{
    char line[256];
    long long n, last = 0;
    FILE *f = open_points("r");
    if (!f)
        return 0;
    while (fgets(line, sizeof line, f))
        if (sscanf(line, "begin %lld", &n) == 1 && n > last)
            last = n;
    fclose(f);
    return last;
}

int SRSetRestorePointA(const RESTOREPOINTINFOA *info, STATEMGRSTATUS *status)
{
    int64_t sequence;
    FILE *f;
    if (info->dwEventType != BEGIN_SYSTEM_CHANGE && info->dwEventType != END_SYSTEM_CHANGE) {
        status->nStatus = ERROR_INVALID_DATA;
        return 0;
    }
    sequence = info->dwEventType == BEGIN_SYSTEM_CHANGE ? last_sequence() + 1 : info->llSequenceNumber;
    f = open_points("a");
    if (!f) {
        status->nStatus = ERROR_WRITE_FAULT;
        return 0;
    }
    if (info->dwEventType == BEGIN_SYSTEM_CHANGE)
        fprintf(f, "begin %lld type %d %.64s\n", (long long)sequence, info->dwRestorePtType, info->szDescription);
    else
        fprintf(f, "end %lld\n", (long long)sequence);
    fclose(f);
    status->nStatus = 0;
    status->llSequenceNumber = sequence;
    return 1;
}
