Partial Class frmRangeAbone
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
        Me.lblStartResponse = New System.Windows.Forms.Label
        Me.nudStartResponse = New System.Windows.Forms.NumericUpDown
        Me.lblEndResponse = New System.Windows.Forms.Label
        Me.nudEndResponse = New System.Windows.Forms.NumericUpDown
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        CType(Me.nudStartResponse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEndResponse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblStartResponse
        '
        Me.lblStartResponse.Location = New System.Drawing.Point(8, 12)
        Me.lblStartResponse.Name = "lblStartResponse"
        Me.lblStartResponse.Size = New System.Drawing.Size(80, 16)
        Me.lblStartResponse.TabIndex = 0
        Me.lblStartResponse.Text = "開始レス番号:"
        '
        'nudStartResponse
        '
        Me.nudStartResponse.Location = New System.Drawing.Point(88, 8)
        Me.nudStartResponse.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudStartResponse.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudStartResponse.Name = "nudStartResponse"
        Me.nudStartResponse.Size = New System.Drawing.Size(64, 19)
        Me.nudStartResponse.TabIndex = 1
        '
        'lblEndResponse
        '
        Me.lblEndResponse.Location = New System.Drawing.Point(8, 44)
        Me.lblEndResponse.Name = "lblEndResponse"
        Me.lblEndResponse.Size = New System.Drawing.Size(80, 16)
        Me.lblEndResponse.TabIndex = 2
        Me.lblEndResponse.Text = "終了レス番号:"
        '
        'nudEndResponse
        '
        Me.nudEndResponse.Location = New System.Drawing.Point(88, 40)
        Me.nudEndResponse.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudEndResponse.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudEndResponse.Name = "nudEndResponse"
        Me.nudEndResponse.Size = New System.Drawing.Size(64, 19)
        Me.nudEndResponse.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(176, 72)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 21)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "キャンセル"
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(80, 72)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 21)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        '
        'frmRangeAbone
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(272, 102)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOK, Me.btnCancel, Me.nudEndResponse, Me.lblEndResponse, Me.nudStartResponse, Me.lblStartResponse})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRangeAbone"
        Me.ShowInTaskbar = False
        Me.Text = "連番あぼーん"
        CType(Me.nudStartResponse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEndResponse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblStartResponse As System.Windows.Forms.Label
    Friend WithEvents nudStartResponse As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblEndResponse As System.Windows.Forms.Label
    Friend WithEvents nudEndResponse As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
