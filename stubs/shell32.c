/* Stand-in for the two functions of Windows' shell32.dll that 003's start calls, which this machine
 * cannot have. The recycle bin here is the desktop's freedesktop.org trash, $XDG_DATA_HOME/Trash
 * ($XDG_DATA_HOME defaulting to $HOME/.local/share). */
#define _XOPEN_SOURCE 500
#include <ftw.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>

#define S_OK 0
#define E_FAIL ((int64_t)0x80004005)

static int failed;

static int remove_entry(const char *path, const struct stat *sb, int type, struct FTW *ftw)
{
    (void)sb;
    (void)type;
    if (ftw->level > 0 && remove(path) != 0)
        failed = 1;
    return 0;
}

/* Empties the trash: every file and folder under Trash/files and Trash/info. The root path names a
 * drive; the empty one that 003 passes means every drive, and this machine's trash is the one. */
int64_t SHEmptyRecycleBinA(int32_t hwnd, const char *root, int32_t flags)
{
    char trash[4096], folder[4200];
    const char *data = getenv("XDG_DATA_HOME"), *home = getenv("HOME");
    const char *parts[] = {"files", "info"};
    (void)hwnd;
    (void)root;
    (void)flags;
    if (data && *data)
        snprintf(trash, sizeof trash, "%s/Trash", data);
    else
        snprintf(trash, sizeof trash, "%s/.local/share/Trash", home ? home : ".");
    failed = 0;
    for (int i = 0; i < 2; i++) {
        snprintf(folder, sizeof folder, "%s/%s", trash, parts[i]);
        nftw(folder, remove_entry, 16, FTW_DEPTH | FTW_PHYS); /* a missing folder is an empty bin */
    }
    return failed ? E_FAIL : S_OK;
}

/* There is no recycle bin icon to refresh here. */
int64_t SHUpdateRecycleBinIcon(void)
{
    return S_OK;
}
