''' <summary>
''' Lets the user blank out chosen posts ("あぼーん") in thread log files stored on disk. On load it
''' reads its own settings from setting.ini beside the executable, then fills the board list from
''' the config\Board.2ch file in the install folder. Choosing a board scans that board's log folder
''' for .dat files and reads each title; choosing a thread loads its lines into ResponseList and
''' previews one post. The single, range and NG-word actions all go through ExecuteAbone, which
''' replaces lines in ResponseList and rewrites the whole .dat file. BoardList and ThreadList are
''' indexed in step with the two combo boxes, and the settings are written back when the window
''' closes.
''' </summary>
Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Winapi宣言"
    ''' <summary>
    ''' These are the ANSI ("A") kernel32 profile functions. A String passed ByVal is filled in
    ''' place by the call, so callers must pass a string already padded with vbNullChar to the size
    ''' they give as nSize.
    ''' </summary>
    Private Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileSection Lib "kernel32" Alias "GetPrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileSectionNames Lib "kernel32" Alias "GetPrivateProfileSectionNamesA" (ByVal lpszReturnBuffer As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function GetTickCount Lib "kernel32" () As Integer
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
#End Region

#Region "宣言"
    ''' <summary>
    ''' After load this holds no trailing backslash, because every path built from it appends "\..."
    ''' itself.
    ''' </summary>
    Private GikoNaviInstallFolder As String = ""
    Private GikoNaviLogFolder As String = ""
    ''' <summary>
    ''' Holds one entry per cboBoard item, in the same order. Each entry is either a separator
    ''' "---------------&lt;section&gt;=/separetor/" or a raw "key=value" line from Board.2ch. The
    ''' combo shows the text before the first "=", and the board folder is taken from the value's
    ''' last "/.../" part.
    ''' </summary>
    Private BoardList(0) As String
    ''' <summary>
    ''' Holds the .dat file names of the current board, in the same order as the cboThread items, so
    ''' cboThread.SelectedIndex picks the file.
    ''' </summary>
    Private ThreadList(0) As String
    ''' <summary>
    ''' Holds one raw line per post of the loaded thread, each kept with its trailing vbCrLf; index
    ''' 0 is post 1.
    ''' </summary>
    Private ResponseList(0) As String
    Private ConfirmAbone As Boolean = False
#End Region

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim SectionPosition As Integer
        Dim SectionName As String
        Dim BoardNumber As Integer
        Dim EntryPosition As Integer
        ' The section-list APIs return names separated by single nulls and ended by an extra null,
        ' so the buffers start out all vbNullChar and the parsing below stops at the first empty
        ' name.
        Dim tmpString As String = New String(vbNullChar, 65536)
        Dim tmpLine As String = New String(vbNullChar, 65536)

        Try
            GikoNaviInstallFolder = IniRead(System.Windows.Forms.Application.StartupPath & "\setting.ini", "General", "GikoNaviInstallFolder")
            ' The default is 1, so a missing ConfirmAbone key means the user is asked before each
            ' blanking.
            If IniReadInt(System.Windows.Forms.Application.StartupPath & "\setting.ini", "General", "ConfirmAbone", 1) = 0 Then
                Me.ConfirmAbone = False
            Else
                Me.ConfirmAbone = True
            End If

            ' An empty install folder means there are no saved settings yet, so the settings
            ' dialog opens with a default path.
            If GikoNaviInstallFolder = "" Then
                MsgBox("初期設定を行います", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "ローカルあぼーん")
                With New frmSetting("C:\Program Files\GikoNavi", Me.ConfirmAbone)
                    .ShowDialog()
                    GikoNaviInstallFolder = .m_GikoNaviInstallFolder
                    Me.ConfirmAbone = .m_Confirm
                End With
            End If
            ' Removes one trailing backslash, for example "C:\X\" becomes "C:\X".
            If Mid(GikoNaviInstallFolder, GikoNaviInstallFolder.Length, 1) = "\" Then
                GikoNaviInstallFolder = Mid(GikoNaviInstallFolder, 1, GikoNaviInstallFolder.Length - 1)
            End If
            GikoNaviLogFolder = IniRead(GikoNaviInstallFolder & "\gikoNavi.ini", "Folder", "LogFolder")
            ' The loop ends only once a log folder is known. If gikoNavi.ini gives none,
            ' <install>\log\ is used when that directory exists; otherwise the user is sent back
            ' to the settings dialog and the ini is read again.
            While GikoNaviLogFolder = ""
                If Dir(GikoNaviInstallFolder & "\log\", FileAttribute.Directory) <> "" Then
                    GikoNaviLogFolder = GikoNaviInstallFolder & "\log\"
                    Exit While
                End If

                MsgBox("ギコナビのログフォルダが見つかりません。" & vbCrLf & "ギコナビのインストールフォルダを正しく設定してください。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "ローカルあぼーん")
                With New frmSetting("C:\Program Files\GikoNavi", Me.ConfirmAbone)
                    .ShowDialog()
                    GikoNaviInstallFolder = .m_GikoNaviInstallFolder
                    Me.ConfirmAbone = .m_Confirm
                End With
                GikoNaviLogFolder = IniRead(GikoNaviInstallFolder & "\gikoNavi.ini", "Folder", "LogFolder")
            End While

            GetPrivateProfileSectionNames(tmpString, 65536, GikoNaviInstallFolder & "\config\Board.2ch")
            SectionPosition = 1
            BoardNumber = 0
            ' Walks the null-separated section names. For "A\0B\0\0", the name "A" is read at
            ' position 1, then "B" at position 3, and position 5 holds a null, so the loop stops.
            Do Until Mid(tmpString, SectionPosition, 1) = vbNullChar
                SectionName = Mid(tmpString, SectionPosition, InStr(SectionPosition, tmpString, vbNullChar) - SectionPosition)
                GetPrivateProfileSection(SectionName, tmpLine, 65536, GikoNaviInstallFolder & "\config\Board.2ch")
                EntryPosition = 1
                ' Each section adds its separator entry first and then one entry per key=value
                ' line. ReDim Preserve grows the array one slot at a time, so the initial empty
                ' slot 0 is overwritten by the first separator.
                ReDim Preserve BoardList(BoardNumber)
                BoardList(BoardNumber) = "---------------" & Mid(tmpString, SectionPosition, InStr(SectionPosition, tmpString, vbNullChar) - SectionPosition) & "=/separetor/"
                BoardNumber += 1
                Do Until Mid(tmpLine, EntryPosition, 1) = vbNullChar
                    ReDim Preserve BoardList(BoardNumber)
                    BoardList(BoardNumber) = Mid(tmpLine, EntryPosition, InStr(EntryPosition, tmpLine, vbNullChar) - EntryPosition)
                    ' Moves past the null that ends the current entry; the next position holding a
                    ' null marks the end of the section.
                    EntryPosition = InStr(EntryPosition, tmpLine, vbNullChar) + 1
                    BoardNumber += 1
                Loop
                SectionPosition = InStr(SectionPosition, tmpString, vbNullChar) + 1
            Loop

            For BoardNumber = 0 To BoardList.Length - 1
                cboBoard.Items.Add(Mid(BoardList(BoardNumber), 1, InStr(1, BoardList(BoardNumber), "=") - 1))
            Next

        Catch ex As Exception
            MsgBox("ウィンドウ初期化時のエラーです。このメッセージを作者に報告願います。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "例外がスローされました")
        End Try
    End Sub

    Private Sub nudResponseNumber_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudResponseNumber.ValueChanged
        RedrawPreview()
    End Sub

    Private Sub RedrawPreview()
        Try
            If nudResponseNumber.Value <= ResponseList.Length Then
                Dim strMessage As String
                ' Posts are "<>"-separated fields. This code shows field 0 as the name and treats
                ' field 3 as the body.
                Dim tmpResponse() As String = Split(ResponseList(nudResponseNumber.Value - 1), "<>")
                Dim i As Integer

                ' A line with fewer than four fields leaves the previous preview showing.
                If tmpResponse.Length >= 4 Then
                    tmpResponse(3) = Replace(tmpResponse(3), "<br>", vbCrLf)

                    ' Strips HTML tags: on "<", i jumps to one past the next ">" and that
                    ' character is appended. For "a<b>c", i=2 finds ">" at 4, so i becomes 5 and
                    ' the result is "ac". Mid past the end of the string returns "", so the fixed
                    ' loop bound is harmless.
                    strMessage = ""
                    For i = 1 To tmpResponse(3).Length
                        If Mid(tmpResponse(3), i, 1) = "<" Then
                            i = InStr(i, tmpResponse(3), ">") + 1
                        End If
                        strMessage = strMessage & Mid(tmpResponse(3), i, 1)
                    Next
                    ' Entities are decoded only after tags are removed, so a decoded "<" is never
                    ' treated as the start of a tag.
                    strMessage = Replace(strMessage, "&gt;", ">")
                    strMessage = Replace(strMessage, "&lt;", "<")
                    lblName.Text = tmpResponse(0)
                    lblBody.Text = strMessage
                End If
            End If
        Catch ex As Exception
            MsgBox("プレビュー描画時のエラーです。このメッセージを作者に報告願います。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "例外がスローされました")
        End Try
    End Sub

    Private Sub cboBoard_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBoard.SelectedIndexChanged
        Dim BoardFolder As String = GikoNaviLogFolder & "\2ch" & Mid(BoardList(cboBoard.SelectedIndex), InStrRev(BoardList(cboBoard.SelectedIndex), "/", BoardList(cboBoard.SelectedIndex).Length - 1))
        Dim FileName As String
        Dim FileNumber As Integer
        Dim ThreadNumber As Integer
        Dim InputLine As String
        Dim tmpString As String

        Try
            ' Dir(folder) returns the first file name, and each Dir() returns the next, ending
            ' with an empty string.
            tmpString = Dir(BoardFolder)
            cboThread.Items.Clear()
            ThreadNumber = 0
            Dim tmpDraw As Boolean = False
            Dim tmpDrawTime As Integer = 0
            While tmpString <> ""
                ' Every 500 ms the status text blinks and DoEvents lets the window repaint while
                ' files are read. tmpDrawTime starts at 0, so the first pass normally shows the
                ' text at once.
                If GetTickCount() >= tmpDrawTime + 500 Then
                    tmpDraw = Not tmpDraw
                    tmpDrawTime = GetTickCount()
                    If tmpDraw = True Then
                        Me.lblBody.Text = "スレッドの名前を取得中です..."
                    Else
                        Me.lblBody.Text = ""
                    End If
                    System.Windows.Forms.Application.DoEvents()
                End If
                ' Only names ending in ".dat" are kept. ThreadList and cboThread are appended
                ' together, so their indexes stay equal.
                If Mid(tmpString, tmpString.Length - 3, 4) = ".dat" Then
                    ReDim Preserve ThreadList(ThreadNumber)
                    ThreadList(ThreadNumber) = tmpString
                    ' BoardFolder ends with "/", so the file name is appended directly.
                    FileName = BoardFolder & tmpString
                    FileNumber = FreeFile()
                    FileOpen(FileNumber, FileName, OpenMode.Input)

                    InputLine = ""
                    InputLine = InputLine & InputString(FileNumber, 2)
                    ' The first read takes two characters, so there are always two characters to
                    ' compare with vbCrLf. The line is stored with its trailing vbCrLf, or ends at
                    ' the end of the file.
                    Do Until Mid(InputLine, InputLine.Length - 1, 2) = vbCrLf Or EOF(FileNumber)
                        InputLine = InputLine & InputString(FileNumber, 1)
                    Loop
                    FileClose(FileNumber)

                    Dim tmpResponse() As String = Split(InputLine, "<>")
                    ' The thread title is the fifth "<>" field of the first line of the .dat file,
                    ' without the line's vbCrLf.
                    cboThread.Items.Add(Replace(tmpResponse(4), vbCrLf, ""))
                    ThreadNumber += 1
                End If
                tmpString = Dir()
            End While
            ' Clears any status text the blinking left in the body label.
            Me.lblBody.Text = ""
        Catch ex As Exception
            MsgBox("スレッド名称取得時のエラーです。このメッセージを作者に報告願います。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "例外がスローされました")
        End Try
    End Sub

    Private Sub cboThread_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboThread.SelectedIndexChanged
        ' Builds the same board folder as cboBoard_SelectedIndexChanged plus the selected file
        ' name; the "/" separators are turned into "\" below.
        Dim FileName As String = GikoNaviLogFolder & "\2ch" & Mid(BoardList(cboBoard.SelectedIndex), InStrRev(BoardList(cboBoard.SelectedIndex), "/", BoardList(cboBoard.SelectedIndex).Length - 1)) & ThreadList(cboThread.SelectedIndex)
        Dim FileNumber As Integer = FreeFile()
        Dim InputLine As String

        Try
            Me.lblName.Text = ""

            ' Each pass resizes ResponseList to LineNumber + 1, so a file with n lines leaves
            ' exactly n entries.
            Dim LineNumber As Integer = 0
            FileName = Replace(FileName, "/", "\")
            FileOpen(FileNumber, FileName, OpenMode.Input)

            Dim tmpDraw As Boolean = False
            Dim tmpDrawTime As Integer = 0
            While EOF(FileNumber) = False
                If GetTickCount() >= tmpDrawTime + 500 Then
                    tmpDraw = Not tmpDraw
                    tmpDrawTime = GetTickCount()
                    If tmpDraw = True Then
                        Me.lblBody.Text = "スレッドの内容を取得中です..."
                    Else
                        Me.lblBody.Text = ""
                    End If
                    System.Windows.Forms.Application.DoEvents()
                End If
                ReDim Preserve ResponseList(LineNumber)
                InputLine = ""
                InputLine = InputLine & InputString(FileNumber, 2)
                ' A last line without vbCrLf ends at the end of the file.
                Do Until Mid(InputLine, InputLine.Length - 1, 2) = vbCrLf Or EOF(FileNumber)
                    InputLine = InputLine & InputString(FileNumber, 1)
                Loop
                ResponseList(LineNumber) = InputLine
                LineNumber += 1
            End While
            FileClose(FileNumber)

            ' Value is reset to post 1 before the new Maximum is set. If Value was already 1, no
            ' ValueChanged event fires, so RedrawPreview is also called explicitly.
            Me.nudResponseNumber.Value = 1
            Me.nudResponseNumber.Maximum = ResponseList.Length
            RedrawPreview()
        Catch ex As Exception
            MsgBox("スレッド内容取得時のエラーです。このメッセージを作者に報告願います。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "例外がスローされました")
        End Try
    End Sub

    Private Sub btnExecuteAbone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecuteAbone.Click
        ' Blanks only the current post, since the start and end are the same number.
        ExecuteAbone(Me.nudResponseNumber.Value, Me.nudResponseNumber.Value)
    End Sub

    Private Sub mnuExecuteAbone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExecuteAbone.Click
        ExecuteAbone(Me.nudResponseNumber.Value, Me.nudResponseNumber.Value)
    End Sub

    Private Sub mnuRangeAbone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRangeAbone.Click
        Dim StartResponse As Integer
        Dim EndResponse As Integer

        ' The dialog is seeded with the current post number. A StartResponse of 0 is treated as
        ' cancelled.
        With New frmRangeAbone(nudResponseNumber.Value)
            .ShowDialog()
            StartResponse = .StartResponse
            EndResponse = .EndResponse
        End With
        If StartResponse <> 0 Then
            ExecuteAbone(StartResponse, EndResponse)
        End If
    End Sub

    Private Sub mnuNgWordAbone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNgWordAbone.Click
        Dim NgWord As String
        Dim CheckItem As Integer
        Dim tmpArray() As String
        Dim AboneFlg As Boolean
        Dim tmpLong As Integer

        With New frmNgWordAbone
            .ShowDialog()
            NgWord = .NgWord
            CheckItem = .CheckItem
        End With
        If NgWord <> "" Then
            ' The batch is confirmed once. ConfirmAbone is then switched off so the ExecuteAbone
            ' calls below do not each ask again, and it is restored after the loop.
            If Me.ConfirmAbone = True Then
                If MsgBox("この操作は元に戻せません。実行しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing) = vbNo Then
                    Exit Sub
                End If
            End If

            Dim store_ConfirmAbone As Boolean
            store_ConfirmAbone = Me.ConfirmAbone
            Me.ConfirmAbone = False

            ' Each matching post is blanked by its own ExecuteAbone call, and each call rewrites
            ' the whole file, so n matches mean n file writes.
            For tmpLong = 0 To UBound(ResponseList)
                tmpArray = Split(ResponseList(tmpLong), "<>")

                AboneFlg = False

                ' CheckItem is a set of bit flags tested against frmNgWordAbone's constants: the
                ' name is field 0, the mail is field 1 and the body is field 3. The body check
                ' also requires at least four fields.
                If (CheckItem And frmNgWordAbone.CheckName) <> 0 Then
                    If InStr(tmpArray(0), NgWord) <> 0 Then
                        AboneFlg = True
                    End If
                End If
                If (CheckItem And frmNgWordAbone.CheckMail) <> 0 Then
                    If InStr(tmpArray(1), NgWord) <> 0 Then
                        AboneFlg = True
                    End If
                End If
                If (CheckItem And frmNgWordAbone.CheckBody) <> 0 AndAlso tmpArray.Length >= 4 Then
                    If InStr(tmpArray(3), NgWord) <> 0 Then
                        AboneFlg = True
                    End If
                End If

                If AboneFlg = True Then
                    ' tmpLong is a 0-based index, while ExecuteAbone takes 1-based post numbers.
                    ExecuteAbone(tmpLong + 1, tmpLong + 1)
                End If
            Next

            Me.ConfirmAbone = store_ConfirmAbone

        End If
    End Sub

#Region "あぼーん実行"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' ローカルあぼーんを実行する。レス番号は1から始める。
    ''' </summary>
    ''' <param name="StartResponse">開始レス番号</param>
    ''' <param name="EndResponse">終了レス番号</param>
    ''' -----------------------------------------------------------------------------
    Private Function ExecuteAbone(ByVal StartResponse As Integer, ByVal EndResponse As Integer) As Integer
        Try
            ' Answering No leaves both ResponseList and the file unchanged.
            If Me.ConfirmAbone = True Then
                If MsgBox("この操作は元に戻せません。実行しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing) = vbNo Then
                    Exit Function
                End If
            End If

            Dim FileName As String
            Dim FileNumber As Integer
            Dim i As Integer

            ' Post i is stored at index i - 1. Numbers beyond the loaded count end the loop, and
            ' if StartResponse > EndResponse nothing is replaced but the file is still rewritten
            ' below.
            For i = StartResponse To EndResponse
                If i > ResponseList.Length Then
                    Exit For
                End If
                ' Post 1 keeps the thread title as its fifth field, taken from cboThread.Text,
                ' because the title list reads that field from the first line. For example, post 1
                ' becomes "あぼーん<>あぼーん<>あぼーん<>あぼーん<>Title" followed by vbCrLf, while other posts
                ' get an empty fifth field.
                If i <> 1 Then
                    ResponseList(i - 1) = "あぼーん<>あぼーん<>あぼーん<>あぼーん<>" & vbCrLf
                Else
                    ResponseList(0) = "あぼーん<>あぼーん<>あぼーん<>あぼーん<>" & Me.cboThread.Text & vbCrLf
                End If
            Next
            RedrawPreview()

            ' The path is built as in cboThread_SelectedIndexChanged, but without the "/" to "\"
            ' replacement done there.
            FileName = GikoNaviLogFolder & "\2ch" & Mid(BoardList(cboBoard.SelectedIndex), InStrRev(BoardList(cboBoard.SelectedIndex), "/", BoardList(cboBoard.SelectedIndex).Length - 1)) & ThreadList(cboThread.SelectedIndex)
            FileNumber = FreeFile()
            ' OpenMode.Output truncates the file, so every entry of ResponseList is written back,
            ' changed or not.
            FileOpen(FileNumber, FileName, OpenMode.Output)

            Dim tmpDraw As Boolean = False
            Dim tmpDrawTime As Integer = 0
            For i = 0 To ResponseList.Length - 1
                If GetTickCount() >= tmpDrawTime + 500 Then
                    tmpDraw = Not tmpDraw
                    tmpDrawTime = GetTickCount()
                    If tmpDraw = True Then
                        Me.lblBody.Text = "あぼーんを適用中です..."
                    Else
                        Me.lblBody.Text = ""
                    End If
                    System.Windows.Forms.Application.DoEvents()
                End If
                ' Print adds no line break. Each entry already ends with the vbCrLf kept when it
                ' was read (a last line read without one stays so), so the file keeps one post per
                ' line.
                Print(FileNumber, ResponseList(i))
            Next
            FileClose(FileNumber)

            ' Redrawn again because the blinking status text may have replaced lblBody during the
            ' write.
            RedrawPreview()
        Catch ex As Exception
            MsgBox("あぼーん実行時のエラーです。このメッセージを作者に報告願います。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "例外がスローされました")
        End Try
    End Function
#End Region

#Region "記録用"
    ''' <summary>
    ''' The length expression reduces to InStr(Source, vbNullChar) - 1. For example, "abc" followed
    ''' by nulls has its first null at 4, so "abc" is returned.
    ''' </summary>
    Private Function NullCharTrim(ByRef Source As String) As String

        '引数に指定された文字列に vbNullChar が存在する場合
        'その開始位置を求めNULL文字の手前までを返す。

        If InStr(Source, vbNullChar) = 1 Then
            NullCharTrim = ""
        Else
            NullCharTrim = Mid(Source, 1, Len(Source) - (Len(Source) - _
                          (InStr(Source, vbNullChar) - 1)))
        End If
    End Function
    ''' <summary>
    ''' The buffer is 256 characters, so a longer value comes back cut short. A missing key returns
    ''' lpstrDefault, which is empty unless given.
    ''' </summary>
    Private Function IniRead(ByRef lpstrFileName As String, ByRef lpstrSectionName As String, ByVal lpstrKeyName As String, _
            Optional ByRef lpstrDefault As String = "") As String

        '指定されたiniファイルの内容を取得します。

        Dim strReturn As String = New String(vbNullChar, 256)

        GetPrivateProfileString(lpstrSectionName, lpstrKeyName, _
        lpstrDefault, strReturn, 256, lpstrFileName)

        IniRead = NullCharTrim(strReturn)
    End Function
    ''' <summary>
    ''' Returns nDefault when the key is missing.
    ''' </summary>
    Public Function IniReadInt(ByRef lpstrFileName As String, ByRef lpstrSectionName As String, ByVal lpstrKeyName As String, _
            Optional ByRef nDefault As Integer = 0) As Integer

        '指定されたiniファイルの内容を数値で取得します。

        IniReadInt = GetPrivateProfileInt(lpstrSectionName, _
                        lpstrKeyName, nDefault, lpstrFileName)
    End Function
    ''' <summary>
    ''' Writes lpstrValue under the key. The returned string is the trimmed local buffer, which the
    ''' write call is not given.
    ''' </summary>
    Private Function IniWrite(ByRef lpstrFileName As String, ByRef lpstrSectionName As String, ByVal lpstrKeyName As String, _
            ByRef lpstrValue As String) As String

        '指定されたiniファイルに内容を書き込みます。

        Dim strReturn As String = New String(vbNullChar, 256)

        WritePrivateProfileString(lpstrSectionName, lpstrKeyName, lpstrValue, lpstrFileName)

        IniWrite = NullCharTrim(strReturn)
    End Function
#End Region

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The dialog starts from the current values. Only the install folder and ConfirmAbone are
    ''' updated; GikoNaviLogFolder keeps the value found at load.
    ''' </summary>
    Private Sub mnuSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSetting.Click
        With New frmSetting(GikoNaviInstallFolder, Me.ConfirmAbone)
            .ShowDialog()
            GikoNaviInstallFolder = .m_GikoNaviInstallFolder
            Me.ConfirmAbone = .m_Confirm
        End With
    End Sub

    ''' <summary>
    ''' Assigning 1 or 0 to a String stores "1" or "0", which IniReadInt reads back as a number at
    ''' the next load.
    ''' </summary>
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim tmpString As String
        If Me.ConfirmAbone = True Then
            tmpString = 1
        Else
            tmpString = 0
        End If

        IniWrite(System.Windows.Forms.Application.StartupPath & "\setting.ini", "General", "GikoNaviInstallFolder", GikoNaviInstallFolder)
        IniWrite(System.Windows.Forms.Application.StartupPath & "\setting.ini", "General", "ConfirmAbone", tmpString)
    End Sub
End Class
