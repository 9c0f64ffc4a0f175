Partial Class frmNgWordAbone
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblNgWord = New System.Windows.Forms.Label
        Me.txtNgWord = New System.Windows.Forms.TextBox
        Me.chkName = New System.Windows.Forms.CheckBox
        Me.chkMail = New System.Windows.Forms.CheckBox
        Me.chkBody = New System.Windows.Forms.CheckBox
        Me.gpbCheck = New System.Windows.Forms.GroupBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.gpbCheck.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblNgWord
        '
        Me.lblNgWord.Location = New System.Drawing.Point(8, 12)
        Me.lblNgWord.Name = "lblNgWord"
        Me.lblNgWord.Size = New System.Drawing.Size(64, 16)
        Me.lblNgWord.TabIndex = 0
        Me.lblNgWord.Text = "NG ワード:"
        '
        'txtNgWord
        '
        Me.txtNgWord.Location = New System.Drawing.Point(72, 8)
        Me.txtNgWord.Name = "txtNgWord"
        Me.txtNgWord.Size = New System.Drawing.Size(184, 19)
        Me.txtNgWord.TabIndex = 1
        Me.txtNgWord.Text = ""
        '
        'chkName
        '
        Me.chkName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkName.Location = New System.Drawing.Point(16, 24)
        Me.chkName.Name = "chkName"
        Me.chkName.Size = New System.Drawing.Size(56, 16)
        Me.chkName.TabIndex = 2
        Me.chkName.Text = "名前"
        '
        'chkMail
        '
        Me.chkMail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkMail.Location = New System.Drawing.Point(88, 24)
        Me.chkMail.Name = "chkMail"
        Me.chkMail.Size = New System.Drawing.Size(80, 16)
        Me.chkMail.TabIndex = 3
        Me.chkMail.Text = "メール欄"
        '
        'chkBody
        '
        Me.chkBody.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkBody.Location = New System.Drawing.Point(168, 24)
        Me.chkBody.Name = "chkBody"
        Me.chkBody.Size = New System.Drawing.Size(56, 16)
        Me.chkBody.TabIndex = 5
        Me.chkBody.Text = "本文"
        '
        'gpbCheck
        '
        Me.gpbCheck.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkMail, Me.chkBody, Me.chkName})
        Me.gpbCheck.Location = New System.Drawing.Point(8, 40)
        Me.gpbCheck.Name = "gpbCheck"
        Me.gpbCheck.Size = New System.Drawing.Size(256, 56)
        Me.gpbCheck.TabIndex = 6
        Me.gpbCheck.TabStop = False
        Me.gpbCheck.Text = "チェック項目"
        '
        'btnCancel
        '
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(176, 104)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 21)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "キャンセル"
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(80, 104)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 21)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "OK"
        '
        'frmNgWordAbone
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(272, 134)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOK, Me.btnCancel, Me.gpbCheck, Me.txtNgWord, Me.lblNgWord})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNgWordAbone"
        Me.ShowInTaskbar = False
        Me.Text = "NG ワードあぼーん"
        Me.gpbCheck.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkBody As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblNgWord As System.Windows.Forms.Label
    Friend WithEvents txtNgWord As System.Windows.Forms.TextBox
    Friend WithEvents chkName As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents chkMail As System.Windows.Forms.CheckBox
    Friend WithEvents gpbCheck As System.Windows.Forms.GroupBox
End Class
