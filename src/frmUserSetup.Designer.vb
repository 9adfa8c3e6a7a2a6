<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserSetup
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.radioPC_LINK0 = New System.Windows.Forms.RadioButton()
        Me.radioPC_LINK1 = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.radioAUTO_PWOFF1 = New System.Windows.Forms.RadioButton()
        Me.radioAUTO_PWOFF0 = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.radioLCD_BL0 = New System.Windows.Forms.RadioButton()
        Me.radioLCD_BL1 = New System.Windows.Forms.RadioButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.radioSOKUTEI_MODE1 = New System.Windows.Forms.RadioButton()
        Me.radioSOKUTEI_MODE0 = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.radioSOKUTEI_PARA_V1 = New System.Windows.Forms.RadioButton()
        Me.radioSOKUTEI_PARA_V0 = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radioSOKUTEI_PARA_A2 = New System.Windows.Forms.RadioButton()
        Me.radioSOKUTEI_PARA_A1 = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.radioSOKUTEI_TYPE1 = New System.Windows.Forms.RadioButton()
        Me.radioSOKUTEI_TYPE0 = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnSetup = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Panel6)
        Me.GroupBox2.Controls.Add(Me.Panel7)
        Me.GroupBox2.Controls.Add(Me.Panel5)
        Me.GroupBox2.Controls.Add(Me.Panel4)
        Me.GroupBox2.Controls.Add(Me.Panel3)
        Me.GroupBox2.Controls.Add(Me.Panel2)
        Me.GroupBox2.Controls.Add(Me.Panel1)
        Me.GroupBox2.Controls.Add(Me.btnSetup)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(379, 216)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "ユーザー設定"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.radioPC_LINK0)
        Me.Panel6.Controls.Add(Me.radioPC_LINK1)
        Me.Panel6.Controls.Add(Me.Label6)
        Me.Panel6.Location = New System.Drawing.Point(9, 114)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(364, 24)
        Me.Panel6.TabIndex = 6
        '
        'radioPC_LINK0
        '
        Me.radioPC_LINK0.AutoSize = True
        Me.radioPC_LINK0.Location = New System.Drawing.Point(206, 5)
        Me.radioPC_LINK0.Name = "radioPC_LINK0"
        Me.radioPC_LINK0.Size = New System.Drawing.Size(39, 16)
        Me.radioPC_LINK0.TabIndex = 6
        Me.radioPC_LINK0.TabStop = True
        Me.radioPC_LINK0.Text = "ON"
        Me.radioPC_LINK0.UseVisualStyleBackColor = True
        '
        'radioPC_LINK1
        '
        Me.radioPC_LINK1.AutoSize = True
        Me.radioPC_LINK1.Location = New System.Drawing.Point(122, 5)
        Me.radioPC_LINK1.Name = "radioPC_LINK1"
        Me.radioPC_LINK1.Size = New System.Drawing.Size(45, 16)
        Me.radioPC_LINK1.TabIndex = 7
        Me.radioPC_LINK1.TabStop = True
        Me.radioPC_LINK1.Text = "OFF"
        Me.radioPC_LINK1.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 12)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "PCLINK"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.radioAUTO_PWOFF1)
        Me.Panel7.Controls.Add(Me.radioAUTO_PWOFF0)
        Me.Panel7.Controls.Add(Me.Label7)
        Me.Panel7.Location = New System.Drawing.Point(9, 139)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(364, 24)
        Me.Panel7.TabIndex = 6
        '
        'radioAUTO_PWOFF1
        '
        Me.radioAUTO_PWOFF1.AutoSize = True
        Me.radioAUTO_PWOFF1.Location = New System.Drawing.Point(206, 4)
        Me.radioAUTO_PWOFF1.Name = "radioAUTO_PWOFF1"
        Me.radioAUTO_PWOFF1.Size = New System.Drawing.Size(39, 16)
        Me.radioAUTO_PWOFF1.TabIndex = 6
        Me.radioAUTO_PWOFF1.TabStop = True
        Me.radioAUTO_PWOFF1.Text = "ON"
        Me.radioAUTO_PWOFF1.UseVisualStyleBackColor = True
        '
        'radioAUTO_PWOFF0
        '
        Me.radioAUTO_PWOFF0.AutoSize = True
        Me.radioAUTO_PWOFF0.Location = New System.Drawing.Point(122, 4)
        Me.radioAUTO_PWOFF0.Name = "radioAUTO_PWOFF0"
        Me.radioAUTO_PWOFF0.Size = New System.Drawing.Size(45, 16)
        Me.radioAUTO_PWOFF0.TabIndex = 7
        Me.radioAUTO_PWOFF0.TabStop = True
        Me.radioAUTO_PWOFF0.Text = "OFF"
        Me.radioAUTO_PWOFF0.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 12)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "オートパワーオフ"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.radioLCD_BL0)
        Me.Panel5.Controls.Add(Me.radioLCD_BL1)
        Me.Panel5.Controls.Add(Me.Label8)
        Me.Panel5.Location = New System.Drawing.Point(9, 164)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(364, 24)
        Me.Panel5.TabIndex = 6
        '
        'radioLCD_BL0
        '
        Me.radioLCD_BL0.AutoSize = True
        Me.radioLCD_BL0.Location = New System.Drawing.Point(206, 4)
        Me.radioLCD_BL0.Name = "radioLCD_BL0"
        Me.radioLCD_BL0.Size = New System.Drawing.Size(34, 16)
        Me.radioLCD_BL0.TabIndex = 6
        Me.radioLCD_BL0.TabStop = True
        Me.radioLCD_BL0.Text = "Hi"
        Me.radioLCD_BL0.UseVisualStyleBackColor = True
        '
        'radioLCD_BL1
        '
        Me.radioLCD_BL1.AutoSize = True
        Me.radioLCD_BL1.Location = New System.Drawing.Point(122, 4)
        Me.radioLCD_BL1.Name = "radioLCD_BL1"
        Me.radioLCD_BL1.Size = New System.Drawing.Size(43, 16)
        Me.radioLCD_BL1.TabIndex = 7
        Me.radioLCD_BL1.TabStop = True
        Me.radioLCD_BL1.Text = "Low"
        Me.radioLCD_BL1.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 12)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "LCDバックライト"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.radioSOKUTEI_MODE1)
        Me.Panel4.Controls.Add(Me.radioSOKUTEI_MODE0)
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Location = New System.Drawing.Point(9, 90)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(364, 24)
        Me.Panel4.TabIndex = 6
        '
        'radioSOKUTEI_MODE1
        '
        Me.radioSOKUTEI_MODE1.AutoSize = True
        Me.radioSOKUTEI_MODE1.Location = New System.Drawing.Point(206, 4)
        Me.radioSOKUTEI_MODE1.Name = "radioSOKUTEI_MODE1"
        Me.radioSOKUTEI_MODE1.Size = New System.Drawing.Size(55, 16)
        Me.radioSOKUTEI_MODE1.TabIndex = 6
        Me.radioSOKUTEI_MODE1.TabStop = True
        Me.radioSOKUTEI_MODE1.Text = "repeat"
        Me.radioSOKUTEI_MODE1.UseVisualStyleBackColor = True
        '
        'radioSOKUTEI_MODE0
        '
        Me.radioSOKUTEI_MODE0.AutoSize = True
        Me.radioSOKUTEI_MODE0.Location = New System.Drawing.Point(122, 4)
        Me.radioSOKUTEI_MODE0.Name = "radioSOKUTEI_MODE0"
        Me.radioSOKUTEI_MODE0.Size = New System.Drawing.Size(53, 16)
        Me.radioSOKUTEI_MODE0.TabIndex = 7
        Me.radioSOKUTEI_MODE0.TabStop = True
        Me.radioSOKUTEI_MODE0.Text = "single"
        Me.radioSOKUTEI_MODE0.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 12)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "測定モード"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.radioSOKUTEI_PARA_V1)
        Me.Panel3.Controls.Add(Me.radioSOKUTEI_PARA_V0)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Location = New System.Drawing.Point(9, 66)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(364, 24)
        Me.Panel3.TabIndex = 6
        '
        'radioSOKUTEI_PARA_V1
        '
        Me.radioSOKUTEI_PARA_V1.AutoSize = True
        Me.radioSOKUTEI_PARA_V1.Location = New System.Drawing.Point(206, 4)
        Me.radioSOKUTEI_PARA_V1.Name = "radioSOKUTEI_PARA_V1"
        Me.radioSOKUTEI_PARA_V1.Size = New System.Drawing.Size(43, 16)
        Me.radioSOKUTEI_PARA_V1.TabIndex = 6
        Me.radioSOKUTEI_PARA_V1.TabStop = True
        Me.radioSOKUTEI_PARA_V1.Text = "24V"
        Me.radioSOKUTEI_PARA_V1.UseVisualStyleBackColor = True
        '
        'radioSOKUTEI_PARA_V0
        '
        Me.radioSOKUTEI_PARA_V0.AutoSize = True
        Me.radioSOKUTEI_PARA_V0.Location = New System.Drawing.Point(122, 4)
        Me.radioSOKUTEI_PARA_V0.Name = "radioSOKUTEI_PARA_V0"
        Me.radioSOKUTEI_PARA_V0.Size = New System.Drawing.Size(43, 16)
        Me.radioSOKUTEI_PARA_V0.TabIndex = 7
        Me.radioSOKUTEI_PARA_V0.TabStop = True
        Me.radioSOKUTEI_PARA_V0.Text = "15V"
        Me.radioSOKUTEI_PARA_V0.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 12)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "プリアンプ電圧"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.radioSOKUTEI_PARA_A2)
        Me.Panel2.Controls.Add(Me.radioSOKUTEI_PARA_A1)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Location = New System.Drawing.Point(9, 42)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(364, 24)
        Me.Panel2.TabIndex = 6
        '
        'radioSOKUTEI_PARA_A2
        '
        Me.radioSOKUTEI_PARA_A2.AutoSize = True
        Me.radioSOKUTEI_PARA_A2.Location = New System.Drawing.Point(206, 4)
        Me.radioSOKUTEI_PARA_A2.Name = "radioSOKUTEI_PARA_A2"
        Me.radioSOKUTEI_PARA_A2.Size = New System.Drawing.Size(54, 16)
        Me.radioSOKUTEI_PARA_A2.TabIndex = 6
        Me.radioSOKUTEI_PARA_A2.TabStop = True
        Me.radioSOKUTEI_PARA_A2.Text = "4.0mA"
        Me.radioSOKUTEI_PARA_A2.UseVisualStyleBackColor = True
        '
        'radioSOKUTEI_PARA_A1
        '
        Me.radioSOKUTEI_PARA_A1.AutoSize = True
        Me.radioSOKUTEI_PARA_A1.Location = New System.Drawing.Point(122, 4)
        Me.radioSOKUTEI_PARA_A1.Name = "radioSOKUTEI_PARA_A1"
        Me.radioSOKUTEI_PARA_A1.Size = New System.Drawing.Size(54, 16)
        Me.radioSOKUTEI_PARA_A1.TabIndex = 7
        Me.radioSOKUTEI_PARA_A1.TabStop = True
        Me.radioSOKUTEI_PARA_A1.Text = "2.0mA"
        Me.radioSOKUTEI_PARA_A1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "プリアンプ電流"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radioSOKUTEI_TYPE1)
        Me.Panel1.Controls.Add(Me.radioSOKUTEI_TYPE0)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(9, 18)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(364, 24)
        Me.Panel1.TabIndex = 5
        '
        'radioSOKUTEI_TYPE1
        '
        Me.radioSOKUTEI_TYPE1.AutoSize = True
        Me.radioSOKUTEI_TYPE1.Location = New System.Drawing.Point(206, 3)
        Me.radioSOKUTEI_TYPE1.Name = "radioSOKUTEI_TYPE1"
        Me.radioSOKUTEI_TYPE1.Size = New System.Drawing.Size(57, 16)
        Me.radioSOKUTEI_TYPE1.TabIndex = 6
        Me.radioSOKUTEI_TYPE1.TabStop = True
        Me.radioSOKUTEI_TYPE1.Text = "charge"
        Me.radioSOKUTEI_TYPE1.UseVisualStyleBackColor = True
        '
        'radioSOKUTEI_TYPE0
        '
        Me.radioSOKUTEI_TYPE0.AutoSize = True
        Me.radioSOKUTEI_TYPE0.Location = New System.Drawing.Point(122, 3)
        Me.radioSOKUTEI_TYPE0.Name = "radioSOKUTEI_TYPE0"
        Me.radioSOKUTEI_TYPE0.Size = New System.Drawing.Size(60, 16)
        Me.radioSOKUTEI_TYPE0.TabIndex = 7
        Me.radioSOKUTEI_TYPE0.TabStop = True
        Me.radioSOKUTEI_TYPE0.Text = "preamp"
        Me.radioSOKUTEI_TYPE0.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 12)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "測定センサータイプ"
        '
        'btnSetup
        '
        Me.btnSetup.Location = New System.Drawing.Point(298, 187)
        Me.btnSetup.Name = "btnSetup"
        Me.btnSetup.Size = New System.Drawing.Size(75, 23)
        Me.btnSetup.TabIndex = 0
        Me.btnSetup.Text = "設定"
        Me.btnSetup.UseVisualStyleBackColor = True
        '
        'frmFactSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(403, 244)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFactSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ユーザー設定"
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents radioPC_LINK0 As System.Windows.Forms.RadioButton
    Friend WithEvents radioPC_LINK1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents radioAUTO_PWOFF1 As System.Windows.Forms.RadioButton
    Friend WithEvents radioAUTO_PWOFF0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents radioLCD_BL0 As System.Windows.Forms.RadioButton
    Friend WithEvents radioLCD_BL1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents radioSOKUTEI_MODE1 As System.Windows.Forms.RadioButton
    Friend WithEvents radioSOKUTEI_MODE0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents radioSOKUTEI_PARA_V1 As System.Windows.Forms.RadioButton
    Friend WithEvents radioSOKUTEI_PARA_V0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radioSOKUTEI_PARA_A2 As System.Windows.Forms.RadioButton
    Friend WithEvents radioSOKUTEI_PARA_A1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents radioSOKUTEI_TYPE1 As System.Windows.Forms.RadioButton
    Friend WithEvents radioSOKUTEI_TYPE0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSetup As System.Windows.Forms.Button
End Class
