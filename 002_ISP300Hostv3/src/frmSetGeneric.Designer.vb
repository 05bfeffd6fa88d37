<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetGeneric
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim method2ok As System.Windows.Forms.Button
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetGeneric))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.CheckBox12 = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.outC = New System.Windows.Forms.Button()
        Me.outA = New System.Windows.Forms.Button()
        Me.outE = New System.Windows.Forms.Button()
        Me.outB = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.説明１ = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.setD = New System.Windows.Forms.CheckBox()
        Me.setF = New System.Windows.Forms.CheckBox()
        Me.setB = New System.Windows.Forms.CheckBox()
        Me.setE = New System.Windows.Forms.CheckBox()
        Me.setC = New System.Windows.Forms.CheckBox()
        Me.setA = New System.Windows.Forms.CheckBox()
        Me.outD = New System.Windows.Forms.Button()
        Me.outF = New System.Windows.Forms.Button()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Romaddr = New System.Windows.Forms.TextBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        method2ok = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        method2ok.Location = New System.Drawing.Point(260, 144)
        method2ok.Name = "method2ok"
        method2ok.Size = New System.Drawing.Size(62, 24)
        method2ok.TabIndex = 0
        method2ok.Text = "OK"
        AddHandler method2ok.Click, AddressOf Me.method2ok_Click
        Me.Button1.Location = New System.Drawing.Point(260, 93)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(62, 24)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "OK"
        Me.Button2.Location = New System.Drawing.Point(283, 443)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(62, 24)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "CANCEL"
        Me.CheckBox1.Location = New System.Drawing.Point(99, 94)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(16, 24)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox2.Enabled = False
        Me.CheckBox2.Location = New System.Drawing.Point(126, 94)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(16, 24)
        Me.CheckBox2.TabIndex = 3
        Me.CheckBox3.Location = New System.Drawing.Point(154, 94)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(16, 24)
        Me.CheckBox3.TabIndex = 4
        Me.CheckBox4.Location = New System.Drawing.Point(182, 94)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(16, 24)
        Me.CheckBox4.TabIndex = 5
        Me.CheckBox5.Location = New System.Drawing.Point(210, 94)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(16, 24)
        Me.CheckBox5.TabIndex = 6
        Me.CheckBox6.Location = New System.Drawing.Point(238, 94)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(16, 24)
        Me.CheckBox6.TabIndex = 7
        Me.CheckBox7.Location = New System.Drawing.Point(99, 74)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(18, 24)
        Me.CheckBox7.TabIndex = 8
        Me.CheckBox8.Enabled = False
        Me.CheckBox8.Location = New System.Drawing.Point(126, 74)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(16, 24)
        Me.CheckBox8.TabIndex = 9
        Me.CheckBox9.Location = New System.Drawing.Point(154, 74)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(16, 24)
        Me.CheckBox9.TabIndex = 10
        Me.CheckBox10.Location = New System.Drawing.Point(182, 74)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(16, 24)
        Me.CheckBox10.TabIndex = 11
        Me.CheckBox11.Location = New System.Drawing.Point(210, 74)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(16, 24)
        Me.CheckBox11.TabIndex = 12
        Me.CheckBox12.Location = New System.Drawing.Point(238, 74)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(16, 24)
        Me.CheckBox12.TabIndex = 13
        Me.Label1.Location = New System.Drawing.Point(97, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 16)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "C"
        Me.Label2.Enabled = False
        Me.Label2.Location = New System.Drawing.Point(123, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(16, 16)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "D"
        Me.Label3.Location = New System.Drawing.Point(151, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(16, 16)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "B"
        Me.Label4.Location = New System.Drawing.Point(179, 41)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 16)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "F"
        Me.Label5.Location = New System.Drawing.Point(207, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(16, 16)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "E"
        Me.Label6.Location = New System.Drawing.Point(235, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(16, 16)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "A"
        Me.Label7.Location = New System.Drawing.Point(15, 79)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 16)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Outputs"
        Me.Label8.Location = New System.Drawing.Point(15, 99)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(78, 16)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Setting(High)"
        Me.Label9.Enabled = False
        Me.Label9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(154, 150)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(14, 18)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "D "
        Me.Label10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(110, 45)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 18)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "CON03  C"
        Me.Label11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(110, 66)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 21)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "CON04  A"
        Me.Label12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(110, 129)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(63, 18)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "CON10  F"
        Me.Label13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(110, 108)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(63, 18)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "CON07  B"
        Me.Label14.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(110, 87)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(64, 18)
        Me.Label14.TabIndex = 25
        Me.Label14.Text = "CON06  E"
        Me.outC.Location = New System.Drawing.Point(58, 41)
        Me.outC.Name = "outC"
        Me.outC.Size = New System.Drawing.Size(21, 21)
        Me.outC.TabIndex = 28
        Me.outC.Text = "L"
        Me.outC.UseVisualStyleBackColor = True
        Me.outC.Visible = False
        Me.outA.Location = New System.Drawing.Point(58, 62)
        Me.outA.Name = "outA"
        Me.outA.Size = New System.Drawing.Size(21, 21)
        Me.outA.TabIndex = 28
        Me.outA.Text = "L"
        Me.outA.UseVisualStyleBackColor = True
        Me.outA.Visible = False
        Me.outE.Location = New System.Drawing.Point(58, 83)
        Me.outE.Name = "outE"
        Me.outE.Size = New System.Drawing.Size(21, 21)
        Me.outE.TabIndex = 28
        Me.outE.Text = "L"
        Me.outE.UseVisualStyleBackColor = True
        Me.outE.Visible = False
        Me.outB.Location = New System.Drawing.Point(58, 104)
        Me.outB.Name = "outB"
        Me.outB.Size = New System.Drawing.Size(21, 21)
        Me.outB.TabIndex = 28
        Me.outB.Text = "L"
        Me.outB.UseVisualStyleBackColor = True
        Me.outB.Visible = False
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.説明１)
        Me.GroupBox1.Controls.Add(Me.CheckBox11)
        Me.GroupBox1.Controls.Add(Me.CheckBox7)
        Me.GroupBox1.Controls.Add(Me.CheckBox8)
        Me.GroupBox1.Controls.Add(Me.CheckBox9)
        Me.GroupBox1.Controls.Add(Me.CheckBox10)
        Me.GroupBox1.Controls.Add(Me.CheckBox12)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Controls.Add(Me.CheckBox2)
        Me.GroupBox1.Controls.Add(Me.CheckBox3)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.CheckBox4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.CheckBox5)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.CheckBox6)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(23, 127)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(330, 127)
        Me.GroupBox1.TabIndex = 29
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Pins(Method  1)"
        Me.Label20.Location = New System.Drawing.Point(15, 55)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(48, 16)
        Me.Label20.TabIndex = 30
        Me.Label20.Text = "E1/E20"
        Me.Label21.Location = New System.Drawing.Point(235, 55)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(22, 16)
        Me.Label21.TabIndex = 29
        Me.Label21.Text = "io4"
        Me.Label22.Location = New System.Drawing.Point(207, 55)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(22, 16)
        Me.Label22.TabIndex = 28
        Me.Label22.Text = "io1"
        Me.Label23.Location = New System.Drawing.Point(179, 55)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(22, 16)
        Me.Label23.TabIndex = 27
        Me.Label23.Text = "io2"
        Me.Label24.Location = New System.Drawing.Point(151, 55)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(22, 16)
        Me.Label24.TabIndex = 26
        Me.Label24.Text = "io3"
        Me.Label25.Enabled = False
        Me.Label25.Location = New System.Drawing.Point(123, 55)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(22, 16)
        Me.Label25.TabIndex = 25
        Me.Label25.Text = "io4"
        Me.Label26.Location = New System.Drawing.Point(97, 55)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(20, 16)
        Me.Label26.TabIndex = 24
        Me.Label26.Text = "io5"
        Me.Label18.Location = New System.Drawing.Point(15, 41)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(48, 16)
        Me.Label18.TabIndex = 23
        Me.Label18.Text = "E8a"
        Me.説明１.AutoSize = True
        Me.説明１.Location = New System.Drawing.Point(16, 15)
        Me.説明１.Name = "説明１"
        Me.説明１.Size = New System.Drawing.Size(216, 12)
        Me.説明１.TabIndex = 22
        Me.説明１.Text = "Select setting pin, and select H/L output."
        Me.GroupBox2.Controls.Add(Me.Label38)
        Me.GroupBox2.Controls.Add(Me.Label37)
        Me.GroupBox2.Controls.Add(Me.Label36)
        Me.GroupBox2.Controls.Add(Me.Label35)
        Me.GroupBox2.Controls.Add(Me.Label34)
        Me.GroupBox2.Controls.Add(Me.Label33)
        Me.GroupBox2.Controls.Add(Me.Label32)
        Me.GroupBox2.Controls.Add(Me.Label31)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.setD)
        Me.GroupBox2.Controls.Add(Me.setF)
        Me.GroupBox2.Controls.Add(Me.setB)
        Me.GroupBox2.Controls.Add(Me.setE)
        Me.GroupBox2.Controls.Add(Me.setC)
        Me.GroupBox2.Controls.Add(Me.setA)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.outD)
        Me.GroupBox2.Controls.Add(Me.outF)
        Me.GroupBox2.Controls.Add(Me.outB)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.outE)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.outA)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.outC)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(method2ok)
        Me.GroupBox2.Location = New System.Drawing.Point(23, 260)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(330, 177)
        Me.GroupBox2.TabIndex = 30
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Pins(Method  2)"
        Me.Label38.Location = New System.Drawing.Point(8, 18)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(48, 16)
        Me.Label38.TabIndex = 39
        Me.Label38.Text = "Outputs"
        Me.Label37.Location = New System.Drawing.Point(56, 18)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(48, 16)
        Me.Label37.TabIndex = 38
        Me.Label37.Text = "Setting"
        Me.Label36.Location = New System.Drawing.Point(185, 66)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(22, 16)
        Me.Label36.TabIndex = 37
        Me.Label36.Text = "io4"
        Me.Label35.Location = New System.Drawing.Point(185, 87)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(22, 16)
        Me.Label35.TabIndex = 36
        Me.Label35.Text = "io1"
        Me.Label34.Location = New System.Drawing.Point(185, 129)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(22, 16)
        Me.Label34.TabIndex = 35
        Me.Label34.Text = "io2"
        Me.Label33.Location = New System.Drawing.Point(185, 108)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(22, 16)
        Me.Label33.TabIndex = 34
        Me.Label33.Text = "io3"
        Me.Label32.Enabled = False
        Me.Label32.Location = New System.Drawing.Point(185, 150)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(22, 16)
        Me.Label32.TabIndex = 33
        Me.Label32.Text = "io4"
        Me.Label31.Location = New System.Drawing.Point(185, 44)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(20, 16)
        Me.Label31.TabIndex = 32
        Me.Label31.Text = "io5"
        Me.Label30.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label30.Location = New System.Drawing.Point(185, 18)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(48, 18)
        Me.Label30.TabIndex = 31
        Me.Label30.Text = "E1/E20"
        Me.Label29.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label29.Location = New System.Drawing.Point(154, 18)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(25, 18)
        Me.Label29.TabIndex = 30
        Me.Label29.Text = "E8a"
        Me.Label27.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label27.Location = New System.Drawing.Point(110, 18)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(31, 18)
        Me.Label27.TabIndex = 29
        Me.Label27.Text = "I.S.P"
        Me.setD.Enabled = False
        Me.setD.Location = New System.Drawing.Point(10, 145)
        Me.setD.Name = "setD"
        Me.setD.Size = New System.Drawing.Size(18, 24)
        Me.setD.TabIndex = 8
        Me.setF.Location = New System.Drawing.Point(10, 124)
        Me.setF.Name = "setF"
        Me.setF.Size = New System.Drawing.Size(18, 24)
        Me.setF.TabIndex = 8
        Me.setB.Location = New System.Drawing.Point(10, 103)
        Me.setB.Name = "setB"
        Me.setB.Size = New System.Drawing.Size(18, 24)
        Me.setB.TabIndex = 8
        Me.setE.Location = New System.Drawing.Point(10, 82)
        Me.setE.Name = "setE"
        Me.setE.Size = New System.Drawing.Size(18, 24)
        Me.setE.TabIndex = 8
        Me.setC.Location = New System.Drawing.Point(10, 40)
        Me.setC.Name = "setC"
        Me.setC.Size = New System.Drawing.Size(18, 24)
        Me.setC.TabIndex = 8
        Me.setA.Location = New System.Drawing.Point(10, 61)
        Me.setA.Name = "setA"
        Me.setA.Size = New System.Drawing.Size(18, 24)
        Me.setA.TabIndex = 8
        Me.outD.Enabled = False
        Me.outD.Location = New System.Drawing.Point(58, 146)
        Me.outD.Name = "outD"
        Me.outD.Size = New System.Drawing.Size(21, 21)
        Me.outD.TabIndex = 28
        Me.outD.Text = "L"
        Me.outD.UseVisualStyleBackColor = True
        Me.outD.Visible = False
        Me.outF.Location = New System.Drawing.Point(58, 125)
        Me.outF.Name = "outF"
        Me.outF.Size = New System.Drawing.Size(21, 21)
        Me.outF.TabIndex = 28
        Me.outF.Text = "L"
        Me.outF.UseVisualStyleBackColor = True
        Me.outF.Visible = False
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(5, 132)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(14, 13)
        Me.RadioButton1.TabIndex = 31
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.UseVisualStyleBackColor = True
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(7, 266)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(14, 13)
        Me.RadioButton2.TabIndex = 31
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.UseVisualStyleBackColor = True
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(222, 67)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(67, 12)
        Me.Label17.TabIndex = 22
        Me.Label17.Text = "(HEX 4byte)"
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(180, 18)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(109, 12)
        Me.Label16.TabIndex = 22
        Me.Label16.Text = "Target Rom address"
        Me.Romaddr.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Romaddr.Location = New System.Drawing.Point(202, 38)
        Me.Romaddr.MaxLength = 8
        Me.Romaddr.Name = "Romaddr"
        Me.Romaddr.Size = New System.Drawing.Size(87, 26)
        Me.Romaddr.TabIndex = 0
        Me.Romaddr.Text = "00000000"
        Me.btnSearch.BackColor = System.Drawing.Color.White
        Me.btnSearch.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSearch.ForeColor = System.Drawing.Color.Black
        Me.btnSearch.Location = New System.Drawing.Point(91, 20)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(49, 18)
        Me.btnSearch.TabIndex = 35
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = False
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.White
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(0, 64, 0)
        Me.Label19.Location = New System.Drawing.Point(6, 67)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(56, 12)
        Me.Label19.TabIndex = 34
        Me.Label19.Text = "ROM adr :"
        Me.TextBox1.Location = New System.Drawing.Point(7, 20)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(80, 19)
        Me.TextBox1.TabIndex = 33
        Me.ListBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(7, 40)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(133, 24)
        Me.ListBox1.TabIndex = 36
        Me.GroupBox3.Controls.Add(Me.ListBox1)
        Me.GroupBox3.Controls.Add(Me.btnSearch)
        Me.GroupBox3.Controls.Add(Me.TextBox1)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Location = New System.Drawing.Point(17, 18)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(157, 85)
        Me.GroupBox3.TabIndex = 37
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Search Device"
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.GroupBox3)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.Romaddr)
        Me.GroupBox4.Location = New System.Drawing.Point(23, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(330, 109)
        Me.GroupBox4.TabIndex = 38
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Address"
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(295, 47)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(17, 12)
        Me.Label15.TabIndex = 38
        Me.Label15.Text = "～"
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(362, 477)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetGeneric"
        Me.Text = "Setting"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents outC As System.Windows.Forms.Button
    Friend WithEvents outA As System.Windows.Forms.Button
    Friend WithEvents outE As System.Windows.Forms.Button
    Friend WithEvents outB As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents setD As System.Windows.Forms.CheckBox
    Friend WithEvents setF As System.Windows.Forms.CheckBox
    Friend WithEvents setB As System.Windows.Forms.CheckBox
    Friend WithEvents setE As System.Windows.Forms.CheckBox
    Friend WithEvents setC As System.Windows.Forms.CheckBox
    Friend WithEvents setA As System.Windows.Forms.CheckBox
    Friend WithEvents outD As System.Windows.Forms.Button
    Friend WithEvents outF As System.Windows.Forms.Button
    Friend WithEvents 説明１ As System.Windows.Forms.Label
    Friend WithEvents Romaddr As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
End Class
