''' <summary>
''' Tests blanking by NG word: the helper queues the answer for frmNgWordAbone, which types the word
''' and ticks the fields to search, then clicks the menu item. File.ReadAllLines gives no trailing
''' empty entry, so the expected arrays hold just the four posts.
''' </summary>
Public Class NgWordTests

    Private Sub NgWordAbone(ByVal g As Giko, ByVal Word As String, ByVal Name As Boolean, ByVal Mail As Boolean, ByVal Body As Boolean, Optional ByVal Confirm As Boolean = False)
        g.Answers.Enqueue(Sub(f)
                              With DirectCast(f, frmNgWordAbone)
                                  .txtNgWord.Text = Word
                                  .chkName.Checked = Name
                                  .chkMail.Checked = Mail
                                  .chkBody.Checked = Body
                                  .btnOK.PerformClick()
                              End With
                          End Sub)
        ' Answers are taken in the order windows appear: the word dialog first, then the question.
        If Confirm Then g.AnswerMsgBox(DialogResult.Yes)
        g.Main.mnuNgWordAbone.PerformClick()
    End Sub

    <Fact>
    Public Sub BlanksEveryPostWhoseTickedFieldHoldsTheWordAfterOneQuestion()
        Using g As New Giko(Confirm:=1)
            g.Show()
            g.Pick("ニュース速報", "テストスレ")
            NgWordAbone(g, "番目", False, False, True, Confirm:=True)
            ' 番目 is in every body, so all four posts are blanked, post 1 keeping the title;
            ' Assert.Single shows one question for the whole run.
            Assert.Equal({Giko.Blank & "テストスレ", Giko.Blank, Giko.Blank, Giko.Blank}, File.ReadAllLines(g.Dat()))
            Assert.Single(g.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AWordOnlyInAnUntickedFieldOrAnEmptyWordLeavesThePosts()
        Using g As New Giko
            g.Show()
            g.Pick("ニュース速報", "テストスレ")
            ' 二番目 is only in post 2's body, and the body is unticked.
            NgWordAbone(g, "二番目", True, True, False)
            Assert.Equal(Giko.Posts, File.ReadAllLines(g.Dat()))
            NgWordAbone(g, "", True, True, True)
            Assert.Equal(Giko.Posts, File.ReadAllLines(g.Dat()))
            ' NG is in post 2's body and post 3's name; only the name is ticked, so only post 3 is
            ' blanked.
            NgWordAbone(g, "NG", True, False, False)
            Assert.Equal({Giko.Posts(0), Giko.Posts(1), Giko.Blank, Giko.Posts(3)}, File.ReadAllLines(g.Dat()))
        End Using
    End Sub
End Class
