''' <summary>
''' Each test builds a fresh Giko install, shows the main window, picks the board ニュース速報 and its
''' thread テストスレ, then works the window's controls and checks the .dat file and the labels. A modal
''' window is answered by an action queued before the click that opens it, because that click blocks
''' until the fixture's timer answers. Messages collects every MsgBox text and every unasked window,
''' so Assert.Empty(g.Messages) shows that no question came up.
''' </summary>
Public Class MainWindowTests
    Private ReadOnly Posts() As String = Giko.Posts

    ''' <summary>The lines of the .dat file: each ends with vbCrLf, so the last is empty.</summary>
    Private Function Lines(ByVal g As Giko) As String()
        Return File.ReadAllText(g.Dat()).Split({vbCrLf}, StringSplitOptions.None)
    End Function

    <Fact>
    Public Sub PickingABoardListsTheTitleOfEachDatFile()
        Using g As New Giko
            g.Show()
            g.Pick("ニュース速報")
            ' The titles are sorted ordinally first, so the order the window lists them in does
            ' not matter; Folder.idx in the same folder must not add an entry.
            Assert.Equal({"テストスレ", "二つ目のスレ"}, g.Main.cboThread.Items.Cast(Of String)().OrderBy(Function(t) t, StringComparer.Ordinal))
        End Using
    End Sub

    <Fact>
    Public Sub PickingAThreadShowsPost1()
        Using g As New Giko
            g.Show()
            g.Pick("ニュース速報", "テストスレ")
            ' The maximum is the four posts of Posts.
            Assert.Equal(4, g.Main.nudResponseNumber.Maximum)
            Assert.Equal("名無し", g.Main.lblName.Text)
            ' Traced from Posts(0): the <b> tags are dropped, <br> becomes vbCrLf, &gt; and &lt;
            ' become > and <, and the leading and trailing spaces stay.
            Assert.Equal(" 一番目太字" & vbCrLf & ">>1 <引用> ", g.Main.lblBody.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ChangingThePostNumberShowsThatPost()
        Using g As New Giko
            g.Show()
            g.Pick("ニュース速報", "テストスレ")
            ' Post 3 is Posts(2), so the number counts from 1.
            g.Main.nudResponseNumber.Value = 3
            Assert.Equal("花子NG", g.Main.lblName.Text)
            Assert.Equal(" 三番目 ", g.Main.lblBody.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TheButtonBlanksTheChosenPostAndKeepsTheOthers()
        Using g As New Giko
            g.Show()
            g.Pick("ニュース速報", "テストスレ")
            g.Main.nudResponseNumber.Value = 2
            g.Main.btnExecuteAbone.PerformClick()
            ' Only post 1 carries the title, so post 2 becomes Blank alone, and the other lines
            ' stay byte for byte.
            Assert.Equal({Posts(0), Giko.Blank, Posts(2), Posts(3), ""}, Lines(g))
            Assert.Equal("あぼーん", g.Main.lblName.Text)
            ' Confirm defaults to 0, so no question is asked.
            Assert.Empty(g.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub TheMenuItemBlanksPost1AndKeepsTheThreadTitle()
        Using g As New Giko
            g.Show()
            g.Pick("ニュース速報", "テストスレ")
            ' Picking the thread leaves the post number at 1, so the menu item blanks post 1, and
            ' Blank is followed by the title.
            g.Main.mnuExecuteAbone.PerformClick()
            Assert.Equal({Giko.Blank & "テストスレ", Posts(1), Posts(2), Posts(3), ""}, Lines(g))
        End Using
    End Sub

    <Fact>
    Public Sub WithConfirmAboneTheQuestionComesFirstAndNoLeavesTheFile()
        Using g As New Giko(Confirm:=1)
            g.Show()
            g.Pick("ニュース速報", "テストスレ")
            g.Main.nudResponseNumber.Value = 4
            ' No leaves the file as it was; the Yes queued next lets the same click blank post 4,
            ' and each click asks once.
            g.AnswerMsgBox(DialogResult.No)
            g.Main.btnExecuteAbone.PerformClick()
            Assert.Equal(Posts.Concat({""}), Lines(g))
            g.AnswerMsgBox(DialogResult.Yes)
            g.Main.btnExecuteAbone.PerformClick()
            Assert.Equal({Posts(0), Posts(1), Posts(2), Giko.Blank, ""}, Lines(g))
            Assert.Equal({"この操作は元に戻せません。実行しますか？", "この操作は元に戻せません。実行しますか？"}, g.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub RangeAboneBlanksTheRangeUpToTheLastPostAndCancelDoesNothing()
        Using g As New Giko
            g.Show()
            g.Pick("ニュース速報", "テストスレ")
            ' Cancel leaves StartResponse at 0, and nothing is blanked.
            g.Answers.Enqueue(Sub(f) DirectCast(f, frmRangeAbone).btnCancel.PerformClick())
            g.Main.mnuRangeAbone.PerformClick()
            Assert.Equal(Posts.Concat({""}), Lines(g))
            g.Answers.Enqueue(Sub(f)
                                  With DirectCast(f, frmRangeAbone)
                                      .nudStartResponse.Value = 2
                                      ' The end is past the last post: posts 2 to 4 are blanked
                                      ' and the file still holds four posts.
                                      .nudEndResponse.Value = 9
                                      .btnOK.PerformClick()
                                  End With
                              End Sub)
            g.Main.mnuRangeAbone.PerformClick()
            Assert.Equal({Posts(0), Giko.Blank, Giko.Blank, Giko.Blank, ""}, Lines(g))
            Assert.Empty(g.Messages)
        End Using
    End Sub
End Class
