<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDivider
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDivider))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Browse = New System.Windows.Forms.Button
        Me.FileNameText = New System.Windows.Forms.TextBox
        Me.Divide = New System.Windows.Forms.Button
        Me.CPU_Combo = New System.Windows.Forms.ComboBox
        Me.AreaCombo = New System.Windows.Forms.ComboBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtFileNameD = New System.Windows.Forms.TextBox
        Me.txtFileNameC = New System.Windows.Forms.TextBox
        Me.txtFileNameB = New System.Windows.Forms.TextBox
        Me.txtFileNameA = New System.Windows.Forms.TextBox
        Me.txtFileNameMain = New System.Windows.Forms.TextBox
        Me.MainProg = New System.Windows.Forms.TextBox
        Me.ex2 = New System.Windows.Forms.Label
        Me.DataBlkA = New System.Windows.Forms.TextBox
        Me.DataBlkB = New System.Windows.Forms.TextBox
        Me.DataBlkC = New System.Windows.Forms.TextBox
        Me.DataBlkD = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.ex1 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.Browse)
        Me.GroupBox1.Controls.Add(Me.FileNameText)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(8, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(587, 48)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Input File"
        '
        'Browse
        '
        Me.Browse.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Browse.Location = New System.Drawing.Point(503, 18)
        Me.Browse.Name = "Browse"
        Me.Browse.Size = New System.Drawing.Size(65, 23)
        Me.Browse.TabIndex = 1
        Me.Browse.Text = "Browse"
        Me.Browse.UseVisualStyleBackColor = False
        '
        'FileNameText
        '
        Me.FileNameText.AllowDrop = True
        Me.FileNameText.Location = New System.Drawing.Point(8, 19)
        Me.FileNameText.MaxLength = 512
        Me.FileNameText.Name = "FileNameText"
        Me.FileNameText.Size = New System.Drawing.Size(489, 20)
        Me.FileNameText.TabIndex = 0
        Me.FileNameText.Text = "Filename"
        '
        'Divide
        '
        Me.Divide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Divide.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Divide.ForeColor = System.Drawing.Color.Black
        Me.Divide.Location = New System.Drawing.Point(505, 440)
        Me.Divide.Name = "Divide"
        Me.Divide.Size = New System.Drawing.Size(86, 31)
        Me.Divide.TabIndex = 1
        Me.Divide.Text = "Divide"
        Me.Divide.UseVisualStyleBackColor = False
        '
        'CPU_Combo
        '
        Me.CPU_Combo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CPU_Combo.Location = New System.Drawing.Point(57, 92)
        Me.CPU_Combo.Name = "CPU_Combo"
        Me.CPU_Combo.Size = New System.Drawing.Size(121, 22)
        Me.CPU_Combo.TabIndex = 2
        Me.CPU_Combo.Text = "CPU"
        '
        'AreaCombo
        '
        Me.AreaCombo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AreaCombo.Location = New System.Drawing.Point(253, 93)
        Me.AreaCombo.Name = "AreaCombo"
        Me.AreaCombo.Size = New System.Drawing.Size(56, 22)
        Me.AreaCombo.TabIndex = 3
        Me.AreaCombo.Text = "Area"
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(49, 47)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 4
        Me.TextBox1.Text = "TextBox1"
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(49, 79)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(100, 20)
        Me.TextBox2.TabIndex = 5
        Me.TextBox2.Text = "TextBox2"
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(49, 111)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(100, 20)
        Me.TextBox3.TabIndex = 6
        Me.TextBox3.Text = "TextBox3"
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(49, 143)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(100, 20)
        Me.TextBox4.TabIndex = 7
        Me.TextBox4.Text = "TextBox4"
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox5.Location = New System.Drawing.Point(49, 175)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(100, 20)
        Me.TextBox5.TabIndex = 8
        Me.TextBox5.Text = "TextBox5"
        '
        'TextBox6
        '
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox6.Location = New System.Drawing.Point(159, 47)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(100, 20)
        Me.TextBox6.TabIndex = 9
        Me.TextBox6.Text = "TextBox6"
        '
        'TextBox7
        '
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox7.Location = New System.Drawing.Point(160, 79)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(100, 20)
        Me.TextBox7.TabIndex = 10
        Me.TextBox7.Text = "TextBox7"
        '
        'TextBox8
        '
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox8.Location = New System.Drawing.Point(159, 111)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(100, 20)
        Me.TextBox8.TabIndex = 11
        Me.TextBox8.Text = "TextBox8"
        '
        'TextBox9
        '
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox9.Location = New System.Drawing.Point(159, 143)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(100, 20)
        Me.TextBox9.TabIndex = 12
        Me.TextBox9.Text = "TextBox9"
        '
        'TextBox10
        '
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox10.Location = New System.Drawing.Point(159, 175)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(100, 20)
        Me.TextBox10.TabIndex = 13
        Me.TextBox10.Text = "TextBox10"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(15, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(16, 16)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "1"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(15, 81)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(16, 16)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "2"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(15, 113)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(16, 16)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "3"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(15, 145)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(16, 16)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "4"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(15, 177)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(16, 16)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "5"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(23, 145)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 16)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "Area"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(55, 145)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(112, 16)
        Me.Label12.TabIndex = 25
        Me.Label12.Text = "Start Address(hex)"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(157, 25)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(64, 16)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "Size(hex)"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(262, 25)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(135, 16)
        Me.Label14.TabIndex = 27
        Me.Label14.Text = "Output File Name*"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtFileNameD)
        Me.GroupBox2.Controls.Add(Me.txtFileNameC)
        Me.GroupBox2.Controls.Add(Me.txtFileNameB)
        Me.GroupBox2.Controls.Add(Me.txtFileNameA)
        Me.GroupBox2.Controls.Add(Me.txtFileNameMain)
        Me.GroupBox2.Controls.Add(Me.TextBox10)
        Me.GroupBox2.Controls.Add(Me.TextBox9)
        Me.GroupBox2.Controls.Add(Me.TextBox8)
        Me.GroupBox2.Controls.Add(Me.TextBox7)
        Me.GroupBox2.Controls.Add(Me.TextBox6)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.TextBox5)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.TextBox4)
        Me.GroupBox2.Controls.Add(Me.TextBox3)
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(8, 120)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(587, 240)
        Me.GroupBox2.TabIndex = 28
        Me.GroupBox2.TabStop = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(263, 200)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(306, 31)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "*You can edit file-name, or extension, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "but you can not edit file-format (""Motrola S record"")."
        '
        'txtFileNameD
        '
        Me.txtFileNameD.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtFileNameD.Location = New System.Drawing.Point(265, 175)
        Me.txtFileNameD.Name = "txtFileNameD"
        Me.txtFileNameD.Size = New System.Drawing.Size(303, 22)
        Me.txtFileNameD.TabIndex = 23
        Me.txtFileNameD.Text = "DataBlkD.mot"
        Me.txtFileNameD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFileNameC
        '
        Me.txtFileNameC.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtFileNameC.Location = New System.Drawing.Point(266, 143)
        Me.txtFileNameC.Name = "txtFileNameC"
        Me.txtFileNameC.Size = New System.Drawing.Size(303, 22)
        Me.txtFileNameC.TabIndex = 22
        Me.txtFileNameC.Text = "DataBlkC.mot"
        Me.txtFileNameC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFileNameB
        '
        Me.txtFileNameB.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtFileNameB.Location = New System.Drawing.Point(266, 111)
        Me.txtFileNameB.Name = "txtFileNameB"
        Me.txtFileNameB.Size = New System.Drawing.Size(303, 22)
        Me.txtFileNameB.TabIndex = 21
        Me.txtFileNameB.Text = "DataBlkB.mot"
        Me.txtFileNameB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFileNameA
        '
        Me.txtFileNameA.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtFileNameA.Location = New System.Drawing.Point(266, 79)
        Me.txtFileNameA.Name = "txtFileNameA"
        Me.txtFileNameA.Size = New System.Drawing.Size(303, 22)
        Me.txtFileNameA.TabIndex = 20
        Me.txtFileNameA.Text = "DataBlkA.mot"
        Me.txtFileNameA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFileNameMain
        '
        Me.txtFileNameMain.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtFileNameMain.Location = New System.Drawing.Point(265, 47)
        Me.txtFileNameMain.Name = "txtFileNameMain"
        Me.txtFileNameMain.Size = New System.Drawing.Size(303, 22)
        Me.txtFileNameMain.TabIndex = 19
        Me.txtFileNameMain.Text = "MainProg.mot"
        Me.txtFileNameMain.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MainProg
        '
        Me.MainProg.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainProg.Location = New System.Drawing.Point(633, 197)
        Me.MainProg.Name = "MainProg"
        Me.MainProg.Size = New System.Drawing.Size(129, 20)
        Me.MainProg.TabIndex = 9
        Me.MainProg.Text = "MainProg.mot"
        Me.MainProg.Visible = False
        '
        'ex2
        '
        Me.ex2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ex2.Location = New System.Drawing.Point(635, 128)
        Me.ex2.Name = "ex2"
        Me.ex2.Size = New System.Drawing.Size(145, 57)
        Me.ex2.TabIndex = 30
        Me.ex2.Text = "You can change the file name. (However, Don't change the mot file format. )"
        Me.ex2.Visible = False
        '
        'DataBlkA
        '
        Me.DataBlkA.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataBlkA.Location = New System.Drawing.Point(633, 229)
        Me.DataBlkA.Name = "DataBlkA"
        Me.DataBlkA.Size = New System.Drawing.Size(129, 20)
        Me.DataBlkA.TabIndex = 10
        Me.DataBlkA.Text = "DataBlkA.mot"
        Me.DataBlkA.Visible = False
        '
        'DataBlkB
        '
        Me.DataBlkB.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataBlkB.Location = New System.Drawing.Point(633, 261)
        Me.DataBlkB.Name = "DataBlkB"
        Me.DataBlkB.Size = New System.Drawing.Size(129, 20)
        Me.DataBlkB.TabIndex = 11
        Me.DataBlkB.Text = "DataBlkB.mot"
        Me.DataBlkB.Visible = False
        '
        'DataBlkC
        '
        Me.DataBlkC.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataBlkC.Location = New System.Drawing.Point(633, 293)
        Me.DataBlkC.Name = "DataBlkC"
        Me.DataBlkC.Size = New System.Drawing.Size(129, 20)
        Me.DataBlkC.TabIndex = 12
        Me.DataBlkC.Text = "DataBlkC.mot"
        Me.DataBlkC.Visible = False
        '
        'DataBlkD
        '
        Me.DataBlkD.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataBlkD.Location = New System.Drawing.Point(633, 325)
        Me.DataBlkD.Name = "DataBlkD"
        Me.DataBlkD.Size = New System.Drawing.Size(129, 20)
        Me.DataBlkD.TabIndex = 13
        Me.DataBlkD.Text = "DataBlkD.mot"
        Me.DataBlkD.Visible = False
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(13, 95)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 16)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "CPU"
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(207, 96)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(40, 16)
        Me.Label16.TabIndex = 30
        Me.Label16.Text = "Area"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.TextBox11)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(8, 379)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(587, 48)
        Me.GroupBox3.TabIndex = 31
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Output folder"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button1.Location = New System.Drawing.Point(503, 18)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(65, 22)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Browse"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(9, 20)
        Me.TextBox11.MaxLength = 512
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(488, 20)
        Me.TextBox11.TabIndex = 0
        Me.TextBox11.Text = "C:\"
        '
        'ex1
        '
        Me.ex1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ex1.Location = New System.Drawing.Point(11, 69)
        Me.ex1.Name = "ex1"
        Me.ex1.Size = New System.Drawing.Size(413, 21)
        Me.ex1.TabIndex = 30
        Me.ex1.Text = "Select CPU and Select area with data.  (Don't select area where data doesn't exist.)"
        '
        'frmDivider
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(612, 490)
        Me.Controls.Add(Me.ex2)
        Me.Controls.Add(Me.MainProg)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.DataBlkA)
        Me.Controls.Add(Me.ex1)
        Me.Controls.Add(Me.DataBlkB)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.DataBlkC)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.DataBlkD)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.AreaCombo)
        Me.Controls.Add(Me.CPU_Combo)
        Me.Controls.Add(Me.Divide)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDivider"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "File Divider"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Browse As System.Windows.Forms.Button
    Friend WithEvents Divide As System.Windows.Forms.Button
    Friend WithEvents FileNameText As System.Windows.Forms.TextBox
    Friend WithEvents CPU_Combo As System.Windows.Forms.ComboBox
    Friend WithEvents AreaCombo As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents MainProg As System.Windows.Forms.TextBox
    Friend WithEvents DataBlkA As System.Windows.Forms.TextBox
    Friend WithEvents DataBlkB As System.Windows.Forms.TextBox
    Friend WithEvents DataBlkC As System.Windows.Forms.TextBox
    Friend WithEvents DataBlkD As System.Windows.Forms.TextBox
    Friend WithEvents ex1 As System.Windows.Forms.Label
    Friend WithEvents ex2 As System.Windows.Forms.Label
    Friend WithEvents txtFileNameMain As System.Windows.Forms.TextBox
    Friend WithEvents txtFileNameD As System.Windows.Forms.TextBox
    Friend WithEvents txtFileNameC As System.Windows.Forms.TextBox
    Friend WithEvents txtFileNameB As System.Windows.Forms.TextBox
    Friend WithEvents txtFileNameA As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
End Class
