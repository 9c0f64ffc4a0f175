''' <summary>
''' Tests what the main window shows at start from the Board.2ch and gikoNavi.ini that Giko writes.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub ListsEachCategoryAndItsBoardsInFileOrder()
        Using g As New Giko
            Dim Main = g.Show()
            Assert.Empty(g.Messages)
            ' Each category line gets fifteen dashes before its name, and boards follow in file
            ' order.
            Assert.Equal(New Object() {"---------------ニュース", "ニュース速報", "国際", "---------------PC", "技術"}, Main.cboBoard.Items.Cast(Of Object)().ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub WithoutLogFolderInGikoNaviIniTakesLogUnderTheInstallFolder()
        ' With no LogFolder entry, the dat files sit in Install\log and both threads are still
        ' found.
        Using g As New Giko(LogFolder:=False)
            g.Show()
            g.Pick("ニュース速報")
            Assert.Empty(g.Messages)
            Assert.Equal(2, g.Main.cboThread.Items.Count)
        End Using
    End Sub
End Class
