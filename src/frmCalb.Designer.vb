<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalb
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnPID_SV = New System.Windows.Forms.Button
        Me.txtPID_SV = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtPreampGan = New System.Windows.Forms.TextBox
        Me.btnPreamp = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtChargeOffset = New System.Windows.Forms.TextBox
        Me.btnCharge = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtVBAT_LVL = New System.Windows.Forms.TextBox
        Me.btnVBAT_LVL = New System.Windows.Forms.Button
        Me.txtChargeGain = New System.Windows.Forms.TextBox
        Me.txtPreampOffset = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.menuFileOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.menuFileSave = New System.Windows.Forms.ToolStripMenuItem
        Me.menuAllUpdate = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtPID_SV)
        Me.GroupBox1.Controls.Add(Me.btnPID_SV)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(260, 57)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "PID_SV"
        '
        'btnPID_SV
        '
        Me.btnPID_SV.Location = New System.Drawing.Point(179, 26)
        Me.btnPID_SV.Name = "btnPID_SV"
        Me.btnPID_SV.Size = New System.Drawing.Size(75, 23)
        Me.btnPID_SV.TabIndex = 1
        Me.btnPID_SV.Text = "更新"
        Me.btnPID_SV.UseVisualStyleBackColor = True
        '
        'txtPID_SV
        '
        Me.txtPID_SV.Location = New System.Drawing.Point(73, 18)
        Me.txtPID_SV.Name = "txtPID_SV"
        Me.txtPID_SV.Size = New System.Drawing.Size(100, 19)
        Me.txtPID_SV.TabIndex = 2
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtPreampOffset)
        Me.GroupBox2.Controls.Add(Me.txtPreampGan)
        Me.GroupBox2.Controls.Add(Me.btnPreamp)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 90)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(260, 75)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "PreAmp"
        '
        'txtPreampGan
        '
        Me.txtPreampGan.Location = New System.Drawing.Point(73, 18)
        Me.txtPreampGan.Name = "txtPreampGan"
        Me.txtPreampGan.Size = New System.Drawing.Size(100, 19)
        Me.txtPreampGan.TabIndex = 2
        '
        'btnPreamp
        '
        Me.btnPreamp.Location = New System.Drawing.Point(179, 43)
        Me.btnPreamp.Name = "btnPreamp"
        Me.btnPreamp.Size = New System.Drawing.Size(75, 23)
        Me.btnPreamp.TabIndex = 1
        Me.btnPreamp.Text = "更新"
        Me.btnPreamp.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.txtChargeGain)
        Me.GroupBox3.Controls.Add(Me.txtChargeOffset)
        Me.GroupBox3.Controls.Add(Me.btnCharge)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 171)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(260, 81)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Charge"
        '
        'txtChargeOffset
        '
        Me.txtChargeOffset.Location = New System.Drawing.Point(73, 43)
        Me.txtChargeOffset.Name = "txtChargeOffset"
        Me.txtChargeOffset.Size = New System.Drawing.Size(100, 19)
        Me.txtChargeOffset.TabIndex = 2
        '
        'btnCharge
        '
        Me.btnCharge.Location = New System.Drawing.Point(179, 43)
        Me.btnCharge.Name = "btnCharge"
        Me.btnCharge.Size = New System.Drawing.Size(75, 23)
        Me.btnCharge.TabIndex = 1
        Me.btnCharge.Text = "更新"
        Me.btnCharge.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtVBAT_LVL)
        Me.GroupBox4.Controls.Add(Me.btnVBAT_LVL)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 258)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(260, 57)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "VBAT_LVL"
        '
        'txtVBAT_LVL
        '
        Me.txtVBAT_LVL.Location = New System.Drawing.Point(73, 18)
        Me.txtVBAT_LVL.Name = "txtVBAT_LVL"
        Me.txtVBAT_LVL.Size = New System.Drawing.Size(100, 19)
        Me.txtVBAT_LVL.TabIndex = 2
        '
        'btnVBAT_LVL
        '
        Me.btnVBAT_LVL.Location = New System.Drawing.Point(179, 26)
        Me.btnVBAT_LVL.Name = "btnVBAT_LVL"
        Me.btnVBAT_LVL.Size = New System.Drawing.Size(75, 23)
        Me.btnVBAT_LVL.TabIndex = 1
        Me.btnVBAT_LVL.Text = "更新"
        Me.btnVBAT_LVL.UseVisualStyleBackColor = True
        '
        'txtChargeGain
        '
        Me.txtChargeGain.Location = New System.Drawing.Point(73, 18)
        Me.txtChargeGain.Name = "txtChargeGain"
        Me.txtChargeGain.Size = New System.Drawing.Size(100, 19)
        Me.txtChargeGain.TabIndex = 2
        '
        'txtPreampOffset
        '
        Me.txtPreampOffset.Location = New System.Drawing.Point(73, 43)
        Me.txtPreampOffset.Name = "txtPreampOffset"
        Me.txtPreampOffset.Size = New System.Drawing.Size(100, 19)
        Me.txtPreampOffset.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(29, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 12)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Gain"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(29, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Offset"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(29, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Offset"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(29, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 12)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Gain"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFileOpen, Me.menuFileSave, Me.menuAllUpdate})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(284, 26)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'menuFileOpen
        '
        Me.menuFileOpen.Name = "menuFileOpen"
        Me.menuFileOpen.Size = New System.Drawing.Size(44, 22)
        Me.menuFileOpen.Text = "開く"
        '
        'menuFileSave
        '
        Me.menuFileSave.Name = "menuFileSave"
        Me.menuFileSave.Size = New System.Drawing.Size(44, 22)
        Me.menuFileSave.Text = "保存"
        '
        'menuAllUpdate
        '
        Me.menuAllUpdate.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.menuAllUpdate.Name = "menuAllUpdate"
        Me.menuAllUpdate.Size = New System.Drawing.Size(68, 22)
        Me.menuAllUpdate.Text = "一括更新"
        '
        'frmCalb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 332)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCalb"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "校正値"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPID_SV As System.Windows.Forms.TextBox
    Friend WithEvents btnPID_SV As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPreampGan As System.Windows.Forms.TextBox
    Friend WithEvents btnPreamp As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtChargeGain As System.Windows.Forms.TextBox
    Friend WithEvents txtChargeOffset As System.Windows.Forms.TextBox
    Friend WithEvents btnCharge As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtVBAT_LVL As System.Windows.Forms.TextBox
    Friend WithEvents btnVBAT_LVL As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPreampOffset As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents menuFileOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuFileSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuAllUpdate As System.Windows.Forms.ToolStripMenuItem
End Class
