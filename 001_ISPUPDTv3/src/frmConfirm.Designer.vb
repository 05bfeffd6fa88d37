Partial Class frmConfirm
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblUnitVer As System.Windows.Forms.Label
    Friend WithEvents lblUnitRev As System.Windows.Forms.Label
    Friend WithEvents lblFileMOT As System.Windows.Forms.Label
    Friend WithEvents lblFileFPGA As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblUnitVer = New System.Windows.Forms.Label()
        Me.lblUnitRev = New System.Windows.Forms.Label()
        Me.lblFileMOT = New System.Windows.Forms.Label()
        Me.lblFileFPGA = New System.Windows.Forms.Label()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(300, 17)
        Me.Label1.Text = "Unit"
        '
        'lblUnitVer
        '
        Me.lblUnitVer.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblUnitVer.Location = New System.Drawing.Point(24, 28)
        Me.lblUnitVer.Name = "lblUnitVer"
        Me.lblUnitVer.Size = New System.Drawing.Size(288, 15)
        '
        'lblUnitRev
        '
        Me.lblUnitRev.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblUnitRev.Location = New System.Drawing.Point(24, 45)
        Me.lblUnitRev.Name = "lblUnitRev"
        Me.lblUnitRev.Size = New System.Drawing.Size(288, 15)
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(12, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(300, 17)
        Me.Label2.Text = "Files to write"
        '
        'lblFileMOT
        '
        Me.lblFileMOT.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblFileMOT.Location = New System.Drawing.Point(24, 87)
        Me.lblFileMOT.Name = "lblFileMOT"
        Me.lblFileMOT.Size = New System.Drawing.Size(288, 15)
        '
        'lblFileFPGA
        '
        Me.lblFileFPGA.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblFileFPGA.Location = New System.Drawing.Point(24, 104)
        Me.lblFileFPGA.Name = "lblFileFPGA"
        Me.lblFileFPGA.Size = New System.Drawing.Size(288, 15)
        '
        'lblMessage
        '
        Me.lblMessage.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMessage.Location = New System.Drawing.Point(12, 127)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(300, 30)
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(132, 162)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 27)
        Me.btnOK.Text = "Update"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(227, 162)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 27)
        Me.btnCancel.Text = "Cancel"
        '
        'frmConfirm
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(324, 201)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblUnitVer)
        Me.Controls.Add(Me.lblUnitRev)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblFileMOT)
        Me.Controls.Add(Me.lblFileFPGA)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfirm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
