<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNuvotonM4xxConfig
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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
        Me.CheckBoxXOM0 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxXOM1 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxXOM2 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxDebugMode0 = New System.Windows.Forms.CheckBox()
        Me.NumericUpDownPage0 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownPage1 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBoxDebugMode1 = New System.Windows.Forms.CheckBox()
        Me.NumericUpDownPage2 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBoxDebugMode2 = New System.Windows.Forms.CheckBox()
        Me.NumericUpDownPage3 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBoxDebugMode3 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxXOM3 = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabXOM = New System.Windows.Forms.TabPage()
        Me.NumericUpDownStartAddr3 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownStartAddr2 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownStartAddr1 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownStartAddr0 = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        CType(Me.NumericUpDownPage0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownPage1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownPage2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownPage3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabXOM.SuspendLayout()
        CType(Me.NumericUpDownStartAddr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownStartAddr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownStartAddr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownStartAddr0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CheckBoxXOM0
        '
        Me.CheckBoxXOM0.AutoSize = True
        Me.CheckBoxXOM0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxXOM0.Location = New System.Drawing.Point(6, 39)
        Me.CheckBoxXOM0.Name = "CheckBoxXOM0"
        Me.CheckBoxXOM0.Size = New System.Drawing.Size(54, 16)
        Me.CheckBoxXOM0.TabIndex = 23
        Me.CheckBoxXOM0.Text = "XOM0"
        Me.CheckBoxXOM0.UseVisualStyleBackColor = True
        '
        'CheckBoxXOM1
        '
        Me.CheckBoxXOM1.AutoSize = True
        Me.CheckBoxXOM1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxXOM1.Location = New System.Drawing.Point(6, 67)
        Me.CheckBoxXOM1.Name = "CheckBoxXOM1"
        Me.CheckBoxXOM1.Size = New System.Drawing.Size(54, 16)
        Me.CheckBoxXOM1.TabIndex = 24
        Me.CheckBoxXOM1.Text = "XOM1"
        Me.CheckBoxXOM1.UseVisualStyleBackColor = True
        '
        'CheckBoxXOM2
        '
        Me.CheckBoxXOM2.AutoSize = True
        Me.CheckBoxXOM2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxXOM2.Location = New System.Drawing.Point(6, 95)
        Me.CheckBoxXOM2.Name = "CheckBoxXOM2"
        Me.CheckBoxXOM2.Size = New System.Drawing.Size(54, 16)
        Me.CheckBoxXOM2.TabIndex = 25
        Me.CheckBoxXOM2.Text = "XOM2"
        Me.CheckBoxXOM2.UseVisualStyleBackColor = True
        '
        'CheckBoxDebugMode0
        '
        Me.CheckBoxDebugMode0.AutoSize = True
        Me.CheckBoxDebugMode0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxDebugMode0.Location = New System.Drawing.Point(242, 38)
        Me.CheckBoxDebugMode0.Name = "CheckBoxDebugMode0"
        Me.CheckBoxDebugMode0.Size = New System.Drawing.Size(15, 14)
        Me.CheckBoxDebugMode0.TabIndex = 27
        Me.CheckBoxDebugMode0.UseVisualStyleBackColor = True
        '
        'NumericUpDownPage0
        '
        Me.NumericUpDownPage0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownPage0.Location = New System.Drawing.Point(168, 36)
        Me.NumericUpDownPage0.Maximum = New Decimal(New Integer() {63, 0, 0, 0})
        Me.NumericUpDownPage0.Name = "NumericUpDownPage0"
        Me.NumericUpDownPage0.Size = New System.Drawing.Size(68, 19)
        Me.NumericUpDownPage0.TabIndex = 32
        '
        'NumericUpDownPage1
        '
        Me.NumericUpDownPage1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownPage1.Location = New System.Drawing.Point(168, 64)
        Me.NumericUpDownPage1.Maximum = New Decimal(New Integer() {63, 0, 0, 0})
        Me.NumericUpDownPage1.Name = "NumericUpDownPage1"
        Me.NumericUpDownPage1.Size = New System.Drawing.Size(68, 19)
        Me.NumericUpDownPage1.TabIndex = 36
        '
        'CheckBoxDebugMode1
        '
        Me.CheckBoxDebugMode1.AutoSize = True
        Me.CheckBoxDebugMode1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxDebugMode1.Location = New System.Drawing.Point(242, 66)
        Me.CheckBoxDebugMode1.Name = "CheckBoxDebugMode1"
        Me.CheckBoxDebugMode1.Size = New System.Drawing.Size(15, 14)
        Me.CheckBoxDebugMode1.TabIndex = 35
        Me.CheckBoxDebugMode1.UseVisualStyleBackColor = True
        '
        'NumericUpDownPage2
        '
        Me.NumericUpDownPage2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownPage2.Location = New System.Drawing.Point(168, 92)
        Me.NumericUpDownPage2.Maximum = New Decimal(New Integer() {63, 0, 0, 0})
        Me.NumericUpDownPage2.Name = "NumericUpDownPage2"
        Me.NumericUpDownPage2.Size = New System.Drawing.Size(68, 19)
        Me.NumericUpDownPage2.TabIndex = 40
        '
        'CheckBoxDebugMode2
        '
        Me.CheckBoxDebugMode2.AutoSize = True
        Me.CheckBoxDebugMode2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxDebugMode2.Location = New System.Drawing.Point(242, 94)
        Me.CheckBoxDebugMode2.Name = "CheckBoxDebugMode2"
        Me.CheckBoxDebugMode2.Size = New System.Drawing.Size(15, 14)
        Me.CheckBoxDebugMode2.TabIndex = 39
        Me.CheckBoxDebugMode2.UseVisualStyleBackColor = True
        '
        'NumericUpDownPage3
        '
        Me.NumericUpDownPage3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownPage3.Location = New System.Drawing.Point(168, 120)
        Me.NumericUpDownPage3.Maximum = New Decimal(New Integer() {63, 0, 0, 0})
        Me.NumericUpDownPage3.Name = "NumericUpDownPage3"
        Me.NumericUpDownPage3.Size = New System.Drawing.Size(68, 19)
        Me.NumericUpDownPage3.TabIndex = 44
        '
        'CheckBoxDebugMode3
        '
        Me.CheckBoxDebugMode3.AutoSize = True
        Me.CheckBoxDebugMode3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxDebugMode3.Location = New System.Drawing.Point(242, 122)
        Me.CheckBoxDebugMode3.Name = "CheckBoxDebugMode3"
        Me.CheckBoxDebugMode3.Size = New System.Drawing.Size(15, 14)
        Me.CheckBoxDebugMode3.TabIndex = 43
        Me.CheckBoxDebugMode3.UseVisualStyleBackColor = True
        '
        'CheckBoxXOM3
        '
        Me.CheckBoxXOM3.AutoSize = True
        Me.CheckBoxXOM3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxXOM3.Location = New System.Drawing.Point(6, 123)
        Me.CheckBoxXOM3.Name = "CheckBoxXOM3"
        Me.CheckBoxXOM3.Size = New System.Drawing.Size(54, 16)
        Me.CheckBoxXOM3.TabIndex = 45
        Me.CheckBoxXOM3.Text = "XOM3"
        Me.CheckBoxXOM3.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabXOM)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(347, 283)
        Me.TabControl1.TabIndex = 32
        '
        'TabXOM
        '
        Me.TabXOM.BackColor = System.Drawing.SystemColors.Control
        Me.TabXOM.Controls.Add(Me.NumericUpDownStartAddr3)
        Me.TabXOM.Controls.Add(Me.NumericUpDownStartAddr2)
        Me.TabXOM.Controls.Add(Me.NumericUpDownStartAddr1)
        Me.TabXOM.Controls.Add(Me.NumericUpDownStartAddr0)
        Me.TabXOM.Controls.Add(Me.Label11)
        Me.TabXOM.Controls.Add(Me.Label10)
        Me.TabXOM.Controls.Add(Me.Label9)
        Me.TabXOM.Controls.Add(Me.Label8)
        Me.TabXOM.Controls.Add(Me.Label20)
        Me.TabXOM.Controls.Add(Me.Label19)
        Me.TabXOM.Controls.Add(Me.Label17)
        Me.TabXOM.Controls.Add(Me.Label16)
        Me.TabXOM.Controls.Add(Me.CheckBoxXOM3)
        Me.TabXOM.Controls.Add(Me.NumericUpDownPage3)
        Me.TabXOM.Controls.Add(Me.CheckBoxXOM0)
        Me.TabXOM.Controls.Add(Me.CheckBoxDebugMode3)
        Me.TabXOM.Controls.Add(Me.CheckBoxXOM1)
        Me.TabXOM.Controls.Add(Me.NumericUpDownPage2)
        Me.TabXOM.Controls.Add(Me.CheckBoxXOM2)
        Me.TabXOM.Controls.Add(Me.CheckBoxDebugMode2)
        Me.TabXOM.Controls.Add(Me.CheckBoxDebugMode0)
        Me.TabXOM.Controls.Add(Me.NumericUpDownPage0)
        Me.TabXOM.Controls.Add(Me.NumericUpDownPage1)
        Me.TabXOM.Controls.Add(Me.CheckBoxDebugMode1)
        Me.TabXOM.Location = New System.Drawing.Point(4, 22)
        Me.TabXOM.Name = "TabXOM"
        Me.TabXOM.Padding = New System.Windows.Forms.Padding(3)
        Me.TabXOM.Size = New System.Drawing.Size(339, 257)
        Me.TabXOM.TabIndex = 1
        Me.TabXOM.Text = "XOM Setting"
        '
        'NumericUpDownStartAddr3
        '
        Me.NumericUpDownStartAddr3.Hexadecimal = True
        Me.NumericUpDownStartAddr3.Increment = New Decimal(New Integer() {4096, 0, 0, 0})
        Me.NumericUpDownStartAddr3.Location = New System.Drawing.Point(66, 122)
        Me.NumericUpDownStartAddr3.Maximum = New Decimal(New Integer() {258048, 0, 0, 0})
        Me.NumericUpDownStartAddr3.Minimum = New Decimal(New Integer() {4096, 0, 0, 0})
        Me.NumericUpDownStartAddr3.Name = "NumericUpDownStartAddr3"
        Me.NumericUpDownStartAddr3.Size = New System.Drawing.Size(73, 19)
        Me.NumericUpDownStartAddr3.TabIndex = 120
        Me.NumericUpDownStartAddr3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownStartAddr3.Value = New Decimal(New Integer() {4096, 0, 0, 0})
        '
        'NumericUpDownStartAddr2
        '
        Me.NumericUpDownStartAddr2.Hexadecimal = True
        Me.NumericUpDownStartAddr2.Increment = New Decimal(New Integer() {4096, 0, 0, 0})
        Me.NumericUpDownStartAddr2.Location = New System.Drawing.Point(66, 94)
        Me.NumericUpDownStartAddr2.Maximum = New Decimal(New Integer() {258048, 0, 0, 0})
        Me.NumericUpDownStartAddr2.Minimum = New Decimal(New Integer() {4096, 0, 0, 0})
        Me.NumericUpDownStartAddr2.Name = "NumericUpDownStartAddr2"
        Me.NumericUpDownStartAddr2.Size = New System.Drawing.Size(73, 19)
        Me.NumericUpDownStartAddr2.TabIndex = 119
        Me.NumericUpDownStartAddr2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownStartAddr2.Value = New Decimal(New Integer() {4096, 0, 0, 0})
        '
        'NumericUpDownStartAddr1
        '
        Me.NumericUpDownStartAddr1.Hexadecimal = True
        Me.NumericUpDownStartAddr1.Increment = New Decimal(New Integer() {4096, 0, 0, 0})
        Me.NumericUpDownStartAddr1.Location = New System.Drawing.Point(66, 66)
        Me.NumericUpDownStartAddr1.Maximum = New Decimal(New Integer() {258048, 0, 0, 0})
        Me.NumericUpDownStartAddr1.Minimum = New Decimal(New Integer() {4096, 0, 0, 0})
        Me.NumericUpDownStartAddr1.Name = "NumericUpDownStartAddr1"
        Me.NumericUpDownStartAddr1.Size = New System.Drawing.Size(73, 19)
        Me.NumericUpDownStartAddr1.TabIndex = 118
        Me.NumericUpDownStartAddr1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownStartAddr1.Value = New Decimal(New Integer() {4096, 0, 0, 0})
        '
        'NumericUpDownStartAddr0
        '
        Me.NumericUpDownStartAddr0.Hexadecimal = True
        Me.NumericUpDownStartAddr0.Increment = New Decimal(New Integer() {4096, 0, 0, 0})
        Me.NumericUpDownStartAddr0.Location = New System.Drawing.Point(66, 38)
        Me.NumericUpDownStartAddr0.Maximum = New Decimal(New Integer() {258048, 0, 0, 0})
        Me.NumericUpDownStartAddr0.Minimum = New Decimal(New Integer() {4096, 0, 0, 0})
        Me.NumericUpDownStartAddr0.Name = "NumericUpDownStartAddr0"
        Me.NumericUpDownStartAddr0.Size = New System.Drawing.Size(73, 19)
        Me.NumericUpDownStartAddr0.TabIndex = 117
        Me.NumericUpDownStartAddr0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownStartAddr0.Value = New Decimal(New Integer() {4096, 0, 0, 0})
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(140, 124)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(11, 12)
        Me.Label11.TabIndex = 53
        Me.Label11.Text = "h"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(140, 96)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(11, 12)
        Me.Label10.TabIndex = 52
        Me.Label10.Text = "h"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(140, 68)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(11, 12)
        Me.Label9.TabIndex = 51
        Me.Label9.Text = "h"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(140, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(11, 12)
        Me.Label8.TabIndex = 50
        Me.Label8.Text = "h"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.Location = New System.Drawing.Point(242, 12)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(68, 12)
        Me.Label20.TabIndex = 49
        Me.Label20.Text = "Debug Mode"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.Location = New System.Drawing.Point(166, 12)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(70, 12)
        Me.Label19.TabIndex = 48
        Me.Label19.Text = "Page Counts"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.Location = New System.Drawing.Point(64, 14)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(76, 12)
        Me.Label17.TabIndex = 47
        Me.Label17.Text = "Start Address"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(5, 14)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(40, 12)
        Me.Label16.TabIndex = 46
        Me.Label16.Text = "Region"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(268, 285)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 33
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Location = New System.Drawing.Point(187, 285)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 34
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'frmNuvotonM4xxConfig
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(347, 313)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNuvotonM4xxConfig"
        Me.ShowInTaskbar = False
        Me.Text = "M4xx Configuration Settings Form"
        CType(Me.NumericUpDownPage0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownPage1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownPage2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownPage3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabXOM.ResumeLayout(False)
        Me.TabXOM.PerformLayout()
        CType(Me.NumericUpDownStartAddr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownStartAddr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownStartAddr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownStartAddr0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CheckBoxXOM0 As CheckBox
    Friend WithEvents CheckBoxXOM1 As CheckBox
    Friend WithEvents CheckBoxXOM2 As CheckBox
    Friend WithEvents CheckBoxDebugMode0 As CheckBox
    Friend WithEvents NumericUpDownPage0 As NumericUpDown
    Friend WithEvents NumericUpDownPage1 As NumericUpDown
    Friend WithEvents CheckBoxDebugMode1 As CheckBox
    Friend WithEvents NumericUpDownPage2 As NumericUpDown
    Friend WithEvents CheckBoxDebugMode2 As CheckBox
    Friend WithEvents NumericUpDownPage3 As NumericUpDown
    Friend WithEvents CheckBoxDebugMode3 As CheckBox
    Friend WithEvents CheckBoxXOM3 As CheckBox
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabXOM As TabPage
    Friend WithEvents Label20 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents ButtonOK As Button
    Friend WithEvents NumericUpDownStartAddr3 As NumericUpDown
    Friend WithEvents NumericUpDownStartAddr2 As NumericUpDown
    Friend WithEvents NumericUpDownStartAddr1 As NumericUpDown
    Friend WithEvents NumericUpDownStartAddr0 As NumericUpDown
End Class
