<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPID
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
        Me.btnPID = New System.Windows.Forms.Button()
        Me.textPID_D = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.textPID_I = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.textPID_P = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.picPID = New System.Windows.Forms.PictureBox()
        CType(Me.picPID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnPID
        '
        Me.btnPID.Location = New System.Drawing.Point(309, 10)
        Me.btnPID.Name = "btnPID"
        Me.btnPID.Size = New System.Drawing.Size(75, 23)
        Me.btnPID.TabIndex = 9
        Me.btnPID.Text = "設定"
        Me.btnPID.UseVisualStyleBackColor = True
        '
        'textPID_D
        '
        Me.textPID_D.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.textPID_D.Location = New System.Drawing.Point(223, 12)
        Me.textPID_D.Name = "textPID_D"
        Me.textPID_D.Size = New System.Drawing.Size(70, 19)
        Me.textPID_D.TabIndex = 7
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(205, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(13, 12)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "D"
        '
        'textPID_I
        '
        Me.textPID_I.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.textPID_I.Location = New System.Drawing.Point(126, 12)
        Me.textPID_I.Name = "textPID_I"
        Me.textPID_I.Size = New System.Drawing.Size(70, 19)
        Me.textPID_I.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(108, 15)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(8, 12)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "I"
        '
        'textPID_P
        '
        Me.textPID_P.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.textPID_P.Location = New System.Drawing.Point(28, 12)
        Me.textPID_P.Name = "textPID_P"
        Me.textPID_P.Size = New System.Drawing.Size(70, 19)
        Me.textPID_P.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(12, 12)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "P"
        '
        'picPID
        '
        Me.picPID.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picPID.Location = New System.Drawing.Point(12, 37)
        Me.picPID.Name = "picPID"
        Me.picPID.Size = New System.Drawing.Size(372, 268)
        Me.picPID.TabIndex = 10
        Me.picPID.TabStop = False
        '
        'frmPID
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(395, 317)
        Me.Controls.Add(Me.picPID)
        Me.Controls.Add(Me.btnPID)
        Me.Controls.Add(Me.textPID_D)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.textPID_I)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.textPID_P)
        Me.Controls.Add(Me.Label9)
        Me.MinimizeBox = False
        Me.Name = "frmPID"
        Me.ShowInTaskbar = False
        Me.Text = "PID制御"
        CType(Me.picPID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnPID As System.Windows.Forms.Button
    Friend WithEvents textPID_D As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents textPID_I As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents textPID_P As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents picPID As System.Windows.Forms.PictureBox
End Class
