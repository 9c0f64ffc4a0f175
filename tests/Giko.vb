<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A GikoNavi folder made in a temp folder, setting.ini beside the program naming it, and the main
''' window; setting.ini is put back as it was when disposed. Modal windows are answered in turn,
''' from a timer, by the actions queued in Answers.
''' </summary>
Friend Class Giko
    Implements IDisposable

    ''' <summary>What a blanked post becomes (post 1 adds the thread title).</summary>
    Public Const Blank As String = "あぼーん<>あぼーん<>あぼーん<>あぼーん<>"
    ''' <summary>The posts of テストスレ, 1000000001.dat on the board ニュース速報.</summary>
    Public Shared ReadOnly Posts() As String = {"名無し<>sage<>2024/01/01<> 一番目<b>太字</b><br>&gt;&gt;1 &lt;引用&gt; <>テストスレ",
        "太郎<>age<>2024/01/02<> 二番目 NG <>", "花子NG<>sage<>2024/01/03<> 三番目 <>", "次郎<>sage<>2024/01/04<> 四番目 <>"}
    Public ReadOnly Install As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Public ReadOnly Log As String
    Public ReadOnly Answers As New Queue(Of Action(Of Form))
    Public ReadOnly Messages As New List(Of String)
    Public Main As frmMain
    Private ReadOnly Setting As String = Path.Combine(Application.StartupPath, "setting.ini")
    Private ReadOnly OldSetting As Byte()
    Private ReadOnly Answered As New List(Of Form)
    Private Failure As Exception
    ' A job that keeps asking (the settings dialog while no log folder is found) would hang the
    ' run: after a minute the test host is ended, which fails the run instead.
    Private ReadOnly Watchdog As New Threading.Timer(Sub() Environment.Exit(1), Nothing, 60000, Threading.Timeout.Infinite)
    Private WithEvents Clock As New Timer With {.Interval = 50}

    Public Sub New(Optional ByVal LogFolder As Boolean = True, Optional ByVal Confirm As Integer = 0)
        Log = Path.Combine(Install, If(LogFolder, "logs", "log"))
        If File.Exists(Setting) Then OldSetting = File.ReadAllBytes(Setting)
        Directory.CreateDirectory(Path.Combine(Install, "config"))
        File.WriteAllText(Path.Combine(Install, "gikoNavi.ini"), If(LogFolder, "[Folder]" & vbCrLf & "LogFolder=" & Log & vbCrLf, ""))
        File.WriteAllText(Path.Combine(Install, "config", "Board.2ch"), "[ニュース]" & vbCrLf & "ニュース速報=http://news.example/news/" & vbCrLf &
            "国際=http://news.example/world/" & vbCrLf & "[PC]" & vbCrLf & "技術=http://pc.example/tech/" & vbCrLf)
        WriteDat("1000000001", Posts)
        WriteDat("1000000002", "A<>m<>d<> one <>二つ目のスレ", "B<>m<>d<> two <>", "C<>m<>d<> three <>")
        File.WriteAllText(Path.Combine(Log, "2ch", "news", "Folder.idx"), "not a thread" & vbCrLf)
        WriteSetting(Install, Confirm)
    End Sub

    Public Function Dat(Optional ByVal Number As String = "1000000001") As String
        Return Path.Combine(Log, "2ch", "news", Number & ".dat")
    End Function

    Private Sub WriteDat(ByVal Number As String, ByVal ParamArray Posts() As String)
        Directory.CreateDirectory(Path.GetDirectoryName(Dat(Number)))
        File.WriteAllText(Dat(Number), String.Join(vbCrLf, Posts) & vbCrLf)
    End Sub

    Private Sub WriteSetting(ByVal Folder As String, ByVal Confirm As Integer)
        File.WriteAllText(Setting, "[General]" & vbCrLf & "GikoNaviInstallFolder=" & Folder & vbCrLf & "ConfirmAbone=" & Confirm & vbCrLf)
    End Sub

    Public Function ReadSetting() As String
        Return File.ReadAllText(Setting)
    End Function

    Public Sub DeleteSetting()
        File.Delete(Setting)
    End Sub

    ''' <summary>Starts the program's main window the way the start does: its Load reads the settings.</summary>
    Public Function Show() As frmMain
        Main = New frmMain
        Clock.Start()
        Main.Show()
        Application.DoEvents()
        Return Main
    End Function

    ''' <summary>Picks a board and then, when given, a thread, through their combo boxes.</summary>
    Public Sub Pick(ByVal Board As String, Optional ByVal Thread As String = Nothing)
        Main.cboBoard.SelectedIndex = Main.cboBoard.Items.IndexOf(Board)
        If Thread IsNot Nothing Then Main.cboThread.SelectedIndex = Main.cboThread.Items.IndexOf(Thread)
    End Sub

    ''' <summary>Queues the answer to a MsgBox: its text is kept in Messages and the button clicked.</summary>
    Public Sub AnswerMsgBox(ByVal Result As DialogResult)
        Answers.Enqueue(Sub(f)
                            Messages.Add(MessageOf(f))
                            f.DialogResult = Result
                        End Sub)
    End Sub

    ''' <summary>The text of a MsgBox: Mono's message box keeps it in a field of its own.</summary>
    Private Function MessageOf(ByVal Dialog As Form) As String
        Dim Field = Dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(Field Is Nothing, "", CStr(Field.GetValue(Dialog)))
    End Function

    Private Sub Clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Clock.Tick
        Dim Dialog As Form = Nothing
        For Each f As Form In Application.OpenForms
            If f IsNot Main AndAlso f.Visible AndAlso Not Answered.Contains(f) Then Dialog = f
        Next
        If Dialog Is Nothing Then Return
        Answered.Add(Dialog)
        If Answers.Count > 0 Then
            ' Run from the window's messages, not inside Tick, so that the timer goes on answering
            ' a window that the answer itself opens.
            Dim Answer = Answers.Dequeue()
            Dialog.BeginInvoke(Sub()
                                   Try
                                       Answer(Dialog)
                                   Catch ex As Exception
                                       Failure = If(Failure, ex)
                                       Dialog.Close()
                                   End Try
                               End Sub)
        Else
            ' A window that no answer waits for is noted and closed, so that the test fails, not hangs.
            Messages.Add("unexpected: " & Dialog.Text & " " & MessageOf(Dialog))
            Dialog.Close()
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Watchdog.Dispose()
        Clock.Stop()
        If Main IsNot Nothing Then Main.Close()
        If OldSetting Is Nothing Then File.Delete(Setting) Else File.WriteAllBytes(Setting, OldSetting)
        Directory.Delete(Install, True)
        If Failure IsNot Nothing Then Throw New Exception("An answer to a window failed.", Failure)
    End Sub
End Class
