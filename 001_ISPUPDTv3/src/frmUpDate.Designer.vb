Partial Class frmUpDate
#Region "Windows フォーム デザイナで必要です。"
    Inherits System.Windows.Forms.Form

#End Region

#Region "Windows フォーム デザイナで必要です。"
    'フォームを削除するのに必要です。
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents lblCount As System.Windows.Forms.Label
    Public MainMenu1 As System.Windows.Forms.MainMenu
    Public WithEvents btnStartUpdate As System.Windows.Forms.Button
    Public WithEvents lblIndicator As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents version_ch As System.Windows.Forms.Button
    Public WithEvents ispNowVersion As System.Windows.Forms.Label
    Public WithEvents ispNowRev As System.Windows.Forms.Label
	Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkLegacy As System.Windows.Forms.CheckBox
	Friend WithEvents ofdUpdtF As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnClrCnt As System.Windows.Forms.Button
    Friend WithEvents attend1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUpDate))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblCount = New System.Windows.Forms.Label()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.lblIndicator = New System.Windows.Forms.Label()
        Me.btnStartUpdate = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.version_ch = New System.Windows.Forms.Button()
        Me.ispNowVersion = New System.Windows.Forms.Label()
        Me.ispNowRev = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkLegacy = New System.Windows.Forms.CheckBox()
        Me.ofdUpdtF = New System.Windows.Forms.OpenFileDialog()
        Me.btnClrCnt = New System.Windows.Forms.Button()
        Me.attend1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.SystemColors.Control
        Me.lblCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCount.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCount.Location = New System.Drawing.Point(21, 201)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCount.Size = New System.Drawing.Size(174, 15)
        Me.lblCount.TabIndex = 15
        Me.lblCount.Text = "PGM COUNT:    0"
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblIndicator
        '
        Me.lblIndicator.BackColor = System.Drawing.SystemColors.Control
        Me.lblIndicator.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIndicator.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIndicator.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIndicator.Location = New System.Drawing.Point(21, 186)
        Me.lblIndicator.Name = "lblIndicator"
        Me.lblIndicator.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIndicator.Size = New System.Drawing.Size(174, 15)
        Me.lblIndicator.TabIndex = 20
        Me.lblIndicator.Text = "PGM COUNT:    0"
        Me.lblIndicator.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnStartUpdate
        '
        Me.btnStartUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnStartUpdate.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartUpdate.ForeColor = System.Drawing.Color.White
        Me.btnStartUpdate.Location = New System.Drawing.Point(20, 218)
        Me.btnStartUpdate.Name = "btnStartUpdate"
        Me.btnStartUpdate.Size = New System.Drawing.Size(296, 41)
        Me.btnStartUpdate.TabIndex = 18
        Me.btnStartUpdate.Text = "Start Update"
        Me.btnStartUpdate.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Gray
        Me.Label3.Location = New System.Drawing.Point(50, 278)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(266, 17)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "obmeDex SYMETEC  Co., Ltd. All rights reserved."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label7.Location = New System.Drawing.Point(8, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(163, 17)
        Me.Label7.TabIndex = 70
        Me.Label7.Text = "I.S.P- 300/310"
        '
        'version_ch
        '
        Me.version_ch.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.version_ch.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.version_ch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.version_ch.Location = New System.Drawing.Point(20, 53)
        Me.version_ch.Name = "version_ch"
        Me.version_ch.Size = New System.Drawing.Size(175, 30)
        Me.version_ch.TabIndex = 17
        Me.version_ch.Text = "Check Version and Revision"
        Me.version_ch.UseVisualStyleBackColor = False
        '
        'ispNowVersion
        '
        Me.ispNowVersion.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ispNowVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.ispNowVersion.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ispNowVersion.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.ispNowVersion.Location = New System.Drawing.Point(201, 53)
        Me.ispNowVersion.Name = "ispNowVersion"
        Me.ispNowVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ispNowVersion.Size = New System.Drawing.Size(115, 14)
        Me.ispNowVersion.TabIndex = 20
        Me.ispNowVersion.Text = "I.S.P-version"
        Me.ispNowVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ispNowRev
        '
        Me.ispNowRev.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ispNowRev.Cursor = System.Windows.Forms.Cursors.Default
        Me.ispNowRev.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ispNowRev.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.ispNowRev.Location = New System.Drawing.Point(201, 69)
        Me.ispNowRev.Name = "ispNowRev"
        Me.ispNowRev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ispNowRev.Size = New System.Drawing.Size(115, 14)
        Me.ispNowRev.TabIndex = 20
        Me.ispNowRev.Text = "REV: --------"
        Me.ispNowRev.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.Color.White
        Me.ProgressBar1.ForeColor = System.Drawing.Color.Navy
        Me.ProgressBar1.Location = New System.Drawing.Point(21, 265)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(295, 10)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 71
        Me.ProgressBar1.Visible = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label10.Location = New System.Drawing.Point(25, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(170, 29)
        Me.Label10.TabIndex = 70
        Me.Label10.Text = "Update Tool"
        '
        'chkLegacy
        '
        Me.chkLegacy.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.chkLegacy.Location = New System.Drawing.Point(20, 86)
        Me.chkLegacy.Name = "chkLegacy"
        Me.chkLegacy.Size = New System.Drawing.Size(223, 23)
        Me.chkLegacy.TabIndex = 89
        Me.chkLegacy.Text = """Update"" to Legacy-software."
        '
        'ofdUpdtF
        '
        Me.ofdUpdtF.CheckFileExists = False
        Me.ofdUpdtF.FileName = "OpenFileDialog1"
        '
        'btnClrCnt
        '
        Me.btnClrCnt.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnClrCnt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClrCnt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnClrCnt.Location = New System.Drawing.Point(201, 186)
        Me.btnClrCnt.Name = "btnClrCnt"
        Me.btnClrCnt.Size = New System.Drawing.Size(115, 30)
        Me.btnClrCnt.TabIndex = 90
        Me.btnClrCnt.Text = "Clear Count"
        Me.btnClrCnt.UseVisualStyleBackColor = False
        '
        'attend1
        '
        Me.attend1.BackColor = System.Drawing.SystemColors.Control
        Me.attend1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.attend1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.attend1.Location = New System.Drawing.Point(18, 112)
        Me.attend1.Name = "attend1"
        Me.attend1.Size = New System.Drawing.Size(298, 63)
        Me.attend1.TabIndex = 23
        Me.attend1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmUpDate
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(333, 304)
        Me.Controls.Add(Me.btnClrCnt)
        Me.Controls.Add(Me.chkLegacy)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.ispNowRev)
        Me.Controls.Add(Me.ispNowVersion)
        Me.Controls.Add(Me.lblIndicator)
        Me.Controls.Add(Me.version_ch)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.attend1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnStartUpdate)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(10, 48)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmUpDate"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "  I.S.P-300/310 Update Tools"
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
