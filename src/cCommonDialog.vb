''' <summary>
''' Wraps the Windows ANSI open/save file dialog and the shell folder browser behind one object. The
''' constructor fills the single OpenFileName record held in m_OFN with owner, instance handle,
''' title, filter, default extension and null-filled 250-character buffers. DoModal then shows the
''' open or save dialog, chosen by the flag given at construction, and returns the selected path cut
''' at its first null, or an empty string. GetOFN and SetOFN copy the whole record out and back, so
''' callers can change flags or buffers between construction and DoModal. FolderDialog uses none of
''' this state.
''' </summary>
Public Class CCommonDialog
    Private Const CF_INITTOLOGFONTSTRUCT As Integer = &H40
    Private Const CF_SCREENFONTS As Integer = &H1
    Private Const CF_PRINTERFONTS As Integer = &H2
    Private Const CF_EFFECTS As Long = &H100&
    Private Const CF_LIMITSIZE As Long = &H2000&
    Private Const CF_BOTH As Integer = 3
    Private Const FW_NORMAL As Integer = 400
    Private Const FW_BOLD As Integer = 700
    Private Const LF_FACESIZE As Integer = 32
    Private Const GMEM_MOVEABLE As Integer = &H2
    Private Const GMEM_ZEROINIT As Integer = &H40
    Private Const GHND As Integer = (GMEM_MOVEABLE Or GMEM_ZEROINIT)
    Private Const GWL_WNDPROC As Integer = (-4)
    Private Const GWL_HINSTANCE As Integer = (-6)
    Private Const GWL_HWNDPARENT As Integer = (-8)
    Private Const GWL_STYLE As Integer = (-16)
    Private Const GWL_EXSTYLE As Integer = (-20)
    Private Const GWL_USERDATA As Integer = (-21)
    Private Const GWL_ID As Integer = (-12)
    Private Const CSIDL_DESKTOP As Integer = 0
    Private Const BIF_RETURNONLYFSDIRS As Integer = 1
    Private Const BIF_DONTGOBELOWDOMAIN As Integer = 2
    Private Const BIF_BROWSEINCLUDEFILES As Integer = &H4000

    ''' <summary>
    ''' Values are combined with Or into OpenFileName.flags; the constructor starts from
    ''' PATHMUSTEXIST, FILEMUSTEXIST and HIDEREADONLY.
    ''' </summary>
    Public Enum OFNFlagConstants
        OFN_ALLOWMULTISELECT = &H200         '複数のファイルが選択されてもサムネールは一つだけ表示されてしまう
        OFN_CREATEPROMPT = &H2000            '存在しないファイル名を入力すると「作成しますか？」と表示される
        OFN_FILEMUSTEXIST = &H1000           'ユーザーに存在するファイル名を入力要求する
        OFN_HIDEREADONLY = &H4               '"読み取り専用ファイルとして開く"チェックボックスを隠す
        OFN_NOCHANGEDIR = &H8                'ダイアログ ボックスを閉じるときにカレント ディレクトリをリセットする
        OFN_NOREADONLYRETURN = &H8000&       '読み取り専用ファイルが選択されることを防ぐ
        OFN_NOVALIDATE = &H100               'ファイル名の妥当性をチェックしない
        OFN_OVERWRITEPROMPT = &H2            '既に存在する名前のファイルを保存しようとすると(上書きするかを)問う
        OFN_PATHMUSTEXIST = &H800            'ユーザーに存在するパス名を入力要求する
        OFN_READONLY = &H1                   '読み取り専用チェックボックスをオン
        OFN_SHOWHELP = &H10                  '"ヘルプ"ボタンを表示する
    End Enum
    Public Structure OpenFileName
        Public lStructSize As Integer
        Public hwndOwner As Integer
        Public hInstance As Integer
        Public lpstrFilter As String
        Public lpstrCustomFilter As String
        Public nMaxCustFilter As Integer
        Public nFilterIndex As Integer
        Public lpstrFile As String
        Public nMaxFile As Integer
        Public lpstrFileTitle As String
        Public nMaxFileTitle As Integer
        Public lpstrInitialDir As String
        Public lpstrTitle As String
        Public flags As OFNFlagConstants
        Public nFileOffset As Short
        Public nFileExtension As Short
        Public lpstrDefExt As String
        Public lCustData As Integer
        Public lpfnHook As Integer
        Public lpTemplateName As String
    End Structure
    Public Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure
    Public Structure Size
        Public cx As Integer
        Public cy As Integer
    End Structure
    Private Structure LOGFONT
        Dim lfHeight As Integer
        Dim lfWidth As Integer
        Dim lfEscapement As Integer
        Dim lfOrientation As Integer
        Dim lfWeight As Integer
        Dim lfItalic As Byte
        Dim lfUnderline As Byte
        Dim lfStrikeOut As Byte
        Dim lfCharSet As Byte
        Dim lfOutPrecision As Byte
        Dim lfClipPrecision As Byte
        Dim lfQuality As Byte
        Dim lfPitchAndFamily As Byte
        Dim lfFaceName As String
    End Structure
    Private Structure ChooseColorStruct
        Dim lStructSize As Integer
        Dim hwndOwner As Integer
        Dim hInstance As Integer
        Dim rgbResult As Integer
        Dim lpCustColors As Integer
        Dim flags As Integer
        Dim lCustData As Integer
        Dim lpfnHook As Integer
        Dim lpTemplateName As String
    End Structure
    Private Structure BROWSEINFO
        Dim hwndOwner As Integer
        Dim pidlRoot As Integer
        Dim pszDisplayName As String
        Dim lpszTitle As String
        Dim ulFlags As Integer
        Dim lpfn As Integer
        Dim lParam As Integer
        Dim iImage As Integer
    End Structure

    ''' <summary>
    ''' Shared by the constructor, DoModal and GetOFN/SetOFN, and kept between DoModal calls. The
    ''' previously chosen path stays at the front of lpstrFile, so the next dialog starts with that
    ''' name filled in.
    ''' </summary>
    Private m_OFN As OpenFileName
    ''' <summary>
    ''' True makes DoModal call GetOpenFileName; False makes it call GetSaveFileName.
    ''' </summary>
    Private m_bOpen As Boolean

    Private Declare Function GetOpenFileName Lib "comdlg32.dll" Alias "GetOpenFileNameA" _
        (ByRef pOpenfilename As OpenFileName) As Integer
    Private Declare Function GetSaveFileName Lib "comdlg32.dll" Alias "GetSaveFileNameA" _
        (ByRef pOpenfilename As OpenFileName) As Integer
    Private Declare Function SHBrowseForFolder Lib "shell32.dll" _
        (ByRef lpBrowseInfo As BROWSEINFO) As Integer
    Private Declare Function SHGetPathFromIDList Lib "shell32.dll" _
        Alias "SHGetPathFromIDListA" _
        (ByVal pidl As Integer, ByVal pszPath As String) As Integer
    Private Declare Function ChooseColor Lib "comdlg32.dll" _
        Alias "ChooseColorA" (ByVal pChoosecolor _
        As ChooseColorStruct) As Integer
    Private Declare Function GlobalAlloc Lib "Kernel32" (ByVal wFlags As Integer, ByVal dwBytes As Integer) As Integer
    Private Declare Function GlobalFree Lib "Kernel32" (ByVal hMem As Integer) As Integer
    Private Declare Function GlobalLock Lib "Kernel32" (ByVal hMem As Integer) As Integer
    Private Declare Function GlobalUnlock Lib "Kernel32" (ByVal hMem As Integer) As Integer
    Private Declare Function GetWindowLong Lib "User32" _
        Alias "GetWindowLongA" (ByVal hWnd As Integer, _
            ByVal nIndex As Integer) As Integer

    Public Sub New(ByVal hWnd As Integer, Optional ByVal bOpenDlg As Boolean = True, _
            Optional ByVal lpstrTitle As String = "", _
            Optional ByVal lpstrFilter As String = "", _
            Optional ByVal lpstrDefExt As String = "")

        ' The dialog API reads lStructSize to learn the size of the record it was given; here it
        ' is taken from Len of the structure.
        m_OFN.lStructSize = Len(m_OFN)
        ' These defaults apply to save dialogs too. A bOpenDlg False instance still requires an
        ' existing file unless the caller replaces flags through GetOFN/SetOFN.
        m_OFN.flags = OFNFlagConstants.OFN_PATHMUSTEXIST Or _
                      OFNFlagConstants.OFN_FILEMUSTEXIST Or _
                      OFNFlagConstants.OFN_HIDEREADONLY

        ' The instance handle is read from the owner window, so hWnd must be a valid window
        ' handle.
        m_OFN.hInstance = GetWindowLong(hWnd, GWL_HINSTANCE)
        m_OFN.hwndOwner = hWnd
        m_OFN.lpstrTitle = lpstrTitle
        m_OFN.lpstrFilter = lpstrFilter
        ' nMaxFile must match the buffer length below, because DoModal pads or trims lpstrFile to
        ' exactly nMaxFile characters before each call.
        m_OFN.nMaxFile = 250
        m_OFN.lpstrFileTitle = New String(vbNullChar, 250)
        m_OFN.nMaxFileTitle = 250
        m_OFN.lpstrFile = New String(vbNullChar, 250)
        m_OFN.lpstrDefExt = lpstrDefExt
        m_bOpen = bOpenDlg

    End Sub

    Public Function DoModal() As String
        Dim strReturn As String
        Dim n As Short
        Dim nRet As Integer

        ' A call hands lpstrFile and lpstrFileTitle back cut at their first null, so both are
        ' padded with nulls to nMaxFile and nMaxFileTitle again before the dialog writes to them.
        m_OFN.lpstrFile = Left(m_OFN.lpstrFile & New String(vbNullChar, m_OFN.nMaxFile), m_OFN.nMaxFile)
        m_OFN.lpstrFileTitle = Left(m_OFN.lpstrFileTitle & New String(vbNullChar, m_OFN.nMaxFileTitle), m_OFN.nMaxFileTitle)
        ' m_bOpen, fixed in the constructor, picks the open or save variant; both fill the same
        ' m_OFN.
        If m_bOpen = True Then
            nRet = GetOpenFileName(m_OFN)
        Else
            nRet = GetSaveFileName(m_OFN)
        End If

        ' A zero result covers both a cancelled dialog and an error; callers get "" either way and
        ' cannot tell them apart.
        If nRet = 0 Then
            DoModal = ""
            Exit Function
        End If

        strReturn = m_OFN.lpstrFile

        ' For example, a buffer holding "C:\a.txt" followed by nulls gives n = 9, and Left(…, 8)
        ' returns "C:\a.txt". If no null is found, the whole buffer is returned.
        n = InStr(strReturn, vbNullChar)
        If n Then
            strReturn = Left(strReturn, n - 1)
        End If
        DoModal = strReturn

    End Function

    ''' <summary>
    ''' Shows the folder browser owned by nHwnd, rooted at the desktop (pidlRoot 0) and limited to
    ''' file-system folders. It returns the chosen folder path, or "" when nothing is chosen. m_OFN
    ''' is not used.
    ''' </summary>
    Public Function FolderDialog(ByVal nHwnd As Integer) As String
        Dim nRet As Integer
        Dim uInfo As BROWSEINFO
        Dim n As Short
        Dim strFolder As String
        Dim strBuffer As String

        With uInfo
            .hwndOwner = nHwnd
            .lpszTitle = "フォルダの選択"
            .pidlRoot = 0
            .ulFlags = BIF_RETURNONLYFSDIRS
        End With
        nRet = SHBrowseForFolder(uInfo)
        ' SHGetPathFromIDList writes into this buffer; the null fill lets InStr find where the
        ' written path ends.
        strBuffer = New String(vbNullChar, 256)
        ' A nonzero result is the item ID list of the chosen folder; zero means the user
        ' cancelled.
        If nRet Then
            SHGetPathFromIDList(nRet, strBuffer)
            ' For example, "C:\Data" followed by nulls gives n = 8 and a result of "C:\Data".
            n = InStr(strBuffer, vbNullChar)
            If n Then
                strFolder = Left(strBuffer, n - 1)
            End If
        Else
            strFolder = ""
        End If
        FolderDialog = strFolder

    End Function

    ''' <summary>
    ''' Structure assignment copies the record. Edits made to ofn by the caller have no effect until
    ''' passed back through SetOFN.
    ''' </summary>
    Public Sub GetOFN(ByRef ofn As OpenFileName)

        ofn = m_OFN

    End Sub

    ''' <summary>
    ''' Replaces the whole record, including flags, buffers and their sizes. DoModal re-pads the
    ''' file buffers to the new nMaxFile and nMaxFileTitle.
    ''' </summary>
    Public Sub SetOFN(ByRef ofn As OpenFileName)

        m_OFN = ofn

    End Sub

End Class
