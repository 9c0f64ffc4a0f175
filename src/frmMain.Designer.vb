Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents lblBoard As System.Windows.Forms.Label
    Friend WithEvents cboBoard As System.Windows.Forms.ComboBox
    Friend WithEvents lblThread As System.Windows.Forms.Label
    Friend WithEvents cboThread As System.Windows.Forms.ComboBox
    Friend WithEvents lblResponseNumber As System.Windows.Forms.Label
    Friend WithEvents nudResponseNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents mnuNgWordAbone As System.Windows.Forms.MenuItem
    Friend WithEvents lblBody As System.Windows.Forms.Label
    Friend WithEvents btnExecuteAbone As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblBoard = New System.Windows.Forms.Label
        Me.cboBoard = New System.Windows.Forms.ComboBox
        Me.lblThread = New System.Windows.Forms.Label
        Me.cboThread = New System.Windows.Forms.ComboBox
        Me.lblResponseNumber = New System.Windows.Forms.Label
        Me.nudResponseNumber = New System.Windows.Forms.NumericUpDown
        Me.lblName = New System.Windows.Forms.Label
        Me.lblBody = New System.Windows.Forms.Label
        Me.btnExecuteAbone = New System.Windows.Forms.Button
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuAbone = New System.Windows.Forms.MenuItem
        Me.mnuExecuteAbone = New System.Windows.Forms.MenuItem
        Me.mnuRangeAbone = New System.Windows.Forms.MenuItem
        Me.mnuNgWordAbone = New System.Windows.Forms.MenuItem
        Me.mnuOption = New System.Windows.Forms.MenuItem
        Me.mnuSetting = New System.Windows.Forms.MenuItem
        CType(Me.nudResponseNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBoard
        '
        Me.lblBoard.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBoard.Location = New System.Drawing.Point(8, 12)
        Me.lblBoard.Name = "lblBoard"
        Me.lblBoard.Size = New System.Drawing.Size(24, 16)
        Me.lblBoard.TabIndex = 0
        Me.lblBoard.Text = "板:"
        '
        'cboBoard
        '
        Me.cboBoard.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBoard.Location = New System.Drawing.Point(72, 8)
        Me.cboBoard.Name = "cboBoard"
        Me.cboBoard.Size = New System.Drawing.Size(176, 20)
        Me.cboBoard.TabIndex = 1
        '
        'lblThread
        '
        Me.lblThread.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblThread.Location = New System.Drawing.Point(8, 44)
        Me.lblThread.Name = "lblThread"
        Me.lblThread.Size = New System.Drawing.Size(32, 16)
        Me.lblThread.TabIndex = 2
        Me.lblThread.Text = "スレ:"
        '
        'cboThread
        '
        Me.cboThread.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboThread.Location = New System.Drawing.Point(72, 40)
        Me.cboThread.Name = "cboThread"
        Me.cboThread.Size = New System.Drawing.Size(368, 20)
        Me.cboThread.TabIndex = 3
        '
        'lblResponseNumber
        '
        Me.lblResponseNumber.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblResponseNumber.Location = New System.Drawing.Point(8, 76)
        Me.lblResponseNumber.Name = "lblResponseNumber"
        Me.lblResponseNumber.Size = New System.Drawing.Size(56, 16)
        Me.lblResponseNumber.TabIndex = 4
        Me.lblResponseNumber.Text = "レス番号:"
        '
        'nudResponseNumber
        '
        Me.nudResponseNumber.Location = New System.Drawing.Point(72, 72)
        Me.nudResponseNumber.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudResponseNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudResponseNumber.Name = "nudResponseNumber"
        Me.nudResponseNumber.Size = New System.Drawing.Size(56, 19)
        Me.nudResponseNumber.TabIndex = 6
        Me.nudResponseNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudResponseNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblName
        '
        Me.lblName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblName.Location = New System.Drawing.Point(8, 104)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(432, 16)
        Me.lblName.TabIndex = 7
        Me.lblName.UseMnemonic = False
        '
        'lblBody
        '
        Me.lblBody.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBody.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBody.Location = New System.Drawing.Point(8, 128)
        Me.lblBody.Name = "lblBody"
        Me.lblBody.Size = New System.Drawing.Size(432, 216)
        Me.lblBody.TabIndex = 8
        Me.lblBody.UseMnemonic = False
        '
        'btnExecuteAbone
        '
        Me.btnExecuteAbone.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnExecuteAbone.Location = New System.Drawing.Point(168, 72)
        Me.btnExecuteAbone.Name = "btnExecuteAbone"
        Me.btnExecuteAbone.Size = New System.Drawing.Size(144, 21)
        Me.btnExecuteAbone.TabIndex = 9
        Me.btnExecuteAbone.Text = "このレスをあぼーん"
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuAbone, Me.mnuOption})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuExit})
        Me.mnuFile.Text = "ファイル(&F)"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 0
        Me.mnuExit.Text = "終了(&X)"
        '
        'mnuAbone
        '
        Me.mnuAbone.Index = 1
        Me.mnuAbone.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuExecuteAbone, Me.mnuRangeAbone, Me.mnuNgWordAbone})
        Me.mnuAbone.Text = "あぼーん(&A)"
        '
        'mnuExecuteAbone
        '
        Me.mnuExecuteAbone.Index = 0
        Me.mnuExecuteAbone.Text = "このレスをあぼーん(&T)"
        '
        'mnuRangeAbone
        '
        Me.mnuRangeAbone.Index = 1
        Me.mnuRangeAbone.Text = "連番あぼーん(&R)"
        '
        'mnuNgWordAbone
        '
        Me.mnuNgWordAbone.Index = 2
        Me.mnuNgWordAbone.Text = "NG ワードあぼーん(&N)"
        '
        'mnuOption
        '
        Me.mnuOption.Index = 2
        Me.mnuOption.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSetting})
        Me.mnuOption.Text = "オプション(&O)"
        '
        'mnuSetting
        '
        Me.mnuSetting.Index = 0
        Me.mnuSetting.Text = "設定(&S)"
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(456, 350)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnExecuteAbone, Me.lblBody, Me.lblName, Me.nudResponseNumber, Me.lblResponseNumber, Me.cboThread, Me.lblThread, Me.cboBoard, Me.lblBoard})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Menu = Me.mnuMain
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.Text = "ローカルあぼーん"
        CType(Me.nudResponseNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents mnuRangeAbone As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExecuteAbone As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOption As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSetting As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbone As System.Windows.Forms.MenuItem
End Class
