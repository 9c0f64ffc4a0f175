Partial Class frmSetting
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents chkConfirm As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnRefer As System.Windows.Forms.Button
    Friend WithEvents txtGikoNaviInstallFolder As System.Windows.Forms.TextBox
    Friend WithEvents lblGikoNaviInstallFolder As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblGikoNaviInstallFolder = New System.Windows.Forms.Label
        Me.chkConfirm = New System.Windows.Forms.CheckBox
        Me.txtGikoNaviInstallFolder = New System.Windows.Forms.TextBox
        Me.btnRefer = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblGikoNaviInstallFolder
        '
        Me.lblGikoNaviInstallFolder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblGikoNaviInstallFolder.Location = New System.Drawing.Point(8, 12)
        Me.lblGikoNaviInstallFolder.Name = "lblGikoNaviInstallFolder"
        Me.lblGikoNaviInstallFolder.Size = New System.Drawing.Size(152, 16)
        Me.lblGikoNaviInstallFolder.TabIndex = 0
        Me.lblGikoNaviInstallFolder.Text = "ギコナビのインストールフォルダ:"
        '
        'chkConfirm
        '
        Me.chkConfirm.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkConfirm.Location = New System.Drawing.Point(8, 40)
        Me.chkConfirm.Name = "chkConfirm"
        Me.chkConfirm.Size = New System.Drawing.Size(152, 16)
        Me.chkConfirm.TabIndex = 1
        Me.chkConfirm.Text = "あぼーん時に確認する(&C)"
        '
        'txtGikoNaviInstallFolder
        '
        Me.txtGikoNaviInstallFolder.Location = New System.Drawing.Point(160, 8)
        Me.txtGikoNaviInstallFolder.Name = "txtGikoNaviInstallFolder"
        Me.txtGikoNaviInstallFolder.Size = New System.Drawing.Size(248, 19)
        Me.txtGikoNaviInstallFolder.TabIndex = 2
        Me.txtGikoNaviInstallFolder.Text = ""
        '
        'btnRefer
        '
        Me.btnRefer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRefer.Location = New System.Drawing.Point(416, 8)
        Me.btnRefer.Name = "btnRefer"
        Me.btnRefer.Size = New System.Drawing.Size(80, 21)
        Me.btnRefer.TabIndex = 3
        Me.btnRefer.Text = "参照(&R)..."
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(400, 64)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 21)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "キャンセル"
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(296, 64)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 21)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        '
        'frmSetting
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(506, 96)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOK, Me.btnCancel, Me.btnRefer, Me.txtGikoNaviInstallFolder, Me.chkConfirm, Me.lblGikoNaviInstallFolder})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetting"
        Me.Text = "設定"
        Me.ResumeLayout(False)

    End Sub

End Class
