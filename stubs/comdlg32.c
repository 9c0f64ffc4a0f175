/* Stand-in for the Windows DLL comdlg32: GetOpenFileNameA and GetSaveFileNameA, as
 * CCommonDialog.DoModal declares them. The file chooser is handed on to zenity
 * (zenity --file-selection, with --save for the save dialog, titled with lpstrTitle); the chosen
 * path goes into lpstrFile, cut to nMaxFile; cancel gives 0. Built into libcomdlg32.so, which
 * Mono loads for Lib "comdlg32.dll". */
#include "zenity.h"

/* OpenFileName as CCommonDialog lays it out, up to the last field read here. */
typedef struct {
    int lStructSize;
    int hwndOwner;
    int hInstance;
    char *lpstrFilter;
    char *lpstrCustomFilter;
    int nMaxCustFilter;
    int nFilterIndex;
    char *lpstrFile;
    int nMaxFile;
    char *lpstrFileTitle;
    int nMaxFileTitle;
    char *lpstrInitialDir;
    char *lpstrTitle;
} OpenFileName;

static int file_dialog(OpenFileName *ofn, char *mode)
{
    char *args[] = {"zenity", "--file-selection", "--title",
                    ofn->lpstrTitle ? ofn->lpstrTitle : "", mode, NULL};

    return choose(args, ofn->lpstrFile, ofn->nMaxFile);
}

int GetOpenFileNameA(OpenFileName *ofn)
{
    return file_dialog(ofn, NULL);
}

int GetSaveFileNameA(OpenFileName *ofn)
{
    return file_dialog(ofn, "--save");
}
