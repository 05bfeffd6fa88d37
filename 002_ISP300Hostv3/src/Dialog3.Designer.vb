<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog3
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドして、コンポーネントの一覧をクリーンアップします。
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
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.interface_is = New System.Windows.Forms.Label
        Me.filename_is = New System.Windows.Forms.Label
        Me.cpuname_is = New System.Windows.Forms.Label
        Me.clock_is = New System.Windows.Forms.Label
        Me.attend_version = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Text2
        '
        Me.Text2.AllowDrop = True
        Me.Text2.BackColor = System.Drawing.SystemColors.Window
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(6, 19)
        Me.Text2.MaxLength = 512
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(260, 19)
        Me.Text2.TabIndex = 2
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.Color.Silver
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(268, 19)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(57, 21)
        Me.Command1.TabIndex = 3
        Me.Command1.Text = "Browse"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(253, 69)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Analysis"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'interface_is
        '
        Me.interface_is.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.interface_is.Location = New System.Drawing.Point(10, 199)
        Me.interface_is.Name = "interface_is"
        Me.interface_is.Size = New System.Drawing.Size(330, 18)
        Me.interface_is.TabIndex = 5
        Me.interface_is.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'filename_is
        '
        Me.filename_is.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.filename_is.Location = New System.Drawing.Point(10, 145)
        Me.filename_is.Name = "filename_is"
        Me.filename_is.Size = New System.Drawing.Size(330, 18)
        Me.filename_is.TabIndex = 6
        Me.filename_is.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cpuname_is
        '
        Me.cpuname_is.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cpuname_is.Location = New System.Drawing.Point(10, 163)
        Me.cpuname_is.Name = "cpuname_is"
        Me.cpuname_is.Size = New System.Drawing.Size(330, 18)
        Me.cpuname_is.TabIndex = 8
        Me.cpuname_is.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'clock_is
        '
        Me.clock_is.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.clock_is.Location = New System.Drawing.Point(10, 181)
        Me.clock_is.Name = "clock_is"
        Me.clock_is.Size = New System.Drawing.Size(330, 18)
        Me.clock_is.TabIndex = 9
        Me.clock_is.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'attend_version
        '
        Me.attend_version.BackColor = System.Drawing.Color.White
        Me.attend_version.Location = New System.Drawing.Point(10, 97)
        Me.attend_version.Name = "attend_version"
        Me.attend_version.Size = New System.Drawing.Size(330, 37)
        Me.attend_version.TabIndex = 10
        Me.attend_version.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Text2)
        Me.GroupBox1.Controls.Add(Me.Command1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(335, 51)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "File name"
        '
        'Dialog3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(352, 239)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.attend_version)
        Me.Controls.Add(Me.clock_is)
        Me.Controls.Add(Me.cpuname_is)
        Me.Controls.Add(Me.filename_is)
        Me.Controls.Add(Me.interface_is)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog3"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SDfile Analizer :Analysis SD file data tool"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents interface_is As System.Windows.Forms.Label
    Friend WithEvents filename_is As System.Windows.Forms.Label
    Friend WithEvents cpuname_is As System.Windows.Forms.Label
    Friend WithEvents clock_is As System.Windows.Forms.Label
    Friend WithEvents attend_version As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
