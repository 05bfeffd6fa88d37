<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMSPM0Config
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMSPM0Config))
        Me.tbPwFR = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkFRPassword = New System.Windows.Forms.CheckBox()
        Me.rbEraseBank = New System.Windows.Forms.RadioButton()
        Me.rbEraseFR = New System.Windows.Forms.RadioButton()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbPwFR
        '
        Me.tbPwFR.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbPwFR.Location = New System.Drawing.Point(26, 83)
        Me.tbPwFR.MaxLength = 32
        Me.tbPwFR.Name = "tbPwFR"
        Me.tbPwFR.Size = New System.Drawing.Size(235, 22)
        Me.tbPwFR.TabIndex = 4
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkFRPassword)
        Me.GroupBox2.Controls.Add(Me.rbEraseBank)
        Me.GroupBox2.Controls.Add(Me.rbEraseFR)
        Me.GroupBox2.Controls.Add(Me.tbPwFR)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(267, 116)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Erase type"
        '
        'chkFRPassword
        '
        Me.chkFRPassword.AutoSize = True
        Me.chkFRPassword.Location = New System.Drawing.Point(26, 62)
        Me.chkFRPassword.Name = "chkFRPassword"
        Me.chkFRPassword.Size = New System.Drawing.Size(73, 16)
        Me.chkFRPassword.TabIndex = 7
        Me.chkFRPassword.Text = "Password"
        Me.chkFRPassword.UseVisualStyleBackColor = True
        '
        'rbEraseBank
        '
        Me.rbEraseBank.AutoSize = True
        Me.rbEraseBank.Location = New System.Drawing.Point(6, 18)
        Me.rbEraseBank.Name = "rbEraseBank"
        Me.rbEraseBank.Size = New System.Drawing.Size(81, 16)
        Me.rbEraseBank.TabIndex = 6
        Me.rbEraseBank.TabStop = True
        Me.rbEraseBank.Text = "Bank erase"
        Me.rbEraseBank.UseVisualStyleBackColor = True
        '
        'rbEraseFR
        '
        Me.rbEraseFR.AutoSize = True
        Me.rbEraseFR.Location = New System.Drawing.Point(6, 40)
        Me.rbEraseFR.Name = "rbEraseFR"
        Me.rbEraseFR.Size = New System.Drawing.Size(155, 16)
        Me.rbEraseFR.TabIndex = 5
        Me.rbEraseFR.TabStop = True
        Me.rbEraseFR.Text = "Factory reset(Whole chip)"
        Me.rbEraseFR.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKButton.Location = New System.Drawing.Point(116, 147)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 23)
        Me.OKButton.TabIndex = 37
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(197, 147)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 36
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'frmMSPM0Config
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(278, 186)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMSPM0Config"
        Me.Text = "Flash options Form"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbPwFR As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbEraseBank As System.Windows.Forms.RadioButton
    Friend WithEvents rbEraseFR As System.Windows.Forms.RadioButton
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents chkFRPassword As System.Windows.Forms.CheckBox

End Class
