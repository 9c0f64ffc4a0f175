''' <summary>
''' Collects an install folder path and a confirmation flag: the constructor's values fill the
''' controls on load, and the public fields change only when OK is pressed with an existing folder.
''' Callers read the fields after the form closes, and Cancel or any other close leaves the
''' constructor's values in place.
''' </summary>
Public Class frmSetting

    Public Sub New(ByVal InstallFolder As String, ByVal Confirm As Boolean)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加
        m_GikoNaviInstallFolder = InstallFolder
        m_Confirm = Confirm
    End Sub

    Public m_GikoNaviInstallFolder As String
    Public m_Confirm As Boolean

    Private Sub btnRefer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefer.Click
        Dim FolderDialog As New CCommonDialog(Me.Handle.ToInt32, True, "フォルダ参照", "", "")
        Dim FolderPath As String = FolderDialog.FolderDialog(Me.Handle.ToInt32)
        ' An empty path from the dialog leaves the text box unchanged.
        If FolderPath <> "" Then
            txtGikoNaviInstallFolder.Text = FolderPath
        End If
    End Sub

    Private Sub frmSetting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load runs after the constructor has stored both values.
        txtGikoNaviInstallFolder.Text = m_GikoNaviInstallFolder
        chkConfirm.Checked = m_Confirm
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' When no folder has this path the dialog stays open and both fields keep their values.
        If Not System.IO.Directory.Exists(txtGikoNaviInstallFolder.Text) Then
            MsgBox("[ギコナビのインストールフォルダ] フィールドで指定されたフォルダは存在しません。" & vbNewLine & "パス名が正しいか確認してください。" _
                 , MsgBoxStyle.Exclamation, "ローカルあぼーん")
            Exit Sub
        End If

        ' This is reached only after the existence check passes.
        m_GikoNaviInstallFolder = txtGikoNaviInstallFolder.Text
        m_Confirm = chkConfirm.Checked

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without touching the fields.
        Me.Close()
    End Sub

End Class
