<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUnit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDateSend As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMemCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEraseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbSN As System.Windows.Forms.ComboBox
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblFree As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbFam As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbCPU As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbIF As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtClock As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents _Option2_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _Option2_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _Option2_2 As System.Windows.Forms.RadioButton
    Friend WithEvents _Option2_3 As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents btnFile As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbPage As System.Windows.Forms.ComboBox
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents btnVerify As System.Windows.Forms.Button
    Friend WithEvents btnErase As System.Windows.Forms.Button
    Friend WithEvents chkKeyCodeEnable As System.Windows.Forms.CheckBox
    Friend WithEvents Config_ST As System.Windows.Forms.GroupBox
    Friend WithEvents txtOptionBytes As System.Windows.Forms.TextBox
    Friend WithEvents grpUPD As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtSecuIDUP As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtOptionBytesUP As System.Windows.Forms.TextBox
    Friend WithEvents grpRXv2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkRXv2Cfg As System.Windows.Forms.CheckBox
    Friend WithEvents RXv2LBCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RXv2LittleEndianRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents RXv2BigEndianRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents RXv2ConfigFileNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents txtRAConfigFileName As System.Windows.Forms.TextBox
    Friend WithEvents RH850ConfigTextBox As System.Windows.Forms.TextBox
    Friend WithEvents txtRA_M33Config As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxConfigM4xx As System.Windows.Forms.TextBox
    Friend WithEvents mnuSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSecurity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileNo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGeneric As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSDAnalyzer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDivider As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaintenance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkConfEnable As System.Windows.Forms.CheckBox
    Friend WithEvents grpIIC As System.Windows.Forms.GroupBox
    Friend WithEvents chkA2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkA1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkA0 As System.Windows.Forms.CheckBox
    Friend WithEvents txtRL78ProtCConfig As System.Windows.Forms.TextBox
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUnit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDateSend = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMemCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEraseAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbSN = New System.Windows.Forms.ComboBox()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblFree = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbFam = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbCPU = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbIF = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtClock = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me._Option2_0 = New System.Windows.Forms.RadioButton()
        Me._Option2_1 = New System.Windows.Forms.RadioButton()
        Me._Option2_2 = New System.Windows.Forms.RadioButton()
        Me._Option2_3 = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFile = New System.Windows.Forms.TextBox()
        Me.btnFile = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbPage = New System.Windows.Forms.ComboBox()
        Me.btnWrite = New System.Windows.Forms.Button()
        Me.btnVerify = New System.Windows.Forms.Button()
        Me.btnErase = New System.Windows.Forms.Button()
        Me.chkKeyCodeEnable = New System.Windows.Forms.CheckBox()
        Me.Config_ST = New System.Windows.Forms.GroupBox()
        Me.txtOptionBytes = New System.Windows.Forms.TextBox()
        Me.grpUPD = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSecuIDUP = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtOptionBytesUP = New System.Windows.Forms.TextBox()
        Me.grpRXv2 = New System.Windows.Forms.GroupBox()
        Me.chkRXv2Cfg = New System.Windows.Forms.CheckBox()
        Me.RXv2LBCheckBox = New System.Windows.Forms.CheckBox()
        Me.RXv2LittleEndianRadioButton = New System.Windows.Forms.RadioButton()
        Me.RXv2BigEndianRadioButton = New System.Windows.Forms.RadioButton()
        Me.RXv2ConfigFileNameTextBox = New System.Windows.Forms.TextBox()
        Me.txtRAConfigFileName = New System.Windows.Forms.TextBox()
        Me.RH850ConfigTextBox = New System.Windows.Forms.TextBox()
        Me.txtRA_M33Config = New System.Windows.Forms.TextBox()
        Me.TextBoxConfigM4xx = New System.Windows.Forms.TextBox()
        Me.mnuSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSecurity = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileNo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGeneric = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSDAnalyzer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDivider = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaintenance = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkConfEnable = New System.Windows.Forms.CheckBox()
        Me.grpIIC = New System.Windows.Forms.GroupBox()
        Me.chkA2 = New System.Windows.Forms.CheckBox()
        Me.chkA1 = New System.Windows.Forms.CheckBox()
        Me.chkA0 = New System.Windows.Forms.CheckBox()
        Me.txtRL78ProtCConfig = New System.Windows.Forms.TextBox()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Config_ST.SuspendLayout()
        Me.grpUPD.SuspendLayout()
        Me.grpRXv2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuSetting, Me.mnuTools, Me.mnuUnit})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(560, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "File"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Text = "Exit"
        '
        'mnuUnit
        '
        Me.mnuUnit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDateSend, Me.mnuMemCheck, Me.mnuEraseAll})
        Me.mnuUnit.Name = "mnuUnit"
        Me.mnuUnit.Text = "Unit"
        '
        'mnuDateSend
        '
        Me.mnuDateSend.Name = "mnuDateSend"
        Me.mnuDateSend.Text = "Date Send"
        '
        'mnuMemCheck
        '
        Me.mnuMemCheck.Name = "mnuMemCheck"
        Me.mnuMemCheck.Text = "Memory Check"
        '
        'mnuEraseAll
        '
        Me.mnuEraseAll.Name = "mnuEraseAll"
        Me.mnuEraseAll.Text = "Erase All"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 20)
        Me.Label1.Text = "Unit S/N"
        '
        'cmbSN
        '
        Me.cmbSN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSN.Location = New System.Drawing.Point(90, 32)
        Me.cmbSN.Name = "cmbSN"
        Me.cmbSN.Size = New System.Drawing.Size(150, 20)
        Me.cmbSN.TabIndex = 1
        '
        'chkAll
        '
        Me.chkAll.Location = New System.Drawing.Point(250, 32)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(90, 20)
        Me.chkAll.TabIndex = 2
        Me.chkAll.Text = "All units"
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(350, 30)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(200, 24)
        '
        'lblFree
        '
        Me.lblFree.Location = New System.Drawing.Point(350, 58)
        Me.lblFree.Name = "lblFree"
        Me.lblFree.Size = New System.Drawing.Size(200, 20)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 20)
        Me.Label2.Text = "Family"
        '
        'cmbFam
        '
        Me.cmbFam.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFam.Location = New System.Drawing.Point(90, 60)
        Me.cmbFam.Name = "cmbFam"
        Me.cmbFam.Size = New System.Drawing.Size(250, 20)
        Me.cmbFam.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 20)
        Me.Label3.Text = "CPU"
        '
        'cmbCPU
        '
        Me.cmbCPU.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCPU.Location = New System.Drawing.Point(90, 88)
        Me.cmbCPU.Name = "cmbCPU"
        Me.cmbCPU.Size = New System.Drawing.Size(250, 20)
        Me.cmbCPU.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 119)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 20)
        Me.Label4.Text = "I/F"
        '
        'cmbIF
        '
        Me.cmbIF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIF.Location = New System.Drawing.Point(90, 116)
        Me.cmbIF.Name = "cmbIF"
        Me.cmbIF.Size = New System.Drawing.Size(90, 20)
        Me.cmbIF.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(190, 119)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 20)
        Me.Label5.Text = "Clock(MHz)"
        '
        'txtClock
        '
        Me.txtClock.Location = New System.Drawing.Point(275, 116)
        Me.txtClock.Name = "txtClock"
        Me.txtClock.Size = New System.Drawing.Size(65, 20)
        Me.txtClock.TabIndex = 6
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me._Option2_0)
        Me.GroupBox1.Controls.Add(Me._Option2_1)
        Me.GroupBox1.Controls.Add(Me._Option2_2)
        Me.GroupBox1.Controls.Add(Me._Option2_3)
        Me.GroupBox1.Location = New System.Drawing.Point(350, 84)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 56)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Clock ratio"
        '
        '_Option2_0
        '
        Me._Option2_0.Location = New System.Drawing.Point(8, 24)
        Me._Option2_0.Name = "_Option2_0"
        Me._Option2_0.Size = New System.Drawing.Size(46, 20)
        Me._Option2_0.TabStop = True
        Me._Option2_0.Text = "x1"
        '
        '_Option2_1
        '
        Me._Option2_1.Location = New System.Drawing.Point(54, 24)
        Me._Option2_1.Name = "_Option2_1"
        Me._Option2_1.Size = New System.Drawing.Size(46, 20)
        Me._Option2_1.Text = "1/2"
        '
        '_Option2_2
        '
        Me._Option2_2.Location = New System.Drawing.Point(100, 24)
        Me._Option2_2.Name = "_Option2_2"
        Me._Option2_2.Size = New System.Drawing.Size(46, 20)
        Me._Option2_2.Text = "1/4"
        '
        '_Option2_3
        '
        Me._Option2_3.Location = New System.Drawing.Point(146, 24)
        Me._Option2_3.Name = "_Option2_3"
        Me._Option2_3.Size = New System.Drawing.Size(46, 20)
        Me._Option2_3.Text = "1/8"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 153)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 20)
        Me.Label6.Text = "File"
        '
        'txtFile
        '
        Me.txtFile.Location = New System.Drawing.Point(90, 150)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.Size = New System.Drawing.Size(410, 20)
        Me.txtFile.TabIndex = 8
        '
        'btnFile
        '
        Me.btnFile.Location = New System.Drawing.Point(506, 148)
        Me.btnFile.Name = "btnFile"
        Me.btnFile.Size = New System.Drawing.Size(44, 24)
        Me.btnFile.TabIndex = 9
        Me.btnFile.Text = "..."
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 185)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 20)
        Me.Label7.Text = "Page"
        '
        'cmbPage
        '
        Me.cmbPage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPage.Location = New System.Drawing.Point(90, 182)
        Me.cmbPage.Name = "cmbPage"
        Me.cmbPage.Size = New System.Drawing.Size(90, 20)
        Me.cmbPage.TabIndex = 10
        '
        'btnWrite
        '
        Me.btnWrite.Location = New System.Drawing.Point(210, 180)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(100, 26)
        Me.btnWrite.TabIndex = 11
        Me.btnWrite.Text = "Write"
        '
        'btnVerify
        '
        Me.btnVerify.Location = New System.Drawing.Point(330, 180)
        Me.btnVerify.Name = "btnVerify"
        Me.btnVerify.Size = New System.Drawing.Size(100, 26)
        Me.btnVerify.TabIndex = 12
        Me.btnVerify.Text = "Verify"
        '
        'btnErase
        '
        Me.btnErase.Location = New System.Drawing.Point(450, 180)
        Me.btnErase.Name = "btnErase"
        Me.btnErase.Size = New System.Drawing.Size(100, 26)
        Me.btnErase.TabIndex = 13
        Me.btnErase.Text = "Erase"
        '
        'chkKeyCodeEnable
        '
        Me.chkKeyCodeEnable.Checked = True
        Me.chkKeyCodeEnable.Location = New System.Drawing.Point(12, 220)
        Me.chkKeyCodeEnable.Name = "chkKeyCodeEnable"
        Me.chkKeyCodeEnable.Size = New System.Drawing.Size(200, 20)
        Me.chkKeyCodeEnable.Text = "Key code"
        Me.chkKeyCodeEnable.Visible = False
        '
        'Config_ST
        '
        Me.Config_ST.Controls.Add(Me.txtOptionBytes)
        Me.Config_ST.Location = New System.Drawing.Point(12, 216)
        Me.Config_ST.Name = "Config_ST"
        Me.Config_ST.Size = New System.Drawing.Size(538, 56)
        Me.Config_ST.TabStop = False
        Me.Config_ST.Text = "Option bytes"
        Me.Config_ST.Visible = False
        '
        'txtOptionBytes
        '
        Me.txtOptionBytes.Location = New System.Drawing.Point(8, 22)
        Me.txtOptionBytes.MaxLength = 256
        Me.txtOptionBytes.Name = "txtOptionBytes"
        Me.txtOptionBytes.Size = New System.Drawing.Size(520, 20)
        '
        'grpUPD
        '
        Me.grpUPD.Controls.Add(Me.Label8)
        Me.grpUPD.Controls.Add(Me.txtSecuIDUP)
        Me.grpUPD.Controls.Add(Me.Label9)
        Me.grpUPD.Controls.Add(Me.txtOptionBytesUP)
        Me.grpUPD.Location = New System.Drawing.Point(12, 216)
        Me.grpUPD.Name = "grpUPD"
        Me.grpUPD.Size = New System.Drawing.Size(538, 80)
        Me.grpUPD.TabStop = False
        Me.grpUPD.Text = "Security ID / Option bytes"
        Me.grpUPD.Visible = False
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 20)
        Me.Label8.Text = "Security ID"
        '
        'txtSecuIDUP
        '
        Me.txtSecuIDUP.Location = New System.Drawing.Point(110, 22)
        Me.txtSecuIDUP.MaxLength = 20
        Me.txtSecuIDUP.Name = "txtSecuIDUP"
        Me.txtSecuIDUP.Size = New System.Drawing.Size(200, 20)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 51)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 20)
        Me.Label9.Text = "Option bytes"
        '
        'txtOptionBytesUP
        '
        Me.txtOptionBytesUP.Location = New System.Drawing.Point(110, 48)
        Me.txtOptionBytesUP.MaxLength = 6
        Me.txtOptionBytesUP.Name = "txtOptionBytesUP"
        Me.txtOptionBytesUP.Size = New System.Drawing.Size(80, 20)
        '
        'grpRXv2
        '
        Me.grpRXv2.Controls.Add(Me.chkRXv2Cfg)
        Me.grpRXv2.Controls.Add(Me.RXv2LBCheckBox)
        Me.grpRXv2.Controls.Add(Me.RXv2LittleEndianRadioButton)
        Me.grpRXv2.Controls.Add(Me.RXv2BigEndianRadioButton)
        Me.grpRXv2.Controls.Add(Me.RXv2ConfigFileNameTextBox)
        Me.grpRXv2.Location = New System.Drawing.Point(12, 216)
        Me.grpRXv2.Name = "grpRXv2"
        Me.grpRXv2.Size = New System.Drawing.Size(538, 80)
        Me.grpRXv2.TabStop = False
        Me.grpRXv2.Text = "RXv2"
        Me.grpRXv2.Visible = False
        '
        'chkRXv2Cfg
        '
        Me.chkRXv2Cfg.Location = New System.Drawing.Point(8, 22)
        Me.chkRXv2Cfg.Name = "chkRXv2Cfg"
        Me.chkRXv2Cfg.Size = New System.Drawing.Size(90, 20)
        Me.chkRXv2Cfg.Text = "Config"
        '
        'RXv2LBCheckBox
        '
        Me.RXv2LBCheckBox.Location = New System.Drawing.Point(100, 22)
        Me.RXv2LBCheckBox.Name = "RXv2LBCheckBox"
        Me.RXv2LBCheckBox.Size = New System.Drawing.Size(90, 20)
        Me.RXv2LBCheckBox.Text = "Lock bit"
        '
        'RXv2LittleEndianRadioButton
        '
        Me.RXv2LittleEndianRadioButton.Checked = True
        Me.RXv2LittleEndianRadioButton.Location = New System.Drawing.Point(200, 22)
        Me.RXv2LittleEndianRadioButton.Name = "RXv2LittleEndianRadioButton"
        Me.RXv2LittleEndianRadioButton.Size = New System.Drawing.Size(110, 20)
        Me.RXv2LittleEndianRadioButton.TabStop = True
        Me.RXv2LittleEndianRadioButton.Text = "Little endian"
        '
        'RXv2BigEndianRadioButton
        '
        Me.RXv2BigEndianRadioButton.Location = New System.Drawing.Point(320, 22)
        Me.RXv2BigEndianRadioButton.Name = "RXv2BigEndianRadioButton"
        Me.RXv2BigEndianRadioButton.Size = New System.Drawing.Size(110, 20)
        Me.RXv2BigEndianRadioButton.Text = "Big endian"
        '
        'RXv2ConfigFileNameTextBox
        '
        Me.RXv2ConfigFileNameTextBox.Location = New System.Drawing.Point(8, 48)
        Me.RXv2ConfigFileNameTextBox.Name = "RXv2ConfigFileNameTextBox"
        Me.RXv2ConfigFileNameTextBox.Size = New System.Drawing.Size(520, 20)
        '
        'txtRAConfigFileName
        '
        Me.txtRAConfigFileName.Location = New System.Drawing.Point(100, 218)
        Me.txtRAConfigFileName.Name = "txtRAConfigFileName"
        Me.txtRAConfigFileName.Size = New System.Drawing.Size(450, 20)
        Me.txtRAConfigFileName.Visible = False
        '
        'RH850ConfigTextBox
        '
        Me.RH850ConfigTextBox.Location = New System.Drawing.Point(12, 244)
        Me.RH850ConfigTextBox.Multiline = True
        Me.RH850ConfigTextBox.Name = "RH850ConfigTextBox"
        Me.RH850ConfigTextBox.ReadOnly = True
        Me.RH850ConfigTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.RH850ConfigTextBox.Size = New System.Drawing.Size(538, 100)
        Me.RH850ConfigTextBox.Visible = False
        '
        'txtRA_M33Config
        '
        Me.txtRA_M33Config.Location = New System.Drawing.Point(12, 244)
        Me.txtRA_M33Config.Multiline = True
        Me.txtRA_M33Config.Name = "txtRA_M33Config"
        Me.txtRA_M33Config.ReadOnly = True
        Me.txtRA_M33Config.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRA_M33Config.Size = New System.Drawing.Size(538, 100)
        Me.txtRA_M33Config.Visible = False
        '
        'TextBoxConfigM4xx
        '
        Me.TextBoxConfigM4xx.Location = New System.Drawing.Point(12, 244)
        Me.TextBoxConfigM4xx.Multiline = True
        Me.TextBoxConfigM4xx.Name = "TextBoxConfigM4xx"
        Me.TextBoxConfigM4xx.ReadOnly = True
        Me.TextBoxConfigM4xx.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxConfigM4xx.Size = New System.Drawing.Size(538, 100)
        Me.TextBoxConfigM4xx.Visible = False
        '
        'mnuSetting
        '
        Me.mnuSetting.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSetup, Me.mnuSecurity, Me.mnuFileNo, Me.mnuGeneric, Me.mnuConfig})
        Me.mnuSetting.Name = "mnuSetting"
        Me.mnuSetting.Text = "Setting"
        '
        'mnuSetup
        '
        Me.mnuSetup.Name = "mnuSetup"
        Me.mnuSetup.Text = "Setup..."
        '
        'mnuSecurity
        '
        Me.mnuSecurity.Name = "mnuSecurity"
        Me.mnuSecurity.Text = "Security && Protect..."
        '
        'mnuFileNo
        '
        Me.mnuFileNo.Name = "mnuFileNo"
        Me.mnuFileNo.Text = "File No..."
        '
        'mnuGeneric
        '
        Me.mnuGeneric.Name = "mnuGeneric"
        Me.mnuGeneric.Text = "Generic Boot..."
        '
        'mnuConfig
        '
        Me.mnuConfig.Name = "mnuConfig"
        Me.mnuConfig.Text = "CPU Config..."
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSDAnalyzer, Me.mnuDivider, Me.mnuMaintenance})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Text = "Tools"
        '
        'mnuSDAnalyzer
        '
        Me.mnuSDAnalyzer.Name = "mnuSDAnalyzer"
        Me.mnuSDAnalyzer.Text = "SD File Analyzer..."
        '
        'mnuDivider
        '
        Me.mnuDivider.Name = "mnuDivider"
        Me.mnuDivider.Text = "File Divider..."
        '
        'mnuMaintenance
        '
        Me.mnuMaintenance.Name = "mnuMaintenance"
        Me.mnuMaintenance.Text = "Maintenance..."
        '
        'grpIIC
        '
        Me.grpIIC.Controls.Add(Me.chkA2)
        Me.grpIIC.Controls.Add(Me.chkA1)
        Me.grpIIC.Controls.Add(Me.chkA0)
        Me.grpIIC.Location = New System.Drawing.Point(12, 216)
        Me.grpIIC.Name = "grpIIC"
        Me.grpIIC.Size = New System.Drawing.Size(538, 48)
        Me.grpIIC.TabStop = False
        Me.grpIIC.Text = "Slave address pins"
        Me.grpIIC.Visible = False
        '
        'chkA2
        '
        Me.chkA2.Location = New System.Drawing.Point(8, 20)
        Me.chkA2.Name = "chkA2"
        Me.chkA2.Size = New System.Drawing.Size(60, 20)
        Me.chkA2.Text = "A2"
        '
        'chkA1
        '
        Me.chkA1.Location = New System.Drawing.Point(80, 20)
        Me.chkA1.Name = "chkA1"
        Me.chkA1.Size = New System.Drawing.Size(60, 20)
        Me.chkA1.Text = "A1"
        '
        'chkA0
        '
        Me.chkA0.Location = New System.Drawing.Point(152, 20)
        Me.chkA0.Name = "chkA0"
        Me.chkA0.Size = New System.Drawing.Size(60, 20)
        Me.chkA0.Text = "A0"
        '
        'chkConfEnable
        '
        Me.chkConfEnable.Location = New System.Drawing.Point(12, 218)
        Me.chkConfEnable.Name = "chkConfEnable"
        Me.chkConfEnable.Size = New System.Drawing.Size(80, 20)
        Me.chkConfEnable.Text = "Config"
        Me.chkConfEnable.Visible = False
        '
        'txtRL78ProtCConfig
        '
        Me.txtRL78ProtCConfig.Location = New System.Drawing.Point(12, 244)
        Me.txtRL78ProtCConfig.Multiline = True
        Me.txtRL78ProtCConfig.Name = "txtRL78ProtCConfig"
        Me.txtRL78ProtCConfig.ReadOnly = True
        Me.txtRL78ProtCConfig.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRL78ProtCConfig.Size = New System.Drawing.Size(538, 100)
        Me.txtRL78ProtCConfig.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 350)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbSN)
        Me.Controls.Add(Me.chkAll)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblFree)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbFam)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbCPU)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbIF)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtClock)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtFile)
        Me.Controls.Add(Me.btnFile)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmbPage)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.btnVerify)
        Me.Controls.Add(Me.btnErase)
        Me.Controls.Add(Me.chkKeyCodeEnable)
        Me.Controls.Add(Me.Config_ST)
        Me.Controls.Add(Me.grpUPD)
        Me.Controls.Add(Me.grpRXv2)
        Me.Controls.Add(Me.txtRAConfigFileName)
        Me.Controls.Add(Me.RH850ConfigTextBox)
        Me.Controls.Add(Me.txtRA_M33Config)
        Me.Controls.Add(Me.TextBoxConfigM4xx)
        Me.Controls.Add(Me.chkConfEnable)
        Me.Controls.Add(Me.grpIIC)
        Me.Controls.Add(Me.txtRL78ProtCConfig)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "I.S.P-300 Series Host Program"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.Config_ST.ResumeLayout(False)
        Me.Config_ST.PerformLayout()
        Me.grpUPD.ResumeLayout(False)
        Me.grpUPD.PerformLayout()
        Me.grpRXv2.ResumeLayout(False)
        Me.grpRXv2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
