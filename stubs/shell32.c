/* Stand-in for the Windows DLL shell32: SHBrowseForFolder and SHGetPathFromIDListA, as
 * CCommonDialog.FolderDialog declares them. The folder chooser is handed on to zenity
 * (zenity --file-selection --directory, titled with lpszTitle). The caller keeps the "pidl" in
 * a 32-bit Integer, so the chooser hands out the small number 1 in its place, which
 * SHGetPathFromIDListA turns back into the chosen folder; cancel gives 0. Built into
 * libshell32.so, which Mono loads for Lib "shell32.dll". */
#include "zenity.h"

/* BROWSEINFO as CCommonDialog lays it out, up to the last field read here. */
typedef struct {
    int hwndOwner;
    int pidlRoot;
    char *pszDisplayName;
    char *lpszTitle;
} BrowseInfo;

/* The folder chosen last; the caller's buffer holds 256 characters. */
static char chosen[256];

int SHBrowseForFolder(BrowseInfo *info)
{
    char *args[] = {"zenity", "--file-selection", "--directory", "--title",
                    info->lpszTitle ? info->lpszTitle : "", NULL};

    return choose(args, chosen, sizeof chosen);
}

int SHGetPathFromIDListA(int pidl, char *path)
{
    if (pidl != 1)
        return 0;
    strcpy(path, chosen);
    return 1;
}
