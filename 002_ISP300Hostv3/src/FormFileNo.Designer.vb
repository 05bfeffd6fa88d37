<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFileNo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents RadioButton15 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton14 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton13 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton20 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton19 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton18 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton17 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton16 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton30 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton29 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton28 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton27 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton26 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton25 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton24 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton23 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton22 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton21 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton40 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton39 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton38 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton37 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton36 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton35 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton34 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton33 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton32 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton31 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton50 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton49 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton48 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton47 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton46 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton45 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton44 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton43 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton42 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton41 As System.Windows.Forms.RadioButton
    Friend WithEvents Button2 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormFileNo))
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RadioButton7 = New System.Windows.Forms.RadioButton
        Me.RadioButton8 = New System.Windows.Forms.RadioButton
        Me.RadioButton9 = New System.Windows.Forms.RadioButton
        Me.RadioButton10 = New System.Windows.Forms.RadioButton
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.RadioButton20 = New System.Windows.Forms.RadioButton
        Me.RadioButton19 = New System.Windows.Forms.RadioButton
        Me.RadioButton18 = New System.Windows.Forms.RadioButton
        Me.RadioButton17 = New System.Windows.Forms.RadioButton
        Me.RadioButton16 = New System.Windows.Forms.RadioButton
        Me.RadioButton15 = New System.Windows.Forms.RadioButton
        Me.RadioButton14 = New System.Windows.Forms.RadioButton
        Me.RadioButton13 = New System.Windows.Forms.RadioButton
        Me.RadioButton12 = New System.Windows.Forms.RadioButton
        Me.RadioButton11 = New System.Windows.Forms.RadioButton
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.RadioButton30 = New System.Windows.Forms.RadioButton
        Me.RadioButton29 = New System.Windows.Forms.RadioButton
        Me.RadioButton28 = New System.Windows.Forms.RadioButton
        Me.RadioButton27 = New System.Windows.Forms.RadioButton
        Me.RadioButton26 = New System.Windows.Forms.RadioButton
        Me.RadioButton25 = New System.Windows.Forms.RadioButton
        Me.RadioButton24 = New System.Windows.Forms.RadioButton
        Me.RadioButton23 = New System.Windows.Forms.RadioButton
        Me.RadioButton22 = New System.Windows.Forms.RadioButton
        Me.RadioButton21 = New System.Windows.Forms.RadioButton
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.RadioButton40 = New System.Windows.Forms.RadioButton
        Me.RadioButton39 = New System.Windows.Forms.RadioButton
        Me.RadioButton38 = New System.Windows.Forms.RadioButton
        Me.RadioButton37 = New System.Windows.Forms.RadioButton
        Me.RadioButton36 = New System.Windows.Forms.RadioButton
        Me.RadioButton35 = New System.Windows.Forms.RadioButton
        Me.RadioButton34 = New System.Windows.Forms.RadioButton
        Me.RadioButton33 = New System.Windows.Forms.RadioButton
        Me.RadioButton32 = New System.Windows.Forms.RadioButton
        Me.RadioButton31 = New System.Windows.Forms.RadioButton
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.RadioButton50 = New System.Windows.Forms.RadioButton
        Me.RadioButton49 = New System.Windows.Forms.RadioButton
        Me.RadioButton48 = New System.Windows.Forms.RadioButton
        Me.RadioButton47 = New System.Windows.Forms.RadioButton
        Me.RadioButton46 = New System.Windows.Forms.RadioButton
        Me.RadioButton45 = New System.Windows.Forms.RadioButton
        Me.RadioButton44 = New System.Windows.Forms.RadioButton
        Me.RadioButton43 = New System.Windows.Forms.RadioButton
        Me.RadioButton42 = New System.Windows.Forms.RadioButton
        Me.RadioButton41 = New System.Windows.Forms.RadioButton
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(6, 6)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "FileNo. 00"
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(6, 26)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "FileNo. 01"
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(6, 46)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton3.TabIndex = 2
        Me.RadioButton3.Text = "FileNo. 02"
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(6, 66)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton4.TabIndex = 3
        Me.RadioButton4.Text = "FileNo. 03"
        '
        'RadioButton5
        '
        Me.RadioButton5.Location = New System.Drawing.Point(6, 86)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton5.TabIndex = 4
        Me.RadioButton5.Text = "FileNo. 04"
        '
        'RadioButton6
        '
        Me.RadioButton6.Location = New System.Drawing.Point(135, 6)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton6.TabIndex = 5
        Me.RadioButton6.Text = "FileNo. 05"
        '
        'RadioButton7
        '
        Me.RadioButton7.Location = New System.Drawing.Point(135, 26)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton7.TabIndex = 6
        Me.RadioButton7.Text = "FileNo. 06"
        '
        'RadioButton8
        '
        Me.RadioButton8.Location = New System.Drawing.Point(135, 46)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton8.TabIndex = 7
        Me.RadioButton8.Text = "FileNo. 07"
        '
        'RadioButton9
        '
        Me.RadioButton9.Location = New System.Drawing.Point(135, 66)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton9.TabIndex = 8
        Me.RadioButton9.Text = "FileNo. 08"
        '
        'RadioButton10
        '
        Me.RadioButton10.Location = New System.Drawing.Point(135, 86)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton10.TabIndex = 9
        Me.RadioButton10.Text = "FileNo. 09"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button1.Location = New System.Drawing.Point(192, 150)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "CANCEL"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button2.Location = New System.Drawing.Point(110, 150)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 11
        Me.Button2.Text = "OK"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(3, 2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(264, 142)
        Me.TabControl1.TabIndex = 13
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.RadioButton1)
        Me.TabPage1.Controls.Add(Me.RadioButton2)
        Me.TabPage1.Controls.Add(Me.RadioButton6)
        Me.TabPage1.Controls.Add(Me.RadioButton7)
        Me.TabPage1.Controls.Add(Me.RadioButton8)
        Me.TabPage1.Controls.Add(Me.RadioButton9)
        Me.TabPage1.Controls.Add(Me.RadioButton10)
        Me.TabPage1.Controls.Add(Me.RadioButton3)
        Me.TabPage1.Controls.Add(Me.RadioButton4)
        Me.TabPage1.Controls.Add(Me.RadioButton5)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(256, 116)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "00-09"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.RadioButton20)
        Me.TabPage2.Controls.Add(Me.RadioButton19)
        Me.TabPage2.Controls.Add(Me.RadioButton18)
        Me.TabPage2.Controls.Add(Me.RadioButton17)
        Me.TabPage2.Controls.Add(Me.RadioButton16)
        Me.TabPage2.Controls.Add(Me.RadioButton15)
        Me.TabPage2.Controls.Add(Me.RadioButton14)
        Me.TabPage2.Controls.Add(Me.RadioButton13)
        Me.TabPage2.Controls.Add(Me.RadioButton12)
        Me.TabPage2.Controls.Add(Me.RadioButton11)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(256, 116)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "10-19"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'RadioButton20
        '
        Me.RadioButton20.Location = New System.Drawing.Point(135, 86)
        Me.RadioButton20.Name = "RadioButton20"
        Me.RadioButton20.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton20.TabIndex = 23
        Me.RadioButton20.Text = "FileNo. 19"
        '
        'RadioButton19
        '
        Me.RadioButton19.Location = New System.Drawing.Point(135, 66)
        Me.RadioButton19.Name = "RadioButton19"
        Me.RadioButton19.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton19.TabIndex = 22
        Me.RadioButton19.Text = "FileNo. 18"
        '
        'RadioButton18
        '
        Me.RadioButton18.Location = New System.Drawing.Point(135, 46)
        Me.RadioButton18.Name = "RadioButton18"
        Me.RadioButton18.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton18.TabIndex = 21
        Me.RadioButton18.Text = "FileNo. 17"
        '
        'RadioButton17
        '
        Me.RadioButton17.Location = New System.Drawing.Point(135, 26)
        Me.RadioButton17.Name = "RadioButton17"
        Me.RadioButton17.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton17.TabIndex = 20
        Me.RadioButton17.Text = "FileNo. 16"
        '
        'RadioButton16
        '
        Me.RadioButton16.Location = New System.Drawing.Point(135, 6)
        Me.RadioButton16.Name = "RadioButton16"
        Me.RadioButton16.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton16.TabIndex = 19
        Me.RadioButton16.Text = "FileNo. 15"
        '
        'RadioButton15
        '
        Me.RadioButton15.Location = New System.Drawing.Point(6, 86)
        Me.RadioButton15.Name = "RadioButton15"
        Me.RadioButton15.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton15.TabIndex = 18
        Me.RadioButton15.Text = "FileNo. 14"
        '
        'RadioButton14
        '
        Me.RadioButton14.Location = New System.Drawing.Point(6, 66)
        Me.RadioButton14.Name = "RadioButton14"
        Me.RadioButton14.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton14.TabIndex = 17
        Me.RadioButton14.Text = "FileNo. 13"
        '
        'RadioButton13
        '
        Me.RadioButton13.Location = New System.Drawing.Point(6, 46)
        Me.RadioButton13.Name = "RadioButton13"
        Me.RadioButton13.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton13.TabIndex = 16
        Me.RadioButton13.Text = "FileNo. 12"
        '
        'RadioButton12
        '
        Me.RadioButton12.Location = New System.Drawing.Point(6, 26)
        Me.RadioButton12.Name = "RadioButton12"
        Me.RadioButton12.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton12.TabIndex = 15
        Me.RadioButton12.Text = "FileNo. 11"
        '
        'RadioButton11
        '
        Me.RadioButton11.Location = New System.Drawing.Point(6, 6)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton11.TabIndex = 14
        Me.RadioButton11.Text = "FileNo. 10"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.RadioButton30)
        Me.TabPage3.Controls.Add(Me.RadioButton29)
        Me.TabPage3.Controls.Add(Me.RadioButton28)
        Me.TabPage3.Controls.Add(Me.RadioButton27)
        Me.TabPage3.Controls.Add(Me.RadioButton26)
        Me.TabPage3.Controls.Add(Me.RadioButton25)
        Me.TabPage3.Controls.Add(Me.RadioButton24)
        Me.TabPage3.Controls.Add(Me.RadioButton23)
        Me.TabPage3.Controls.Add(Me.RadioButton22)
        Me.TabPage3.Controls.Add(Me.RadioButton21)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(256, 116)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "20-29"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'RadioButton30
        '
        Me.RadioButton30.Location = New System.Drawing.Point(135, 86)
        Me.RadioButton30.Name = "RadioButton30"
        Me.RadioButton30.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton30.TabIndex = 33
        Me.RadioButton30.Text = "FileNo. 29"
        '
        'RadioButton29
        '
        Me.RadioButton29.Location = New System.Drawing.Point(135, 66)
        Me.RadioButton29.Name = "RadioButton29"
        Me.RadioButton29.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton29.TabIndex = 32
        Me.RadioButton29.Text = "FileNo. 28"
        '
        'RadioButton28
        '
        Me.RadioButton28.Location = New System.Drawing.Point(135, 46)
        Me.RadioButton28.Name = "RadioButton28"
        Me.RadioButton28.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton28.TabIndex = 31
        Me.RadioButton28.Text = "FileNo. 27"
        '
        'RadioButton27
        '
        Me.RadioButton27.Location = New System.Drawing.Point(135, 26)
        Me.RadioButton27.Name = "RadioButton27"
        Me.RadioButton27.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton27.TabIndex = 30
        Me.RadioButton27.Text = "FileNo. 26"
        '
        'RadioButton26
        '
        Me.RadioButton26.Location = New System.Drawing.Point(135, 6)
        Me.RadioButton26.Name = "RadioButton26"
        Me.RadioButton26.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton26.TabIndex = 29
        Me.RadioButton26.Text = "FileNo. 25"
        '
        'RadioButton25
        '
        Me.RadioButton25.Location = New System.Drawing.Point(6, 86)
        Me.RadioButton25.Name = "RadioButton25"
        Me.RadioButton25.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton25.TabIndex = 28
        Me.RadioButton25.Text = "FileNo. 24"
        '
        'RadioButton24
        '
        Me.RadioButton24.Location = New System.Drawing.Point(6, 66)
        Me.RadioButton24.Name = "RadioButton24"
        Me.RadioButton24.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton24.TabIndex = 27
        Me.RadioButton24.Text = "FileNo. 23"
        '
        'RadioButton23
        '
        Me.RadioButton23.Location = New System.Drawing.Point(6, 46)
        Me.RadioButton23.Name = "RadioButton23"
        Me.RadioButton23.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton23.TabIndex = 26
        Me.RadioButton23.Text = "FileNo. 22"
        '
        'RadioButton22
        '
        Me.RadioButton22.Location = New System.Drawing.Point(6, 26)
        Me.RadioButton22.Name = "RadioButton22"
        Me.RadioButton22.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton22.TabIndex = 25
        Me.RadioButton22.Text = "FileNo. 21"
        '
        'RadioButton21
        '
        Me.RadioButton21.Location = New System.Drawing.Point(6, 6)
        Me.RadioButton21.Name = "RadioButton21"
        Me.RadioButton21.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton21.TabIndex = 24
        Me.RadioButton21.Text = "FileNo. 20"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.RadioButton40)
        Me.TabPage4.Controls.Add(Me.RadioButton39)
        Me.TabPage4.Controls.Add(Me.RadioButton38)
        Me.TabPage4.Controls.Add(Me.RadioButton37)
        Me.TabPage4.Controls.Add(Me.RadioButton36)
        Me.TabPage4.Controls.Add(Me.RadioButton35)
        Me.TabPage4.Controls.Add(Me.RadioButton34)
        Me.TabPage4.Controls.Add(Me.RadioButton33)
        Me.TabPage4.Controls.Add(Me.RadioButton32)
        Me.TabPage4.Controls.Add(Me.RadioButton31)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(256, 116)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "30-39"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'RadioButton40
        '
        Me.RadioButton40.Location = New System.Drawing.Point(135, 86)
        Me.RadioButton40.Name = "RadioButton40"
        Me.RadioButton40.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton40.TabIndex = 43
        Me.RadioButton40.Text = "FileNo. 39"
        '
        'RadioButton39
        '
        Me.RadioButton39.Location = New System.Drawing.Point(135, 66)
        Me.RadioButton39.Name = "RadioButton39"
        Me.RadioButton39.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton39.TabIndex = 42
        Me.RadioButton39.Text = "FileNo. 38"
        '
        'RadioButton38
        '
        Me.RadioButton38.Location = New System.Drawing.Point(135, 46)
        Me.RadioButton38.Name = "RadioButton38"
        Me.RadioButton38.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton38.TabIndex = 41
        Me.RadioButton38.Text = "FileNo. 37"
        '
        'RadioButton37
        '
        Me.RadioButton37.Location = New System.Drawing.Point(135, 26)
        Me.RadioButton37.Name = "RadioButton37"
        Me.RadioButton37.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton37.TabIndex = 40
        Me.RadioButton37.Text = "FileNo. 36"
        '
        'RadioButton36
        '
        Me.RadioButton36.Location = New System.Drawing.Point(135, 6)
        Me.RadioButton36.Name = "RadioButton36"
        Me.RadioButton36.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton36.TabIndex = 39
        Me.RadioButton36.Text = "FileNo. 35"
        '
        'RadioButton35
        '
        Me.RadioButton35.Location = New System.Drawing.Point(6, 86)
        Me.RadioButton35.Name = "RadioButton35"
        Me.RadioButton35.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton35.TabIndex = 38
        Me.RadioButton35.Text = "FileNo. 34"
        '
        'RadioButton34
        '
        Me.RadioButton34.Location = New System.Drawing.Point(6, 66)
        Me.RadioButton34.Name = "RadioButton34"
        Me.RadioButton34.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton34.TabIndex = 37
        Me.RadioButton34.Text = "FileNo. 33"
        '
        'RadioButton33
        '
        Me.RadioButton33.Location = New System.Drawing.Point(6, 46)
        Me.RadioButton33.Name = "RadioButton33"
        Me.RadioButton33.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton33.TabIndex = 36
        Me.RadioButton33.Text = "FileNo. 32"
        '
        'RadioButton32
        '
        Me.RadioButton32.Location = New System.Drawing.Point(6, 26)
        Me.RadioButton32.Name = "RadioButton32"
        Me.RadioButton32.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton32.TabIndex = 35
        Me.RadioButton32.Text = "FileNo. 31"
        '
        'RadioButton31
        '
        Me.RadioButton31.Location = New System.Drawing.Point(6, 6)
        Me.RadioButton31.Name = "RadioButton31"
        Me.RadioButton31.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton31.TabIndex = 34
        Me.RadioButton31.Text = "FileNo. 30"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.RadioButton50)
        Me.TabPage5.Controls.Add(Me.RadioButton49)
        Me.TabPage5.Controls.Add(Me.RadioButton48)
        Me.TabPage5.Controls.Add(Me.RadioButton47)
        Me.TabPage5.Controls.Add(Me.RadioButton46)
        Me.TabPage5.Controls.Add(Me.RadioButton45)
        Me.TabPage5.Controls.Add(Me.RadioButton44)
        Me.TabPage5.Controls.Add(Me.RadioButton43)
        Me.TabPage5.Controls.Add(Me.RadioButton42)
        Me.TabPage5.Controls.Add(Me.RadioButton41)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(256, 116)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "40-49"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'RadioButton50
        '
        Me.RadioButton50.Location = New System.Drawing.Point(135, 86)
        Me.RadioButton50.Name = "RadioButton50"
        Me.RadioButton50.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton50.TabIndex = 53
        Me.RadioButton50.Text = "FileNo. 49"
        '
        'RadioButton49
        '
        Me.RadioButton49.Location = New System.Drawing.Point(135, 66)
        Me.RadioButton49.Name = "RadioButton49"
        Me.RadioButton49.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton49.TabIndex = 52
        Me.RadioButton49.Text = "FileNo. 48"
        '
        'RadioButton48
        '
        Me.RadioButton48.Location = New System.Drawing.Point(135, 46)
        Me.RadioButton48.Name = "RadioButton48"
        Me.RadioButton48.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton48.TabIndex = 51
        Me.RadioButton48.Text = "FileNo. 47"
        '
        'RadioButton47
        '
        Me.RadioButton47.Location = New System.Drawing.Point(135, 26)
        Me.RadioButton47.Name = "RadioButton47"
        Me.RadioButton47.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton47.TabIndex = 50
        Me.RadioButton47.Text = "FileNo. 46"
        '
        'RadioButton46
        '
        Me.RadioButton46.Location = New System.Drawing.Point(135, 6)
        Me.RadioButton46.Name = "RadioButton46"
        Me.RadioButton46.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton46.TabIndex = 49
        Me.RadioButton46.Text = "FileNo. 45"
        '
        'RadioButton45
        '
        Me.RadioButton45.Location = New System.Drawing.Point(6, 86)
        Me.RadioButton45.Name = "RadioButton45"
        Me.RadioButton45.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton45.TabIndex = 48
        Me.RadioButton45.Text = "FileNo. 44"
        '
        'RadioButton44
        '
        Me.RadioButton44.Location = New System.Drawing.Point(6, 66)
        Me.RadioButton44.Name = "RadioButton44"
        Me.RadioButton44.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton44.TabIndex = 47
        Me.RadioButton44.Text = "FileNo. 43"
        '
        'RadioButton43
        '
        Me.RadioButton43.Location = New System.Drawing.Point(6, 46)
        Me.RadioButton43.Name = "RadioButton43"
        Me.RadioButton43.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton43.TabIndex = 46
        Me.RadioButton43.Text = "FileNo. 42"
        '
        'RadioButton42
        '
        Me.RadioButton42.Location = New System.Drawing.Point(6, 26)
        Me.RadioButton42.Name = "RadioButton42"
        Me.RadioButton42.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton42.TabIndex = 45
        Me.RadioButton42.Text = "FileNo. 41"
        '
        'RadioButton41
        '
        Me.RadioButton41.Location = New System.Drawing.Point(6, 6)
        Me.RadioButton41.Name = "RadioButton41"
        Me.RadioButton41.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton41.TabIndex = 44
        Me.RadioButton41.Text = "FileNo. 40"
        '
        'FormFileNo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(270, 179)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormFileNo"
        Me.ShowInTaskbar = False
        Me.Text = "Select File No."
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
