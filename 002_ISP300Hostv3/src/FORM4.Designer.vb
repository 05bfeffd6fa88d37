<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form4
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me._Text_ID16 = New System.Windows.Forms.TextBox
        Me._Text_ID15 = New System.Windows.Forms.TextBox
        Me._Text_ID14 = New System.Windows.Forms.TextBox
        Me._Text_ID13 = New System.Windows.Forms.TextBox
        Me._Text_ID12 = New System.Windows.Forms.TextBox
        Me._Text_ID11 = New System.Windows.Forms.TextBox
        Me._Text_ID10 = New System.Windows.Forms.TextBox
        Me._Text_ID09 = New System.Windows.Forms.TextBox
        Me._Text_ID08 = New System.Windows.Forms.TextBox
        Me._Text_ID07 = New System.Windows.Forms.TextBox
        Me._Text_ID06 = New System.Windows.Forms.TextBox
        Me._Text_ID05 = New System.Windows.Forms.TextBox
        Me._Text_ID04 = New System.Windows.Forms.TextBox
        Me._Text_ID03 = New System.Windows.Forms.TextBox
        Me._Text_ID02 = New System.Windows.Forms.TextBox
        Me._Text_ID01 = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Sector32 = New System.Windows.Forms.CheckBox
        Me.Sector0 = New System.Windows.Forms.CheckBox
        Me.Sector27 = New System.Windows.Forms.CheckBox
        Me.Sector28 = New System.Windows.Forms.CheckBox
        Me.Sector26 = New System.Windows.Forms.CheckBox
        Me.Sector29 = New System.Windows.Forms.CheckBox
        Me.Sector25 = New System.Windows.Forms.CheckBox
        Me.Sector30 = New System.Windows.Forms.CheckBox
        Me.Sector24 = New System.Windows.Forms.CheckBox
        Me.Sector31 = New System.Windows.Forms.CheckBox
        Me.Sector23 = New System.Windows.Forms.CheckBox
        Me.Sector1 = New System.Windows.Forms.CheckBox
        Me.Sector22 = New System.Windows.Forms.CheckBox
        Me.Sector2 = New System.Windows.Forms.CheckBox
        Me.Sector21 = New System.Windows.Forms.CheckBox
        Me.Sector3 = New System.Windows.Forms.CheckBox
        Me.Sector20 = New System.Windows.Forms.CheckBox
        Me.Sector4 = New System.Windows.Forms.CheckBox
        Me.Sector19 = New System.Windows.Forms.CheckBox
        Me.Sector5 = New System.Windows.Forms.CheckBox
        Me.Sector6 = New System.Windows.Forms.CheckBox
        Me.Sector7 = New System.Windows.Forms.CheckBox
        Me.Sector18 = New System.Windows.Forms.CheckBox
        Me.Sector8 = New System.Windows.Forms.CheckBox
        Me.Sector17 = New System.Windows.Forms.CheckBox
        Me.Sector9 = New System.Windows.Forms.CheckBox
        Me.Sector15 = New System.Windows.Forms.CheckBox
        Me.Sector16 = New System.Windows.Forms.CheckBox
        Me.Sector10 = New System.Windows.Forms.CheckBox
        Me.Sector11 = New System.Windows.Forms.CheckBox
        Me.Sector14 = New System.Windows.Forms.CheckBox
        Me.Sector12 = New System.Windows.Forms.CheckBox
        Me.Sector13 = New System.Windows.Forms.CheckBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me._Text_ID16)
        Me.GroupBox2.Controls.Add(Me._Text_ID15)
        Me.GroupBox2.Controls.Add(Me._Text_ID14)
        Me.GroupBox2.Controls.Add(Me._Text_ID13)
        Me.GroupBox2.Controls.Add(Me._Text_ID12)
        Me.GroupBox2.Controls.Add(Me._Text_ID11)
        Me.GroupBox2.Controls.Add(Me._Text_ID10)
        Me.GroupBox2.Controls.Add(Me._Text_ID09)
        Me.GroupBox2.Controls.Add(Me._Text_ID08)
        Me.GroupBox2.Controls.Add(Me._Text_ID07)
        Me.GroupBox2.Controls.Add(Me._Text_ID06)
        Me.GroupBox2.Controls.Add(Me._Text_ID05)
        Me.GroupBox2.Controls.Add(Me._Text_ID04)
        Me.GroupBox2.Controls.Add(Me._Text_ID03)
        Me.GroupBox2.Controls.Add(Me._Text_ID02)
        Me.GroupBox2.Controls.Add(Me._Text_ID01)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(244, 78)
        Me.GroupBox2.TabIndex = 34
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Security Key Code"
        '
        '_Text_ID16
        '
        Me._Text_ID16.Location = New System.Drawing.Point(201, 46)
        Me._Text_ID16.MaxLength = 2
        Me._Text_ID16.Name = "_Text_ID16"
        Me._Text_ID16.Size = New System.Drawing.Size(25, 19)
        Me._Text_ID16.TabIndex = 15
        Me._Text_ID16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text_ID15
        '
        Me._Text_ID15.Location = New System.Drawing.Point(175, 46)
        Me._Text_ID15.MaxLength = 2
        Me._Text_ID15.Name = "_Text_ID15"
        Me._Text_ID15.Size = New System.Drawing.Size(25, 19)
        Me._Text_ID15.TabIndex = 14
        Me._Text_ID15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text_ID14
        '
        Me._Text_ID14.Location = New System.Drawing.Point(149, 46)
        Me._Text_ID14.MaxLength = 2
        Me._Text_ID14.Name = "_Text_ID14"
        Me._Text_ID14.Size = New System.Drawing.Size(25, 19)
        Me._Text_ID14.TabIndex = 13
        Me._Text_ID14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text_ID13
        '
        Me._Text_ID13.Location = New System.Drawing.Point(123, 46)
        Me._Text_ID13.MaxLength = 2
        Me._Text_ID13.Name = "_Text_ID13"
        Me._Text_ID13.Size = New System.Drawing.Size(25, 19)
        Me._Text_ID13.TabIndex = 12
        Me._Text_ID13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text_ID12
        '
        Me._Text_ID12.Location = New System.Drawing.Point(97, 46)
        Me._Text_ID12.MaxLength = 2
        Me._Text_ID12.Name = "_Text_ID12"
        Me._Text_ID12.Size = New System.Drawing.Size(25, 19)
        Me._Text_ID12.TabIndex = 11
        Me._Text_ID12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text_ID11
        '
        Me._Text_ID11.Location = New System.Drawing.Point(71, 46)
        Me._Text_ID11.MaxLength = 2
        Me._Text_ID11.Name = "_Text_ID11"
        Me._Text_ID11.Size = New System.Drawing.Size(25, 19)
        Me._Text_ID11.TabIndex = 10
        Me._Text_ID11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text_ID10
        '
        Me._Text_ID10.Location = New System.Drawing.Point(45, 46)
        Me._Text_ID10.MaxLength = 2
        Me._Text_ID10.Name = "_Text_ID10"
        Me._Text_ID10.Size = New System.Drawing.Size(25, 19)
        Me._Text_ID10.TabIndex = 9
        Me._Text_ID10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text_ID09
        '
        Me._Text_ID09.Location = New System.Drawing.Point(19, 46)
        Me._Text_ID09.MaxLength = 2
        Me._Text_ID09.Name = "_Text_ID09"
        Me._Text_ID09.Size = New System.Drawing.Size(25, 19)
        Me._Text_ID09.TabIndex = 8
        Me._Text_ID09.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text_ID08
        '
        Me._Text_ID08.Location = New System.Drawing.Point(201, 21)
        Me._Text_ID08.MaxLength = 2
        Me._Text_ID08.Name = "_Text_ID08"
        Me._Text_ID08.Size = New System.Drawing.Size(25, 19)
        Me._Text_ID08.TabIndex = 7
        Me._Text_ID08.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text_ID07
        '
        Me._Text_ID07.Location = New System.Drawing.Point(175, 21)
        Me._Text_ID07.MaxLength = 2
        Me._Text_ID07.Name = "_Text_ID07"
        Me._Text_ID07.Size = New System.Drawing.Size(25, 19)
        Me._Text_ID07.TabIndex = 6
        Me._Text_ID07.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text_ID06
        '
        Me._Text_ID06.Location = New System.Drawing.Point(149, 21)
        Me._Text_ID06.MaxLength = 2
        Me._Text_ID06.Name = "_Text_ID06"
        Me._Text_ID06.Size = New System.Drawing.Size(25, 19)
        Me._Text_ID06.TabIndex = 5
        Me._Text_ID06.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text_ID05
        '
        Me._Text_ID05.Location = New System.Drawing.Point(123, 21)
        Me._Text_ID05.MaxLength = 2
        Me._Text_ID05.Name = "_Text_ID05"
        Me._Text_ID05.Size = New System.Drawing.Size(25, 19)
        Me._Text_ID05.TabIndex = 4
        Me._Text_ID05.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text_ID04
        '
        Me._Text_ID04.Location = New System.Drawing.Point(97, 21)
        Me._Text_ID04.MaxLength = 2
        Me._Text_ID04.Name = "_Text_ID04"
        Me._Text_ID04.Size = New System.Drawing.Size(25, 19)
        Me._Text_ID04.TabIndex = 3
        Me._Text_ID04.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text_ID03
        '
        Me._Text_ID03.Location = New System.Drawing.Point(71, 21)
        Me._Text_ID03.MaxLength = 2
        Me._Text_ID03.Name = "_Text_ID03"
        Me._Text_ID03.Size = New System.Drawing.Size(25, 19)
        Me._Text_ID03.TabIndex = 2
        Me._Text_ID03.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text_ID02
        '
        Me._Text_ID02.Location = New System.Drawing.Point(45, 21)
        Me._Text_ID02.MaxLength = 2
        Me._Text_ID02.Name = "_Text_ID02"
        Me._Text_ID02.Size = New System.Drawing.Size(25, 19)
        Me._Text_ID02.TabIndex = 1
        Me._Text_ID02.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Text_ID01
        '
        Me._Text_ID01.Location = New System.Drawing.Point(19, 21)
        Me._Text_ID01.MaxLength = 2
        Me._Text_ID01.Name = "_Text_ID01"
        Me._Text_ID01.Size = New System.Drawing.Size(25, 19)
        Me._Text_ID01.TabIndex = 0
        Me._Text_ID01.Text = "FF"
        Me._Text_ID01.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Sector32)
        Me.GroupBox1.Controls.Add(Me.Sector0)
        Me.GroupBox1.Controls.Add(Me.Sector27)
        Me.GroupBox1.Controls.Add(Me.Sector28)
        Me.GroupBox1.Controls.Add(Me.Sector26)
        Me.GroupBox1.Controls.Add(Me.Sector29)
        Me.GroupBox1.Controls.Add(Me.Sector25)
        Me.GroupBox1.Controls.Add(Me.Sector30)
        Me.GroupBox1.Controls.Add(Me.Sector24)
        Me.GroupBox1.Controls.Add(Me.Sector31)
        Me.GroupBox1.Controls.Add(Me.Sector23)
        Me.GroupBox1.Controls.Add(Me.Sector1)
        Me.GroupBox1.Controls.Add(Me.Sector22)
        Me.GroupBox1.Controls.Add(Me.Sector2)
        Me.GroupBox1.Controls.Add(Me.Sector21)
        Me.GroupBox1.Controls.Add(Me.Sector3)
        Me.GroupBox1.Controls.Add(Me.Sector20)
        Me.GroupBox1.Controls.Add(Me.Sector4)
        Me.GroupBox1.Controls.Add(Me.Sector19)
        Me.GroupBox1.Controls.Add(Me.Sector5)
        Me.GroupBox1.Controls.Add(Me.Sector6)
        Me.GroupBox1.Controls.Add(Me.Sector7)
        Me.GroupBox1.Controls.Add(Me.Sector18)
        Me.GroupBox1.Controls.Add(Me.Sector8)
        Me.GroupBox1.Controls.Add(Me.Sector17)
        Me.GroupBox1.Controls.Add(Me.Sector9)
        Me.GroupBox1.Controls.Add(Me.Sector15)
        Me.GroupBox1.Controls.Add(Me.Sector16)
        Me.GroupBox1.Controls.Add(Me.Sector10)
        Me.GroupBox1.Controls.Add(Me.Sector11)
        Me.GroupBox1.Controls.Add(Me.Sector14)
        Me.GroupBox1.Controls.Add(Me.Sector12)
        Me.GroupBox1.Controls.Add(Me.Sector13)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 82)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(330, 112)
        Me.GroupBox1.TabIndex = 35
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sector Protect"
        '
        'Sector32
        '
        Me.Sector32.AutoSize = True
        Me.Sector32.Location = New System.Drawing.Point(8, 90)
        Me.Sector32.Name = "Sector32"
        Me.Sector32.Size = New System.Drawing.Size(39, 16)
        Me.Sector32.TabIndex = 32
        Me.Sector32.Text = "BT"
        Me.Sector32.UseVisualStyleBackColor = True
        '
        'Sector0
        '
        Me.Sector0.AutoSize = True
        Me.Sector0.Location = New System.Drawing.Point(8, 18)
        Me.Sector0.Name = "Sector0"
        Me.Sector0.Size = New System.Drawing.Size(36, 16)
        Me.Sector0.TabIndex = 0
        Me.Sector0.Text = "00"
        Me.Sector0.UseVisualStyleBackColor = True
        '
        'Sector27
        '
        Me.Sector27.AutoSize = True
        Me.Sector27.Location = New System.Drawing.Point(128, 72)
        Me.Sector27.Name = "Sector27"
        Me.Sector27.Size = New System.Drawing.Size(36, 16)
        Me.Sector27.TabIndex = 27
        Me.Sector27.Text = "27"
        Me.Sector27.UseVisualStyleBackColor = True
        '
        'Sector28
        '
        Me.Sector28.AutoSize = True
        Me.Sector28.Location = New System.Drawing.Point(168, 72)
        Me.Sector28.Name = "Sector28"
        Me.Sector28.Size = New System.Drawing.Size(36, 16)
        Me.Sector28.TabIndex = 28
        Me.Sector28.Text = "28"
        Me.Sector28.UseVisualStyleBackColor = True
        '
        'Sector26
        '
        Me.Sector26.AutoSize = True
        Me.Sector26.Location = New System.Drawing.Point(88, 72)
        Me.Sector26.Name = "Sector26"
        Me.Sector26.Size = New System.Drawing.Size(36, 16)
        Me.Sector26.TabIndex = 26
        Me.Sector26.Text = "26"
        Me.Sector26.UseVisualStyleBackColor = True
        '
        'Sector29
        '
        Me.Sector29.AutoSize = True
        Me.Sector29.Location = New System.Drawing.Point(208, 72)
        Me.Sector29.Name = "Sector29"
        Me.Sector29.Size = New System.Drawing.Size(36, 16)
        Me.Sector29.TabIndex = 29
        Me.Sector29.Text = "29"
        Me.Sector29.UseVisualStyleBackColor = True
        '
        'Sector25
        '
        Me.Sector25.AutoSize = True
        Me.Sector25.Location = New System.Drawing.Point(48, 72)
        Me.Sector25.Name = "Sector25"
        Me.Sector25.Size = New System.Drawing.Size(36, 16)
        Me.Sector25.TabIndex = 25
        Me.Sector25.Text = "25"
        Me.Sector25.UseVisualStyleBackColor = True
        '
        'Sector30
        '
        Me.Sector30.AutoSize = True
        Me.Sector30.Location = New System.Drawing.Point(248, 72)
        Me.Sector30.Name = "Sector30"
        Me.Sector30.Size = New System.Drawing.Size(36, 16)
        Me.Sector30.TabIndex = 30
        Me.Sector30.Text = "30"
        Me.Sector30.UseVisualStyleBackColor = True
        '
        'Sector24
        '
        Me.Sector24.AutoSize = True
        Me.Sector24.Location = New System.Drawing.Point(8, 72)
        Me.Sector24.Name = "Sector24"
        Me.Sector24.Size = New System.Drawing.Size(36, 16)
        Me.Sector24.TabIndex = 24
        Me.Sector24.Text = "24"
        Me.Sector24.UseVisualStyleBackColor = True
        '
        'Sector31
        '
        Me.Sector31.AutoSize = True
        Me.Sector31.Location = New System.Drawing.Point(288, 72)
        Me.Sector31.Name = "Sector31"
        Me.Sector31.Size = New System.Drawing.Size(36, 16)
        Me.Sector31.TabIndex = 31
        Me.Sector31.Text = "31"
        Me.Sector31.UseVisualStyleBackColor = True
        '
        'Sector23
        '
        Me.Sector23.AutoSize = True
        Me.Sector23.Location = New System.Drawing.Point(288, 54)
        Me.Sector23.Name = "Sector23"
        Me.Sector23.Size = New System.Drawing.Size(36, 16)
        Me.Sector23.TabIndex = 23
        Me.Sector23.Text = "23"
        Me.Sector23.UseVisualStyleBackColor = True
        '
        'Sector1
        '
        Me.Sector1.AutoSize = True
        Me.Sector1.Location = New System.Drawing.Point(48, 18)
        Me.Sector1.Name = "Sector1"
        Me.Sector1.Size = New System.Drawing.Size(36, 16)
        Me.Sector1.TabIndex = 1
        Me.Sector1.Text = "01"
        Me.Sector1.UseVisualStyleBackColor = True
        '
        'Sector22
        '
        Me.Sector22.AutoSize = True
        Me.Sector22.Location = New System.Drawing.Point(248, 54)
        Me.Sector22.Name = "Sector22"
        Me.Sector22.Size = New System.Drawing.Size(36, 16)
        Me.Sector22.TabIndex = 22
        Me.Sector22.Text = "22"
        Me.Sector22.UseVisualStyleBackColor = True
        '
        'Sector2
        '
        Me.Sector2.AutoSize = True
        Me.Sector2.Location = New System.Drawing.Point(88, 18)
        Me.Sector2.Name = "Sector2"
        Me.Sector2.Size = New System.Drawing.Size(36, 16)
        Me.Sector2.TabIndex = 2
        Me.Sector2.Text = "02"
        Me.Sector2.UseVisualStyleBackColor = True
        '
        'Sector21
        '
        Me.Sector21.AutoSize = True
        Me.Sector21.Location = New System.Drawing.Point(208, 54)
        Me.Sector21.Name = "Sector21"
        Me.Sector21.Size = New System.Drawing.Size(36, 16)
        Me.Sector21.TabIndex = 21
        Me.Sector21.Text = "21"
        Me.Sector21.UseVisualStyleBackColor = True
        '
        'Sector3
        '
        Me.Sector3.AutoSize = True
        Me.Sector3.Location = New System.Drawing.Point(128, 18)
        Me.Sector3.Name = "Sector3"
        Me.Sector3.Size = New System.Drawing.Size(36, 16)
        Me.Sector3.TabIndex = 3
        Me.Sector3.Text = "03"
        Me.Sector3.UseVisualStyleBackColor = True
        '
        'Sector20
        '
        Me.Sector20.AutoSize = True
        Me.Sector20.Location = New System.Drawing.Point(168, 54)
        Me.Sector20.Name = "Sector20"
        Me.Sector20.Size = New System.Drawing.Size(36, 16)
        Me.Sector20.TabIndex = 20
        Me.Sector20.Text = "20"
        Me.Sector20.UseVisualStyleBackColor = True
        '
        'Sector4
        '
        Me.Sector4.AutoSize = True
        Me.Sector4.Location = New System.Drawing.Point(168, 18)
        Me.Sector4.Name = "Sector4"
        Me.Sector4.Size = New System.Drawing.Size(36, 16)
        Me.Sector4.TabIndex = 4
        Me.Sector4.Text = "04"
        Me.Sector4.UseVisualStyleBackColor = True
        '
        'Sector19
        '
        Me.Sector19.AutoSize = True
        Me.Sector19.Location = New System.Drawing.Point(128, 54)
        Me.Sector19.Name = "Sector19"
        Me.Sector19.Size = New System.Drawing.Size(36, 16)
        Me.Sector19.TabIndex = 19
        Me.Sector19.Text = "19"
        Me.Sector19.UseVisualStyleBackColor = True
        '
        'Sector5
        '
        Me.Sector5.AutoSize = True
        Me.Sector5.Location = New System.Drawing.Point(208, 18)
        Me.Sector5.Name = "Sector5"
        Me.Sector5.Size = New System.Drawing.Size(36, 16)
        Me.Sector5.TabIndex = 5
        Me.Sector5.Text = "05"
        Me.Sector5.UseVisualStyleBackColor = True
        '
        'Sector6
        '
        Me.Sector6.AutoSize = True
        Me.Sector6.Location = New System.Drawing.Point(248, 18)
        Me.Sector6.Name = "Sector6"
        Me.Sector6.Size = New System.Drawing.Size(36, 16)
        Me.Sector6.TabIndex = 6
        Me.Sector6.Text = "06"
        Me.Sector6.UseVisualStyleBackColor = True
        '
        'Sector7
        '
        Me.Sector7.AutoSize = True
        Me.Sector7.Location = New System.Drawing.Point(288, 18)
        Me.Sector7.Name = "Sector7"
        Me.Sector7.Size = New System.Drawing.Size(36, 16)
        Me.Sector7.TabIndex = 7
        Me.Sector7.Text = "07"
        Me.Sector7.UseVisualStyleBackColor = True
        '
        'Sector18
        '
        Me.Sector18.AutoSize = True
        Me.Sector18.Location = New System.Drawing.Point(88, 54)
        Me.Sector18.Name = "Sector18"
        Me.Sector18.Size = New System.Drawing.Size(36, 16)
        Me.Sector18.TabIndex = 18
        Me.Sector18.Text = "18"
        Me.Sector18.UseVisualStyleBackColor = True
        '
        'Sector8
        '
        Me.Sector8.AutoSize = True
        Me.Sector8.Location = New System.Drawing.Point(8, 36)
        Me.Sector8.Name = "Sector8"
        Me.Sector8.Size = New System.Drawing.Size(36, 16)
        Me.Sector8.TabIndex = 8
        Me.Sector8.Text = "08"
        Me.Sector8.UseVisualStyleBackColor = True
        '
        'Sector17
        '
        Me.Sector17.AutoSize = True
        Me.Sector17.Location = New System.Drawing.Point(48, 54)
        Me.Sector17.Name = "Sector17"
        Me.Sector17.Size = New System.Drawing.Size(36, 16)
        Me.Sector17.TabIndex = 17
        Me.Sector17.Text = "17"
        Me.Sector17.UseVisualStyleBackColor = True
        '
        'Sector9
        '
        Me.Sector9.AutoSize = True
        Me.Sector9.Location = New System.Drawing.Point(48, 36)
        Me.Sector9.Name = "Sector9"
        Me.Sector9.Size = New System.Drawing.Size(36, 16)
        Me.Sector9.TabIndex = 9
        Me.Sector9.Text = "09"
        Me.Sector9.UseVisualStyleBackColor = True
        '
        'Sector15
        '
        Me.Sector15.AutoSize = True
        Me.Sector15.Location = New System.Drawing.Point(288, 36)
        Me.Sector15.Name = "Sector15"
        Me.Sector15.Size = New System.Drawing.Size(36, 16)
        Me.Sector15.TabIndex = 15
        Me.Sector15.Text = "15"
        Me.Sector15.UseVisualStyleBackColor = True
        '
        'Sector16
        '
        Me.Sector16.AutoSize = True
        Me.Sector16.Location = New System.Drawing.Point(8, 54)
        Me.Sector16.Name = "Sector16"
        Me.Sector16.Size = New System.Drawing.Size(36, 16)
        Me.Sector16.TabIndex = 16
        Me.Sector16.Text = "16"
        Me.Sector16.UseVisualStyleBackColor = True
        '
        'Sector10
        '
        Me.Sector10.AutoSize = True
        Me.Sector10.Location = New System.Drawing.Point(88, 36)
        Me.Sector10.Name = "Sector10"
        Me.Sector10.Size = New System.Drawing.Size(36, 16)
        Me.Sector10.TabIndex = 10
        Me.Sector10.Text = "10"
        Me.Sector10.UseVisualStyleBackColor = True
        '
        'Sector11
        '
        Me.Sector11.AutoSize = True
        Me.Sector11.Location = New System.Drawing.Point(128, 36)
        Me.Sector11.Name = "Sector11"
        Me.Sector11.Size = New System.Drawing.Size(36, 16)
        Me.Sector11.TabIndex = 11
        Me.Sector11.Text = "11"
        Me.Sector11.UseVisualStyleBackColor = True
        '
        'Sector14
        '
        Me.Sector14.AutoSize = True
        Me.Sector14.Location = New System.Drawing.Point(248, 36)
        Me.Sector14.Name = "Sector14"
        Me.Sector14.Size = New System.Drawing.Size(36, 16)
        Me.Sector14.TabIndex = 14
        Me.Sector14.Text = "14"
        Me.Sector14.UseVisualStyleBackColor = True
        '
        'Sector12
        '
        Me.Sector12.AutoSize = True
        Me.Sector12.Location = New System.Drawing.Point(168, 36)
        Me.Sector12.Name = "Sector12"
        Me.Sector12.Size = New System.Drawing.Size(36, 16)
        Me.Sector12.TabIndex = 12
        Me.Sector12.Text = "12"
        Me.Sector12.UseVisualStyleBackColor = True
        '
        'Sector13
        '
        Me.Sector13.AutoSize = True
        Me.Sector13.Location = New System.Drawing.Point(208, 36)
        Me.Sector13.Name = "Sector13"
        Me.Sector13.Size = New System.Drawing.Size(36, 16)
        Me.Sector13.TabIndex = 13
        Me.Sector13.Text = "13"
        Me.Sector13.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(257, 10)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(74, 30)
        Me.Button3.TabIndex = 36
        Me.Button3.Text = "Set"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(257, 48)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(74, 30)
        Me.Button1.TabIndex = 37
        Me.Button1.Text = "Clear"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(257, 200)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(74, 24)
        Me.Button2.TabIndex = 38
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Form4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(337, 227)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form4"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Security & Protect"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents _Text_ID16 As System.Windows.Forms.TextBox
    Friend WithEvents _Text_ID15 As System.Windows.Forms.TextBox
    Friend WithEvents _Text_ID14 As System.Windows.Forms.TextBox
    Friend WithEvents _Text_ID13 As System.Windows.Forms.TextBox
    Friend WithEvents _Text_ID12 As System.Windows.Forms.TextBox
    Friend WithEvents _Text_ID11 As System.Windows.Forms.TextBox
    Friend WithEvents _Text_ID10 As System.Windows.Forms.TextBox
    Friend WithEvents _Text_ID09 As System.Windows.Forms.TextBox
    Friend WithEvents _Text_ID08 As System.Windows.Forms.TextBox
    Friend WithEvents _Text_ID07 As System.Windows.Forms.TextBox
    Friend WithEvents _Text_ID06 As System.Windows.Forms.TextBox
    Friend WithEvents _Text_ID05 As System.Windows.Forms.TextBox
    Friend WithEvents _Text_ID04 As System.Windows.Forms.TextBox
    Friend WithEvents _Text_ID03 As System.Windows.Forms.TextBox
    Friend WithEvents _Text_ID02 As System.Windows.Forms.TextBox
    Friend WithEvents _Text_ID01 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Sector0 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector27 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector28 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector26 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector29 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector25 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector30 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector24 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector31 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector23 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector1 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector22 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector2 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector21 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector3 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector20 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector4 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector19 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector5 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector6 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector7 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector18 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector8 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector17 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector9 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector15 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector16 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector10 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector11 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector14 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector12 As System.Windows.Forms.CheckBox
    Friend WithEvents Sector13 As System.Windows.Forms.CheckBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Sector32 As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
