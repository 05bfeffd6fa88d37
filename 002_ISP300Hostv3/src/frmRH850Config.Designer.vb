<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRH850Config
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRH850Config))
        Me.LockBitCheckBox = New System.Windows.Forms.CheckBox
        Me.OTPCheckBox = New System.Windows.Forms.CheckBox
        Me.OPBT0TextBox = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.OPBT1TextBox = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.OPBT2TextBox = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.OPBT3TextBox = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.OPBT4TextBox = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.OPBT5TextBox = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.OPBT6TextBox = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.OPBT7TextBox = New System.Windows.Forms.TextBox
        Me.OPBTCheckBox = New System.Windows.Forms.CheckBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.OptionBytesGroupBox = New System.Windows.Forms.GroupBox
        Me.LockBitGroupBox = New System.Windows.Forms.GroupBox
        Me.OTPGroupBox = New System.Windows.Forms.GroupBox
        Me.SecuritySettingsGroupBox = New System.Windows.Forms.GroupBox
        Me.IDCodeGroupBox = New System.Windows.Forms.GroupBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.IDCodeTextBox = New System.Windows.Forms.TextBox
        Me.IDCodeCheckBox = New System.Windows.Forms.CheckBox
        Me.CommandProtectionGroupBox = New System.Windows.Forms.GroupBox
        Me.ReadProtectCheckBox = New System.Windows.Forms.CheckBox
        Me.WriteProtectCheckBox = New System.Windows.Forms.CheckBox
        Me.EraseProtectCheckBox = New System.Windows.Forms.CheckBox
        Me.IDAuthenticationRadioButton = New System.Windows.Forms.RadioButton
        Me.CommandProtectionRadioButton = New System.Windows.Forms.RadioButton
        Me.SecuritySettingsCheckBox = New System.Windows.Forms.CheckBox
        Me.ConnectionCheckBox = New System.Windows.Forms.CheckBox
        Me.CancelButton = New System.Windows.Forms.Button
        Me.OKButton = New System.Windows.Forms.Button
        Me.ConnectionSettingsGroupBox = New System.Windows.Forms.GroupBox
        Me.OptionBytesGroupBox.SuspendLayout()
        Me.LockBitGroupBox.SuspendLayout()
        Me.OTPGroupBox.SuspendLayout()
        Me.SecuritySettingsGroupBox.SuspendLayout()
        Me.IDCodeGroupBox.SuspendLayout()
        Me.CommandProtectionGroupBox.SuspendLayout()
        Me.ConnectionSettingsGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'LockBitCheckBox
        '
        Me.LockBitCheckBox.AutoSize = True
        Me.LockBitCheckBox.Location = New System.Drawing.Point(6, 18)
        Me.LockBitCheckBox.Name = "LockBitCheckBox"
        Me.LockBitCheckBox.Size = New System.Drawing.Size(99, 16)
        Me.LockBitCheckBox.TabIndex = 1
        Me.LockBitCheckBox.Text = "Set all lock bit"
        Me.LockBitCheckBox.UseVisualStyleBackColor = True
        '
        'OTPCheckBox
        '
        Me.OTPCheckBox.AutoSize = True
        Me.OTPCheckBox.Location = New System.Drawing.Point(6, 18)
        Me.OTPCheckBox.Name = "OTPCheckBox"
        Me.OTPCheckBox.Size = New System.Drawing.Size(83, 16)
        Me.OTPCheckBox.TabIndex = 2
        Me.OTPCheckBox.Text = "Set all OTP"
        Me.OTPCheckBox.UseVisualStyleBackColor = True
        '
        'OPBT0TextBox
        '
        Me.OPBT0TextBox.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OPBT0TextBox.Location = New System.Drawing.Point(53, 40)
        Me.OPBT0TextBox.Name = "OPBT0TextBox"
        Me.OPBT0TextBox.Size = New System.Drawing.Size(68, 22)
        Me.OPBT0TextBox.TabIndex = 3
        Me.OPBT0TextBox.Text = "FFFFFFFF"
        Me.OPBT0TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "OPBT0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "OPBT1"
        '
        'OPBT1TextBox
        '
        Me.OPBT1TextBox.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OPBT1TextBox.Location = New System.Drawing.Point(53, 65)
        Me.OPBT1TextBox.Name = "OPBT1TextBox"
        Me.OPBT1TextBox.Size = New System.Drawing.Size(68, 22)
        Me.OPBT1TextBox.TabIndex = 5
        Me.OPBT1TextBox.Text = "FFFFFFFF"
        Me.OPBT1TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 93)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 12)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "OPBT2"
        '
        'OPBT2TextBox
        '
        Me.OPBT2TextBox.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OPBT2TextBox.Location = New System.Drawing.Point(53, 90)
        Me.OPBT2TextBox.Name = "OPBT2TextBox"
        Me.OPBT2TextBox.Size = New System.Drawing.Size(68, 22)
        Me.OPBT2TextBox.TabIndex = 7
        Me.OPBT2TextBox.Text = "FFFFFFFF"
        Me.OPBT2TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 118)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 12)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "OPBT3"
        '
        'OPBT3TextBox
        '
        Me.OPBT3TextBox.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OPBT3TextBox.Location = New System.Drawing.Point(53, 115)
        Me.OPBT3TextBox.Name = "OPBT3TextBox"
        Me.OPBT3TextBox.Size = New System.Drawing.Size(68, 22)
        Me.OPBT3TextBox.TabIndex = 9
        Me.OPBT3TextBox.Text = "FFFFFFFF"
        Me.OPBT3TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 143)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "OPBT4"
        '
        'OPBT4TextBox
        '
        Me.OPBT4TextBox.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OPBT4TextBox.Location = New System.Drawing.Point(53, 140)
        Me.OPBT4TextBox.Name = "OPBT4TextBox"
        Me.OPBT4TextBox.Size = New System.Drawing.Size(68, 22)
        Me.OPBT4TextBox.TabIndex = 11
        Me.OPBT4TextBox.Text = "FFFFFFFF"
        Me.OPBT4TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 168)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 12)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "OPBT5"
        '
        'OPBT5TextBox
        '
        Me.OPBT5TextBox.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OPBT5TextBox.Location = New System.Drawing.Point(53, 165)
        Me.OPBT5TextBox.Name = "OPBT5TextBox"
        Me.OPBT5TextBox.Size = New System.Drawing.Size(68, 22)
        Me.OPBT5TextBox.TabIndex = 13
        Me.OPBT5TextBox.Text = "FFFFFFFF"
        Me.OPBT5TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 193)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 12)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "OPBT6"
        '
        'OPBT6TextBox
        '
        Me.OPBT6TextBox.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OPBT6TextBox.Location = New System.Drawing.Point(53, 190)
        Me.OPBT6TextBox.Name = "OPBT6TextBox"
        Me.OPBT6TextBox.Size = New System.Drawing.Size(68, 22)
        Me.OPBT6TextBox.TabIndex = 15
        Me.OPBT6TextBox.Text = "FFFFFFFF"
        Me.OPBT6TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 218)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 12)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "OPBT7"
        '
        'OPBT7TextBox
        '
        Me.OPBT7TextBox.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OPBT7TextBox.Location = New System.Drawing.Point(53, 215)
        Me.OPBT7TextBox.Name = "OPBT7TextBox"
        Me.OPBT7TextBox.Size = New System.Drawing.Size(68, 22)
        Me.OPBT7TextBox.TabIndex = 17
        Me.OPBT7TextBox.Text = "FFFFFFFF"
        Me.OPBT7TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'OPBTCheckBox
        '
        Me.OPBTCheckBox.AutoSize = True
        Me.OPBTCheckBox.Location = New System.Drawing.Point(6, 18)
        Me.OPBTCheckBox.Name = "OPBTCheckBox"
        Me.OPBTCheckBox.Size = New System.Drawing.Size(136, 16)
        Me.OPBTCheckBox.TabIndex = 19
        Me.OPBTCheckBox.Text = "OPBT settings enable"
        Me.OPBTCheckBox.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(127, 43)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 12)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "(Hex)"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(127, 68)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(33, 12)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "(Hex)"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(127, 118)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(33, 12)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "(Hex)"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(127, 93)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(33, 12)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "(Hex)"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(127, 168)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(33, 12)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "(Hex)"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(127, 143)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(33, 12)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "(Hex)"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(127, 218)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(33, 12)
        Me.Label15.TabIndex = 27
        Me.Label15.Text = "(Hex)"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(127, 193)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(33, 12)
        Me.Label16.TabIndex = 26
        Me.Label16.Text = "(Hex)"
        '
        'OptionBytesGroupBox
        '
        Me.OptionBytesGroupBox.Controls.Add(Me.OPBTCheckBox)
        Me.OptionBytesGroupBox.Controls.Add(Me.Label15)
        Me.OptionBytesGroupBox.Controls.Add(Me.OPBT0TextBox)
        Me.OptionBytesGroupBox.Controls.Add(Me.Label16)
        Me.OptionBytesGroupBox.Controls.Add(Me.Label1)
        Me.OptionBytesGroupBox.Controls.Add(Me.Label13)
        Me.OptionBytesGroupBox.Controls.Add(Me.OPBT1TextBox)
        Me.OptionBytesGroupBox.Controls.Add(Me.Label14)
        Me.OptionBytesGroupBox.Controls.Add(Me.Label2)
        Me.OptionBytesGroupBox.Controls.Add(Me.Label11)
        Me.OptionBytesGroupBox.Controls.Add(Me.OPBT2TextBox)
        Me.OptionBytesGroupBox.Controls.Add(Me.Label12)
        Me.OptionBytesGroupBox.Controls.Add(Me.Label3)
        Me.OptionBytesGroupBox.Controls.Add(Me.Label10)
        Me.OptionBytesGroupBox.Controls.Add(Me.OPBT3TextBox)
        Me.OptionBytesGroupBox.Controls.Add(Me.Label9)
        Me.OptionBytesGroupBox.Controls.Add(Me.Label4)
        Me.OptionBytesGroupBox.Controls.Add(Me.OPBT4TextBox)
        Me.OptionBytesGroupBox.Controls.Add(Me.Label8)
        Me.OptionBytesGroupBox.Controls.Add(Me.Label5)
        Me.OptionBytesGroupBox.Controls.Add(Me.OPBT7TextBox)
        Me.OptionBytesGroupBox.Controls.Add(Me.OPBT5TextBox)
        Me.OptionBytesGroupBox.Controls.Add(Me.Label7)
        Me.OptionBytesGroupBox.Controls.Add(Me.Label6)
        Me.OptionBytesGroupBox.Controls.Add(Me.OPBT6TextBox)
        Me.OptionBytesGroupBox.Location = New System.Drawing.Point(12, 106)
        Me.OptionBytesGroupBox.Name = "OptionBytesGroupBox"
        Me.OptionBytesGroupBox.Size = New System.Drawing.Size(178, 247)
        Me.OptionBytesGroupBox.TabIndex = 28
        Me.OptionBytesGroupBox.TabStop = False
        Me.OptionBytesGroupBox.Text = "Option Bytes Settings"
        '
        'LockBitGroupBox
        '
        Me.LockBitGroupBox.Controls.Add(Me.LockBitCheckBox)
        Me.LockBitGroupBox.Location = New System.Drawing.Point(12, 12)
        Me.LockBitGroupBox.Name = "LockBitGroupBox"
        Me.LockBitGroupBox.Size = New System.Drawing.Size(178, 39)
        Me.LockBitGroupBox.TabIndex = 29
        Me.LockBitGroupBox.TabStop = False
        Me.LockBitGroupBox.Text = "Lock Bit Settings"
        '
        'OTPGroupBox
        '
        Me.OTPGroupBox.Controls.Add(Me.OTPCheckBox)
        Me.OTPGroupBox.Location = New System.Drawing.Point(12, 57)
        Me.OTPGroupBox.Name = "OTPGroupBox"
        Me.OTPGroupBox.Size = New System.Drawing.Size(178, 43)
        Me.OTPGroupBox.TabIndex = 30
        Me.OTPGroupBox.TabStop = False
        Me.OTPGroupBox.Text = "OTP Settings"
        '
        'SecuritySettingsGroupBox
        '
        Me.SecuritySettingsGroupBox.Controls.Add(Me.IDCodeGroupBox)
        Me.SecuritySettingsGroupBox.Controls.Add(Me.CommandProtectionGroupBox)
        Me.SecuritySettingsGroupBox.Controls.Add(Me.IDAuthenticationRadioButton)
        Me.SecuritySettingsGroupBox.Controls.Add(Me.CommandProtectionRadioButton)
        Me.SecuritySettingsGroupBox.Controls.Add(Me.SecuritySettingsCheckBox)
        Me.SecuritySettingsGroupBox.Location = New System.Drawing.Point(196, 12)
        Me.SecuritySettingsGroupBox.Name = "SecuritySettingsGroupBox"
        Me.SecuritySettingsGroupBox.Size = New System.Drawing.Size(262, 265)
        Me.SecuritySettingsGroupBox.TabIndex = 31
        Me.SecuritySettingsGroupBox.TabStop = False
        Me.SecuritySettingsGroupBox.Text = "Security Settings"
        '
        'IDCodeGroupBox
        '
        Me.IDCodeGroupBox.Controls.Add(Me.Label17)
        Me.IDCodeGroupBox.Controls.Add(Me.IDCodeTextBox)
        Me.IDCodeGroupBox.Controls.Add(Me.IDCodeCheckBox)
        Me.IDCodeGroupBox.Location = New System.Drawing.Point(6, 188)
        Me.IDCodeGroupBox.Name = "IDCodeGroupBox"
        Me.IDCodeGroupBox.Size = New System.Drawing.Size(250, 69)
        Me.IDCodeGroupBox.TabIndex = 10
        Me.IDCodeGroupBox.TabStop = False
        Me.IDCodeGroupBox.Text = "ID Code"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(211, 24)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(33, 12)
        Me.Label17.TabIndex = 29
        Me.Label17.Text = "(Hex)"
        '
        'IDCodeTextBox
        '
        Me.IDCodeTextBox.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IDCodeTextBox.Location = New System.Drawing.Point(6, 41)
        Me.IDCodeTextBox.MaxLength = 32
        Me.IDCodeTextBox.Name = "IDCodeTextBox"
        Me.IDCodeTextBox.Size = New System.Drawing.Size(238, 22)
        Me.IDCodeTextBox.TabIndex = 28
        Me.IDCodeTextBox.Text = "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF"
        Me.IDCodeTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'IDCodeCheckBox
        '
        Me.IDCodeCheckBox.AutoSize = True
        Me.IDCodeCheckBox.Location = New System.Drawing.Point(6, 18)
        Me.IDCodeCheckBox.Name = "IDCodeCheckBox"
        Me.IDCodeCheckBox.Size = New System.Drawing.Size(111, 16)
        Me.IDCodeCheckBox.TabIndex = 7
        Me.IDCodeCheckBox.Text = "ID setting enable"
        Me.IDCodeCheckBox.UseVisualStyleBackColor = True
        '
        'CommandProtectionGroupBox
        '
        Me.CommandProtectionGroupBox.Controls.Add(Me.ReadProtectCheckBox)
        Me.CommandProtectionGroupBox.Controls.Add(Me.WriteProtectCheckBox)
        Me.CommandProtectionGroupBox.Controls.Add(Me.EraseProtectCheckBox)
        Me.CommandProtectionGroupBox.Location = New System.Drawing.Point(8, 87)
        Me.CommandProtectionGroupBox.Name = "CommandProtectionGroupBox"
        Me.CommandProtectionGroupBox.Size = New System.Drawing.Size(248, 88)
        Me.CommandProtectionGroupBox.TabIndex = 6
        Me.CommandProtectionGroupBox.TabStop = False
        Me.CommandProtectionGroupBox.Text = "Command Protection"
        '
        'ReadProtectCheckBox
        '
        Me.ReadProtectCheckBox.AutoSize = True
        Me.ReadProtectCheckBox.Location = New System.Drawing.Point(6, 62)
        Me.ReadProtectCheckBox.Name = "ReadProtectCheckBox"
        Me.ReadProtectCheckBox.Size = New System.Drawing.Size(176, 16)
        Me.ReadProtectCheckBox.TabIndex = 9
        Me.ReadProtectCheckBox.Text = "Prohibition of read commands"
        Me.ReadProtectCheckBox.UseVisualStyleBackColor = True
        '
        'WriteProtectCheckBox
        '
        Me.WriteProtectCheckBox.AutoSize = True
        Me.WriteProtectCheckBox.Location = New System.Drawing.Point(6, 40)
        Me.WriteProtectCheckBox.Name = "WriteProtectCheckBox"
        Me.WriteProtectCheckBox.Size = New System.Drawing.Size(219, 16)
        Me.WriteProtectCheckBox.TabIndex = 8
        Me.WriteProtectCheckBox.Text = "Prohibition of programming commands"
        Me.WriteProtectCheckBox.UseVisualStyleBackColor = True
        '
        'EraseProtectCheckBox
        '
        Me.EraseProtectCheckBox.AutoSize = True
        Me.EraseProtectCheckBox.Location = New System.Drawing.Point(6, 18)
        Me.EraseProtectCheckBox.Name = "EraseProtectCheckBox"
        Me.EraseProtectCheckBox.Size = New System.Drawing.Size(223, 16)
        Me.EraseProtectCheckBox.TabIndex = 7
        Me.EraseProtectCheckBox.Text = "Prohibition of block erasure commands"
        Me.EraseProtectCheckBox.UseVisualStyleBackColor = True
        '
        'IDAuthenticationRadioButton
        '
        Me.IDAuthenticationRadioButton.AutoSize = True
        Me.IDAuthenticationRadioButton.Location = New System.Drawing.Point(7, 65)
        Me.IDAuthenticationRadioButton.Name = "IDAuthenticationRadioButton"
        Me.IDAuthenticationRadioButton.Size = New System.Drawing.Size(141, 16)
        Me.IDAuthenticationRadioButton.TabIndex = 5
        Me.IDAuthenticationRadioButton.Text = "ID authentication mode"
        Me.IDAuthenticationRadioButton.UseVisualStyleBackColor = True
        '
        'CommandProtectionRadioButton
        '
        Me.CommandProtectionRadioButton.AutoSize = True
        Me.CommandProtectionRadioButton.Checked = True
        Me.CommandProtectionRadioButton.Location = New System.Drawing.Point(7, 43)
        Me.CommandProtectionRadioButton.Name = "CommandProtectionRadioButton"
        Me.CommandProtectionRadioButton.Size = New System.Drawing.Size(163, 16)
        Me.CommandProtectionRadioButton.TabIndex = 4
        Me.CommandProtectionRadioButton.TabStop = True
        Me.CommandProtectionRadioButton.Text = "Command　protection mode"
        Me.CommandProtectionRadioButton.UseVisualStyleBackColor = True
        '
        'SecuritySettingsCheckBox
        '
        Me.SecuritySettingsCheckBox.AutoSize = True
        Me.SecuritySettingsCheckBox.Location = New System.Drawing.Point(6, 18)
        Me.SecuritySettingsCheckBox.Name = "SecuritySettingsCheckBox"
        Me.SecuritySettingsCheckBox.Size = New System.Drawing.Size(148, 16)
        Me.SecuritySettingsCheckBox.TabIndex = 3
        Me.SecuritySettingsCheckBox.Text = "Security settings enable"
        Me.SecuritySettingsCheckBox.UseVisualStyleBackColor = True
        '
        'ConnectionCheckBox
        '
        Me.ConnectionCheckBox.AutoSize = True
        Me.ConnectionCheckBox.Location = New System.Drawing.Point(12, 25)
        Me.ConnectionCheckBox.Name = "ConnectionCheckBox"
        Me.ConnectionCheckBox.Size = New System.Drawing.Size(228, 28)
        Me.ConnectionCheckBox.TabIndex = 3
        Me.ConnectionCheckBox.Text = "Prohibition of connection of a dedicated" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "flash memory programmer"
        Me.ConnectionCheckBox.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ConnectionCheckBox.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(383, 367)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 32
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKButton.Location = New System.Drawing.Point(302, 367)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 23)
        Me.OKButton.TabIndex = 33
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'ConnectionSettingsGroupBox
        '
        Me.ConnectionSettingsGroupBox.Controls.Add(Me.ConnectionCheckBox)
        Me.ConnectionSettingsGroupBox.Location = New System.Drawing.Point(196, 283)
        Me.ConnectionSettingsGroupBox.Name = "ConnectionSettingsGroupBox"
        Me.ConnectionSettingsGroupBox.Size = New System.Drawing.Size(262, 70)
        Me.ConnectionSettingsGroupBox.TabIndex = 29
        Me.ConnectionSettingsGroupBox.TabStop = False
        Me.ConnectionSettingsGroupBox.Text = "Connection Settings"
        '
        'frmRH850Config
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(470, 406)
        Me.Controls.Add(Me.ConnectionSettingsGroupBox)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.SecuritySettingsGroupBox)
        Me.Controls.Add(Me.OTPGroupBox)
        Me.Controls.Add(Me.LockBitGroupBox)
        Me.Controls.Add(Me.OptionBytesGroupBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRH850Config"
        Me.ShowInTaskbar = False
        Me.Text = "RH850 Configuration Settings Form"
        Me.OptionBytesGroupBox.ResumeLayout(False)
        Me.OptionBytesGroupBox.PerformLayout()
        Me.LockBitGroupBox.ResumeLayout(False)
        Me.LockBitGroupBox.PerformLayout()
        Me.OTPGroupBox.ResumeLayout(False)
        Me.OTPGroupBox.PerformLayout()
        Me.SecuritySettingsGroupBox.ResumeLayout(False)
        Me.SecuritySettingsGroupBox.PerformLayout()
        Me.IDCodeGroupBox.ResumeLayout(False)
        Me.IDCodeGroupBox.PerformLayout()
        Me.CommandProtectionGroupBox.ResumeLayout(False)
        Me.CommandProtectionGroupBox.PerformLayout()
        Me.ConnectionSettingsGroupBox.ResumeLayout(False)
        Me.ConnectionSettingsGroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LockBitCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OTPCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OPBT0TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents OPBT1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents OPBT2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents OPBT3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents OPBT4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents OPBT5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents OPBT6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents OPBT7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents OPBTCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents OptionBytesGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LockBitGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents OTPGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SecuritySettingsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents IDCodeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents IDCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IDCodeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CommandProtectionGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ReadProtectCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents WriteProtectCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents EraseProtectCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents IDAuthenticationRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CommandProtectionRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SecuritySettingsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ConnectionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents ConnectionSettingsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
End Class
