''' <summary>
''' Small dialog that collects an NG word and which post fields it applies to. Load clears NgWord
''' and CheckItem. OK copies the text box into NgWord, ORs one bit per checked box into CheckItem,
''' then closes. The caller reads both public fields after the form closes.
''' </summary>
Public Class frmNgWordAbone
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub

#End Region

    Public NgWord As String
    Public CheckItem As Integer
    ''' <summary>
    ''' These are bit flags. Checking name and body, for example, gives CheckItem = 1 Or 4 = 5.
    ''' </summary>
    Public Const CheckName As Integer = 1
    Public Const CheckMail As Integer = 2
    Public Const CheckBody As Integer = 4

    Private Sub frmNgWordAbone_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '初期化
        NgWord = ""
        CheckItem = 0

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        NgWord = txtNgWord.Text
        If chkName.Checked = True Then
            CheckItem = CheckItem Or CheckName
        End If
        If chkMail.Checked = True Then
            CheckItem = CheckItem Or CheckMail
        End If
        If chkBody.Checked = True Then
            CheckItem = CheckItem Or CheckBody
        End If
        Me.Close()

    End Sub

    ''' <summary>
    ''' Cancel leaves NgWord as "" and CheckItem as 0, the values set on Load.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
