<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.menuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuFileNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuFileOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuFileSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuFileSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuFilePrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSetupLinkCUI = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSetupPort = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSetupSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.menuSetupFactory = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSetupUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSetupPID = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSetupCalb = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.statusInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.statusSpring = New System.Windows.Forms.ToolStripStatusLabel()
        Me.statusProduct = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnSW1 = New System.Windows.Forms.Button()
        Me.btnSW2 = New System.Windows.Forms.Button()
        Me.btnSW3 = New System.Windows.Forms.Button()
        Me.dgv = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnSW23 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.picLcd = New MC30_MEASURE.InterpolatedPictureBox()
        Me.btnTrim = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.picLcd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFile, Me.menuSetup})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(620, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'menuFile
        '
        Me.menuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFileNew, Me.menuFileOpen, Me.menuFileSave, Me.menuFileSaveAs, Me.ToolStripSeparator2, Me.menuFilePrint, Me.ToolStripSeparator1, Me.menuFileExit})
        Me.menuFile.Name = "menuFile"
        Me.menuFile.Size = New System.Drawing.Size(53, 20)
        Me.menuFile.Text = "ファイル"
        '
        'menuFileNew
        '
        Me.menuFileNew.Name = "menuFileNew"
        Me.menuFileNew.Size = New System.Drawing.Size(161, 22)
        Me.menuFileNew.Text = "新規作成"
        '
        'menuFileOpen
        '
        Me.menuFileOpen.Name = "menuFileOpen"
        Me.menuFileOpen.Size = New System.Drawing.Size(161, 22)
        Me.menuFileOpen.Text = "開く"
        '
        'menuFileSave
        '
        Me.menuFileSave.Name = "menuFileSave"
        Me.menuFileSave.Size = New System.Drawing.Size(161, 22)
        Me.menuFileSave.Text = "上書き保存"
        '
        'menuFileSaveAs
        '
        Me.menuFileSaveAs.Name = "menuFileSaveAs"
        Me.menuFileSaveAs.Size = New System.Drawing.Size(161, 22)
        Me.menuFileSaveAs.Text = "名前を付けて保存"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(158, 6)
        '
        'menuFilePrint
        '
        Me.menuFilePrint.Name = "menuFilePrint"
        Me.menuFilePrint.Size = New System.Drawing.Size(161, 22)
        Me.menuFilePrint.Text = "印刷"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(158, 6)
        '
        'menuFileExit
        '
        Me.menuFileExit.Name = "menuFileExit"
        Me.menuFileExit.Size = New System.Drawing.Size(161, 22)
        Me.menuFileExit.Text = "終了"
        '
        'menuSetup
        '
        Me.menuSetup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuSetupLinkCUI, Me.menuSetupPort, Me.menuSetupSeparator, Me.menuSetupFactory, Me.menuSetupUser, Me.menuSetupPID, Me.menuSetupCalb})
        Me.menuSetup.Name = "menuSetup"
        Me.menuSetup.Size = New System.Drawing.Size(43, 20)
        Me.menuSetup.Text = "設定"
        '
        'menuSetupLinkCUI
        '
        Me.menuSetupLinkCUI.Checked = True
        Me.menuSetupLinkCUI.CheckState = System.Windows.Forms.CheckState.Checked
        Me.menuSetupLinkCUI.Name = "menuSetupLinkCUI"
        Me.menuSetupLinkCUI.Size = New System.Drawing.Size(167, 22)
        Me.menuSetupLinkCUI.Text = "接続時に本体操作"
        '
        'menuSetupPort
        '
        Me.menuSetupPort.Name = "menuSetupPort"
        Me.menuSetupPort.Size = New System.Drawing.Size(167, 22)
        Me.menuSetupPort.Text = "COMポート"
        '
        'menuSetupSeparator
        '
        Me.menuSetupSeparator.Name = "menuSetupSeparator"
        Me.menuSetupSeparator.Size = New System.Drawing.Size(164, 6)
        Me.menuSetupSeparator.Visible = False
        '
        'menuSetupFactory
        '
        Me.menuSetupFactory.Name = "menuSetupFactory"
        Me.menuSetupFactory.Size = New System.Drawing.Size(167, 22)
        Me.menuSetupFactory.Text = "出荷設定"
        Me.menuSetupFactory.Visible = False
        '
        'menuSetupUser
        '
        Me.menuSetupUser.Name = "menuSetupUser"
        Me.menuSetupUser.Size = New System.Drawing.Size(167, 22)
        Me.menuSetupUser.Text = "ユーザー設定"
        '
        'menuSetupPID
        '
        Me.menuSetupPID.Name = "menuSetupPID"
        Me.menuSetupPID.Size = New System.Drawing.Size(167, 22)
        Me.menuSetupPID.Text = "PID制御"
        Me.menuSetupPID.Visible = False
        '
        'menuSetupCalb
        '
        Me.menuSetupCalb.Name = "menuSetupCalb"
        Me.menuSetupCalb.Size = New System.Drawing.Size(167, 22)
        Me.menuSetupCalb.Text = "校正値"
        Me.menuSetupCalb.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.statusInfo, Me.statusSpring, Me.statusProduct})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 340)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(620, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'statusInfo
        '
        Me.statusInfo.Name = "statusInfo"
        Me.statusInfo.Size = New System.Drawing.Size(0, 17)
        '
        'statusSpring
        '
        Me.statusSpring.Name = "statusSpring"
        Me.statusSpring.Size = New System.Drawing.Size(537, 17)
        Me.statusSpring.Spring = True
        '
        'statusProduct
        '
        Me.statusProduct.Enabled = False
        Me.statusProduct.Name = "statusProduct"
        Me.statusProduct.Size = New System.Drawing.Size(37, 17)
        Me.statusProduct.Text = "(V1.0)"
        '
        'btnSW1
        '
        Me.btnSW1.Location = New System.Drawing.Point(12, 88)
        Me.btnSW1.Name = "btnSW1"
        Me.btnSW1.Size = New System.Drawing.Size(75, 45)
        Me.btnSW1.TabIndex = 3
        Me.btnSW1.Text = "●Enter"
        Me.btnSW1.UseVisualStyleBackColor = True
        '
        'btnSW2
        '
        Me.btnSW2.Location = New System.Drawing.Point(481, 37)
        Me.btnSW2.Name = "btnSW2"
        Me.btnSW2.Size = New System.Drawing.Size(75, 45)
        Me.btnSW2.TabIndex = 3
        Me.btnSW2.Text = "▲Charge"
        Me.btnSW2.UseVisualStyleBackColor = True
        '
        'btnSW3
        '
        Me.btnSW3.Location = New System.Drawing.Point(481, 88)
        Me.btnSW3.Name = "btnSW3"
        Me.btnSW3.Size = New System.Drawing.Size(75, 45)
        Me.btnSW3.TabIndex = 3
        Me.btnSW3.Text = "▼Preamp"
        Me.btnSW3.UseVisualStyleBackColor = True
        '
        'dgv
        '
        Me.dgv.AllowUserToAddRows = False
        Me.dgv.AllowUserToDeleteRows = False
        Me.dgv.AllowUserToResizeRows = False
        Me.dgv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7})
        Me.dgv.Location = New System.Drawing.Point(12, 147)
        Me.dgv.MultiSelect = False
        Me.dgv.Name = "dgv"
        Me.dgv.RowHeadersVisible = False
        Me.dgv.RowTemplate.Height = 21
        Me.dgv.Size = New System.Drawing.Size(600, 189)
        Me.dgv.TabIndex = 4
        '
        'Column1
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column1.HeaderText = "No."
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 40
        '
        'Column2
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column2.HeaderText = "Sensivity"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 60
        '
        'Column3
        '
        Me.Column3.HeaderText = "Unit"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 60
        '
        'Column4
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column4.HeaderText = "Bias"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 60
        '
        'Column5
        '
        Me.Column5.HeaderText = "Unit"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 60
        '
        'Column6
        '
        Me.Column6.HeaderText = "DateTime"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Width = 110
        '
        'Column7
        '
        Me.Column7.HeaderText = "Note"
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 190
        '
        'btnSW23
        '
        Me.btnSW23.Location = New System.Drawing.Point(562, 37)
        Me.btnSW23.Name = "btnSW23"
        Me.btnSW23.Size = New System.Drawing.Size(50, 96)
        Me.btnSW23.TabIndex = 3
        Me.btnSW23.Text = "▲▼" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Menu"
        Me.btnSW23.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Controls.Add(Me.picLcd)
        Me.Panel1.Location = New System.Drawing.Point(93, 29)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(382, 112)
        Me.Panel1.TabIndex = 5
        '
        'picLcd
        '
        Me.picLcd.interpolation = System.Drawing.Drawing2D.InterpolationMode.NearestNeighbor
        Me.picLcd.Location = New System.Drawing.Point(8, 8)
        Me.picLcd.Name = "picLcd"
        Me.picLcd.Size = New System.Drawing.Size(366, 96)
        Me.picLcd.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picLcd.TabIndex = 1
        Me.picLcd.TabStop = False
        '
        'btnTrim
        '
        Me.btnTrim.Location = New System.Drawing.Point(12, 37)
        Me.btnTrim.Name = "btnTrim"
        Me.btnTrim.Size = New System.Drawing.Size(75, 45)
        Me.btnTrim.TabIndex = 3
        Me.btnTrim.Text = "●▲▼" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Trim"
        Me.btnTrim.UseVisualStyleBackColor = True
        Me.btnTrim.Visible = False
        '
        'frmMain
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(620, 362)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.dgv)
        Me.Controls.Add(Me.btnSW3)
        Me.Controls.Add(Me.btnSW23)
        Me.Controls.Add(Me.btnSW2)
        Me.Controls.Add(Me.btnTrim)
        Me.Controls.Add(Me.btnSW1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(636, 400)
        Me.Name = "frmMain"
        Me.Text = "データ転送"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.picLcd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents menuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuFileNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuFileOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuFileSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents btnSW1 As System.Windows.Forms.Button
    Friend WithEvents btnSW2 As System.Windows.Forms.Button
    Friend WithEvents btnSW3 As System.Windows.Forms.Button
    Friend WithEvents dgv As System.Windows.Forms.DataGridView
    Friend WithEvents btnSW23 As System.Windows.Forms.Button
    Friend WithEvents menuFileSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSetupPort As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents statusInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents picLcd As MC30_MEASURE.InterpolatedPictureBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuFilePrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnTrim As System.Windows.Forms.Button
    Friend WithEvents menuSetupSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuSetupUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents statusSpring As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents statusProduct As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents menuSetupPID As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSetupCalb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSetupLinkCUI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSetupFactory As System.Windows.Forms.ToolStripMenuItem
End Class
