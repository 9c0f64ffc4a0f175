Public Class frmRangeAbone
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New(ByVal Response As Integer)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        nudStartResponse.Value = Response
        nudEndResponse.Value = Response
    End Sub

#End Region

    ''' <summary>
    ''' Post numbers counted from 1. Only OK sets them, so after Cancel or closing the window
    ''' StartResponse is 0.
    ''' </summary>
    Public StartResponse As Integer
    Public EndResponse As Integer

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        StartResponse = nudStartResponse.Value
        EndResponse = nudEndResponse.Value
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
