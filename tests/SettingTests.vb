''' <summary>
''' Tests the settings window and CCommonDialog. The constructor puts a fresh temp folder first on
''' PATH and Dispose puts PATH back and deletes the folder, so each test gets its own fake zenity.
''' Zenity writes the script that answers the next chooser, and ZenityArgs reads what the last call
''' was given.
''' </summary>
Public Class SettingTests
    Implements IDisposable

    ' A fake zenity, put first on PATH, answers for the choosers that the stand-ins hand on to it.
    Private ReadOnly Fake As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly OldPath As String = Environment.GetEnvironmentVariable("PATH")

    Public Sub New()
        Directory.CreateDirectory(Fake)
        ' The colon is the Unix PATH separator, and putting the folder first means the fake is
        ' found before any real zenity.
        Environment.SetEnvironmentVariable("PATH", Fake & ":" & OldPath)
    End Sub

    ''' <summary>The fake notes its arguments and prints Chosen, or fails as a cancelled chooser does
    ''' when Chosen is Nothing.</summary>
    Private Sub Zenity(ByVal Chosen As String)
        Dim Script As String = Path.Combine(Fake, "zenity")
        ' The script overwrites zenity.args with all its arguments on one line, then prints Chosen
        ' with a trailing newline or exits 1 with no output; Chosen sits inside single quotes, so
        ' it must not hold one.
        File.WriteAllText(Script, "#!/bin/sh" & vbLf & "echo ""$*"" > """ & Script & ".args""" & vbLf &
            If(Chosen Is Nothing, "exit 1", "echo '" & Chosen & "'") & vbLf)
        ' The script needs its execute bit to run from PATH, and waiting makes sure the bit is set
        ' before the next click.
        Diagnostics.Process.Start("chmod", "+x " & Script).WaitForExit()
    End Sub

    Private Function ZenityArgs() As String
        Return File.ReadAllText(Path.Combine(Fake, "zenity.args"))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("PATH", OldPath)
        Directory.Delete(Fake, True)
    End Sub

    ''' <summary>Answers frmSetting: checks what it shows, then types Folder and Confirm and clicks OK.</summary>
    Private Sub AnswerSetting(ByVal g As Giko, ByVal Shown As String, ByVal Folder As String, ByVal Confirm As Boolean)
        g.Answers.Enqueue(Sub(f)
                              With DirectCast(f, frmSetting)
                                  ' A failed Assert inside an answer is caught by Giko's timer,
                                  ' which closes the window and throws it again from Dispose.
                                  Assert.Equal(Shown, .txtGikoNaviInstallFolder.Text)
                                  .txtGikoNaviInstallFolder.Text = Folder
                                  .chkConfirm.Checked = Confirm
                                  .btnOK.PerformClick()
                              End With
                          End Sub)
    End Sub

    <Fact>
    Public Sub SettingsWarnOnAMissingFolderHandBackOnOkAndKeepTheOldOnCancel()
        Using g As New Giko
            g.Show()
            Dim Other As String = Path.Combine(g.Install, "config")
            Dim Missing As String = Path.Combine(g.Install, "missing")
            g.Answers.Enqueue(Sub(f)
                                  With DirectCast(f, frmSetting)
                                      Assert.Equal(g.Install, .txtGikoNaviInstallFolder.Text)
                                      Assert.False(.chkConfirm.Checked)
                                      ' The missing folder makes OK warn; the MsgBox answer is
                                      ' queued before that click, which blocks until it is
                                      ' answered.
                                      .txtGikoNaviInstallFolder.Text = Missing
                                      .chkConfirm.Checked = True
                                      g.AnswerMsgBox(DialogResult.OK)
                                      .btnOK.PerformClick()
                                      ' After the warning the window stays open and keeps what was
                                      ' typed.
                                      Assert.True(.Visible)
                                      Assert.Equal(Missing, .txtGikoNaviInstallFolder.Text)
                                      Assert.True(.chkConfirm.Checked)
                                      .txtGikoNaviInstallFolder.Text = Other
                                      .btnOK.PerformClick()
                                  End With
                              End Sub)
            ' The menu click returns only when the settings window closes, so Messages holds just
            ' the warning.
            g.Main.mnuSetting.PerformClick()
            Assert.Equal({"[ギコナビのインストールフォルダ] フィールドで指定されたフォルダは存在しません。" & vbNewLine & "パス名が正しいか確認してください。"}, g.Messages)
            g.Answers.Enqueue(Sub(f)
                                  With DirectCast(f, frmSetting)
                                      ' The window opens showing what the last OK handed back, and
                                      ' Cancel must drop the new edits.
                                      Assert.Equal(Other, .txtGikoNaviInstallFolder.Text)
                                      Assert.True(.chkConfirm.Checked)
                                      .txtGikoNaviInstallFolder.Text = g.Install
                                      .chkConfirm.Checked = False
                                      .btnCancel.PerformClick()
                                  End With
                              End Sub)
            g.Main.mnuSetting.PerformClick()
            ' Closing the main window writes setting.ini, which then holds the values from the OK,
            ' not from the Cancel.
            g.Main.Close()
            Assert.Contains("GikoNaviInstallFolder=" & Other & vbCrLf, g.ReadSetting())
            Assert.Contains("ConfirmAbone=1" & vbCrLf, g.ReadSetting())
        End Using
    End Sub

    <Fact>
    Public Sub FirstStartAndAMissingLogFolderOpenTheSettings()
        Using g As New Giko
            ' Without setting.ini, Show takes the first start path, and the four answers are
            ' queued in the order the windows open.
            g.DeleteSetting()
            g.AnswerMsgBox(DialogResult.OK)
            ' The temp folder holds no GikoNavi log folder, so the warning and the settings window
            ' come again.
            AnswerSetting(g, "C:\Program Files\GikoNavi", Path.GetTempPath(), False)
            g.AnswerMsgBox(DialogResult.OK)
            AnswerSetting(g, "C:\Program Files\GikoNavi", g.Install, False)
            g.Show()
            Assert.Equal({"初期設定を行います", "ギコナビのログフォルダが見つかりません。" & vbCrLf & "ギコナビのインストールフォルダを正しく設定してください。"}, g.Messages)
            ' Two category lines and three boards from Board.2ch make five items.
            Assert.Equal(5, g.Main.cboBoard.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ExitWritesTheSettingsAndTheNextStartReadsThemBack()
        Using g As New Giko(Confirm:=1)
            g.Show()
            ' Deleting the file after start means what is read next was written by the exit alone.
            g.DeleteSetting()
            g.Main.mnuExit.PerformClick()
            Assert.Equal("[General]" & vbCrLf & "GikoNaviInstallFolder=" & g.Install & vbCrLf & "ConfirmAbone=1" & vbCrLf, g.ReadSetting())
            ' A new main window reads the file back, and ConfirmAbone=1 makes the button ask.
            g.Show()
            g.Pick("ニュース速報", "テストスレ")
            g.AnswerMsgBox(DialogResult.No)
            g.Main.btnExecuteAbone.PerformClick()
            Assert.Equal({"この操作は元に戻せません。実行しますか？"}, g.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub BrowseFillsInTheChosenFolderAndCancelLeavesTheText()
        Using g As New Giko
            g.Show()
            g.Answers.Enqueue(Sub(f)
                                  With DirectCast(f, frmSetting)
                                      ' Each fake is written inside the answer, between clicks, so
                                      ' the two browses get different answers.
                                      Zenity("/tmp/選んだフォルダ")
                                      .btnRefer.PerformClick()
                                      Assert.Equal("/tmp/選んだフォルダ", .txtGikoNaviInstallFolder.Text)
                                      Zenity(Nothing)
                                      .btnRefer.PerformClick()
                                      Assert.Equal("/tmp/選んだフォルダ", .txtGikoNaviInstallFolder.Text)
                                      .btnCancel.PerformClick()
                                  End With
                              End Sub)
            g.Main.mnuSetting.PerformClick()
            ' Both browses pass the same arguments, and the file holds the last call's.
            Assert.Equal("--file-selection --directory --title フォルダの選択" & vbLf, ZenityArgs())
        End Using
    End Sub

    <Fact>
    Public Sub DoModalOpensOrSavesAndGivesEmptyWhenCancelled()
        Zenity("/tmp/開く.txt")
        ' True opens a file and the title is passed on; False adds --save.
        Assert.Equal("/tmp/開く.txt", New CCommonDialog(0, True, "開く").DoModal())
        Assert.Equal("--file-selection --title 開く" & vbLf, ZenityArgs())
        Zenity("/tmp/保存.txt")
        Assert.Equal("/tmp/保存.txt", New CCommonDialog(0, False, "保存").DoModal())
        Assert.Equal("--file-selection --title 保存 --save" & vbLf, ZenityArgs())
        ' A cancelled chooser exits 1 and DoModal gives an empty string.
        Zenity(Nothing)
        Dim Dialog As New CCommonDialog(0)
        Assert.Equal("", Dialog.DoModal())
        ' A second call on the same dialog still hands the chooser a buffer of nMaxFile.
        Dim LongPath As String = "/tmp/" & New String("x"c, 240)
        ' This path is 245 characters and must come back whole.
        Zenity(LongPath)
        Assert.Equal(LongPath, Dialog.DoModal())
    End Sub
End Class
