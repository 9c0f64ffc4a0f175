Public Class MainWindowTests
    Private Const Blank As String = "あぼーん<>あぼーん<>あぼーん<>あぼーん<>"
    Private ReadOnly Posts() As String = {"名無し<>sage<>2024/01/01<> 一番目<b>太字</b><br>&gt;&gt;1 &lt;引用&gt; <>テストスレ",
        "太郎<>age<>2024/01/02<> 二番目 NG <>", "花子NG<>sage<>2024/01/03<> 三番目 <>", "次郎<>sage<>2024/01/04<> 四番目 <>", ""}

    Private Function Lines(ByVal g As Giko) As String()
        Return File.ReadAllText(g.Dat()).Split({vbCrLf}, StringSplitOptions.None)
    End Function

    <Fact>
    Public Sub PickingABoardListsTheTitleOfEachDatFile()
        Using g As New Giko
            g.Show()
            g.Pick("ニュース速報")
            Assert.Equal({"テストスレ", "二つ目のスレ"}, g.Main.cboThread.Items.Cast(Of String)().OrderBy(Function(t) t, StringComparer.Ordinal))
        End Using
    End Sub

    <Fact>
    Public Sub PickingAThreadShowsPost1()
        Using g As New Giko
            g.Show()
            g.Pick("ニュース速報", "テストスレ")
            Assert.Equal(4, g.Main.nudResponseNumber.Maximum)
            Assert.Equal("名無し", g.Main.lblName.Text)
            Assert.Equal(" 一番目太字" & vbCrLf & ">>1 <引用> ", g.Main.lblBody.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ChangingThePostNumberShowsThatPost()
        Using g As New Giko
            g.Show()
            g.Pick("ニュース速報", "テストスレ")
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
            Assert.Equal({Posts(0), Blank, Posts(2), Posts(3), ""}, Lines(g))
            Assert.Equal("あぼーん", g.Main.lblName.Text)
            Assert.Empty(g.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub TheMenuItemBlanksPost1AndKeepsTheThreadTitle()
        Using g As New Giko
            g.Show()
            g.Pick("ニュース速報", "テストスレ")
            g.Main.mnuExecuteAbone.PerformClick()
            Assert.Equal({Blank & "テストスレ", Posts(1), Posts(2), Posts(3), ""}, Lines(g))
        End Using
    End Sub

    <Fact>
    Public Sub WithConfirmAboneTheQuestionComesFirstAndNoLeavesTheFile()
        Using g As New Giko(Confirm:=1)
            g.Show()
            g.Pick("ニュース速報", "テストスレ")
            g.Main.nudResponseNumber.Value = 4
            g.AnswerMsgBox(DialogResult.No)
            g.Main.btnExecuteAbone.PerformClick()
            Assert.Equal(Posts, Lines(g))
            g.AnswerMsgBox(DialogResult.Yes)
            g.Main.btnExecuteAbone.PerformClick()
            Assert.Equal({Posts(0), Posts(1), Posts(2), Blank, ""}, Lines(g))
            Assert.Equal({"この操作は元に戻せません。実行しますか？", "この操作は元に戻せません。実行しますか？"}, g.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub RangeAboneBlanksTheRangeUpToTheLastPostAndCancelDoesNothing()
        Using g As New Giko
            g.Show()
            g.Pick("ニュース速報", "テストスレ")
            g.Answers.Enqueue(Sub(f) DirectCast(f, frmRangeAbone).btnCancel.PerformClick())
            g.Main.mnuRangeAbone.PerformClick()
            Assert.Equal(Posts, Lines(g))
            g.Answers.Enqueue(Sub(f)
                                  With DirectCast(f, frmRangeAbone)
                                      .nudStartResponse.Value = 2
                                      .nudEndResponse.Value = 9
                                      .btnOK.PerformClick()
                                  End With
                              End Sub)
            g.Main.mnuRangeAbone.PerformClick()
            Assert.Equal({Posts(0), Blank, Blank, Blank, ""}, Lines(g))
            Assert.Empty(g.Messages)
        End Using
    End Sub
End Class
