<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRA_M33Config
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRA_M33Config))
        Me.OKButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.grpDLM = New System.Windows.Forms.GroupBox
        Me.cmbDLM = New System.Windows.Forms.ComboBox
        Me.chkDLMEnable = New System.Windows.Forms.CheckBox
        Me.grpDLMKeys = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnBrowseNONSECDBGKey = New System.Windows.Forms.Button
        Me.btnBrowseSECDBGKey = New System.Windows.Forms.Button
        Me.txtNONSECDBGKey = New System.Windows.Forms.TextBox
        Me.txtSECDBGKey = New System.Windows.Forms.TextBox
        Me.chkDLMKeysEnable = New System.Windows.Forms.CheckBox
        Me.grpBoundary = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnBrowseBoundary = New System.Windows.Forms.Button
        Me.txtBoundary = New System.Windows.Forms.TextBox
        Me.chkBoundaryEnable = New System.Windows.Forms.CheckBox
        Me.grpSecurity = New System.Windows.Forms.GroupBox
        Me.chkInitializeCommandDisable = New System.Windows.Forms.CheckBox
        Me.chkSecurityEnable = New System.Windows.Forms.CheckBox
        Me.grpDLM.SuspendLayout()
        Me.grpDLMKeys.SuspendLayout()
        Me.grpBoundary.SuspendLayout()
        Me.grpSecurity.SuspendLayout()
        Me.SuspendLayout()
        '
        'OKButton
        '
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKButton.Location = New System.Drawing.Point(341, 313)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 23)
        Me.OKButton.TabIndex = 35
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(422, 313)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 34
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'grpDLM
        '
        Me.grpDLM.Controls.Add(Me.cmbDLM)
        Me.grpDLM.Location = New System.Drawing.Point(6, 34)
        Me.grpDLM.Name = "grpDLM"
        Me.grpDLM.Size = New System.Drawing.Size(497, 46)
        Me.grpDLM.TabIndex = 36
        Me.grpDLM.TabStop = False
        Me.grpDLM.Text = "DLM"
        '
        'cmbDLM
        '
        Me.cmbDLM.FormattingEnabled = True
        Me.cmbDLM.Items.AddRange(New Object() {"SSD", "NSECSD", "DPL", "LCK_DBG", "LCK_BOOT"})
        Me.cmbDLM.Location = New System.Drawing.Point(7, 18)
        Me.cmbDLM.Name = "cmbDLM"
        Me.cmbDLM.Size = New System.Drawing.Size(121, 20)
        Me.cmbDLM.TabIndex = 2
        '
        'chkDLMEnable
        '
        Me.chkDLMEnable.AutoSize = True
        Me.chkDLMEnable.Location = New System.Drawing.Point(6, 12)
        Me.chkDLMEnable.Name = "chkDLMEnable"
        Me.chkDLMEnable.Size = New System.Drawing.Size(124, 16)
        Me.chkDLMEnable.TabIndex = 0
        Me.chkDLMEnable.Text = "Enable DLM setting"
        Me.chkDLMEnable.UseVisualStyleBackColor = True
        '
        'grpDLMKeys
        '
        Me.grpDLMKeys.Controls.Add(Me.Label2)
        Me.grpDLMKeys.Controls.Add(Me.Label1)
        Me.grpDLMKeys.Controls.Add(Me.btnBrowseNONSECDBGKey)
        Me.grpDLMKeys.Controls.Add(Me.btnBrowseSECDBGKey)
        Me.grpDLMKeys.Controls.Add(Me.txtNONSECDBGKey)
        Me.grpDLMKeys.Controls.Add(Me.txtSECDBGKey)
        Me.grpDLMKeys.Location = New System.Drawing.Point(6, 108)
        Me.grpDLMKeys.Name = "grpDLMKeys"
        Me.grpDLMKeys.Size = New System.Drawing.Size(497, 63)
        Me.grpDLMKeys.TabIndex = 37
        Me.grpDLMKeys.TabStop = False
        Me.grpDLMKeys.Text = "DLM Keys"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(153, 12)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Encrypted NONSECDBG Key"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(129, 12)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Encrypted SECDBG Key"
        '
        'btnBrowseNONSECDBGKey
        '
        Me.btnBrowseNONSECDBGKey.Location = New System.Drawing.Point(417, 35)
        Me.btnBrowseNONSECDBGKey.Name = "btnBrowseNONSECDBGKey"
        Me.btnBrowseNONSECDBGKey.Size = New System.Drawing.Size(74, 23)
        Me.btnBrowseNONSECDBGKey.TabIndex = 7
        Me.btnBrowseNONSECDBGKey.Text = "Browse"
        Me.btnBrowseNONSECDBGKey.UseVisualStyleBackColor = True
        '
        'btnBrowseSECDBGKey
        '
        Me.btnBrowseSECDBGKey.Location = New System.Drawing.Point(417, 10)
        Me.btnBrowseSECDBGKey.Name = "btnBrowseSECDBGKey"
        Me.btnBrowseSECDBGKey.Size = New System.Drawing.Size(74, 23)
        Me.btnBrowseSECDBGKey.TabIndex = 6
        Me.btnBrowseSECDBGKey.Text = "Browse"
        Me.btnBrowseSECDBGKey.UseVisualStyleBackColor = True
        '
        'txtNONSECDBGKey
        '
        Me.txtNONSECDBGKey.Location = New System.Drawing.Point(164, 37)
        Me.txtNONSECDBGKey.Name = "txtNONSECDBGKey"
        Me.txtNONSECDBGKey.Size = New System.Drawing.Size(247, 19)
        Me.txtNONSECDBGKey.TabIndex = 4
        '
        'txtSECDBGKey
        '
        Me.txtSECDBGKey.Location = New System.Drawing.Point(164, 12)
        Me.txtSECDBGKey.Name = "txtSECDBGKey"
        Me.txtSECDBGKey.Size = New System.Drawing.Size(247, 19)
        Me.txtSECDBGKey.TabIndex = 3
        '
        'chkDLMKeysEnable
        '
        Me.chkDLMKeysEnable.AutoSize = True
        Me.chkDLMKeysEnable.Location = New System.Drawing.Point(6, 86)
        Me.chkDLMKeysEnable.Name = "chkDLMKeysEnable"
        Me.chkDLMKeysEnable.Size = New System.Drawing.Size(159, 16)
        Me.chkDLMKeysEnable.TabIndex = 0
        Me.chkDLMKeysEnable.Text = "Enable DLM Keys settings"
        Me.chkDLMKeysEnable.UseVisualStyleBackColor = True
        '
        'grpBoundary
        '
        Me.grpBoundary.Controls.Add(Me.Label3)
        Me.grpBoundary.Controls.Add(Me.btnBrowseBoundary)
        Me.grpBoundary.Controls.Add(Me.txtBoundary)
        Me.grpBoundary.Location = New System.Drawing.Point(6, 199)
        Me.grpBoundary.Name = "grpBoundary"
        Me.grpBoundary.Size = New System.Drawing.Size(497, 40)
        Me.grpBoundary.TabIndex = 38
        Me.grpBoundary.TabStop = False
        Me.grpBoundary.Text = "Boundary"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(147, 12)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Renesas Partition Data File"
        '
        'btnBrowseBoundary
        '
        Me.btnBrowseBoundary.Location = New System.Drawing.Point(417, 10)
        Me.btnBrowseBoundary.Name = "btnBrowseBoundary"
        Me.btnBrowseBoundary.Size = New System.Drawing.Size(74, 23)
        Me.btnBrowseBoundary.TabIndex = 8
        Me.btnBrowseBoundary.Text = "Browse"
        Me.btnBrowseBoundary.UseVisualStyleBackColor = True
        '
        'txtBoundary
        '
        Me.txtBoundary.Location = New System.Drawing.Point(164, 12)
        Me.txtBoundary.Name = "txtBoundary"
        Me.txtBoundary.Size = New System.Drawing.Size(247, 19)
        Me.txtBoundary.TabIndex = 7
        '
        'chkBoundaryEnable
        '
        Me.chkBoundaryEnable.AutoSize = True
        Me.chkBoundaryEnable.Location = New System.Drawing.Point(6, 177)
        Me.chkBoundaryEnable.Name = "chkBoundaryEnable"
        Me.chkBoundaryEnable.Size = New System.Drawing.Size(155, 16)
        Me.chkBoundaryEnable.TabIndex = 0
        Me.chkBoundaryEnable.Text = "Enable Boundary settings"
        Me.chkBoundaryEnable.UseVisualStyleBackColor = True
        '
        'grpSecurity
        '
        Me.grpSecurity.Controls.Add(Me.chkInitializeCommandDisable)
        Me.grpSecurity.Location = New System.Drawing.Point(6, 266)
        Me.grpSecurity.Name = "grpSecurity"
        Me.grpSecurity.Size = New System.Drawing.Size(497, 41)
        Me.grpSecurity.TabIndex = 39
        Me.grpSecurity.TabStop = False
        Me.grpSecurity.Text = "Security"
        '
        'chkInitializeCommandDisable
        '
        Me.chkInitializeCommandDisable.AutoSize = True
        Me.chkInitializeCommandDisable.Location = New System.Drawing.Point(7, 18)
        Me.chkInitializeCommandDisable.Name = "chkInitializeCommandDisable"
        Me.chkInitializeCommandDisable.Size = New System.Drawing.Size(160, 16)
        Me.chkInitializeCommandDisable.TabIndex = 1
        Me.chkInitializeCommandDisable.Text = "Disable Initialize command"
        Me.chkInitializeCommandDisable.UseVisualStyleBackColor = True
        '
        'chkSecurityEnable
        '
        Me.chkSecurityEnable.AutoSize = True
        Me.chkSecurityEnable.Location = New System.Drawing.Point(6, 245)
        Me.chkSecurityEnable.Name = "chkSecurityEnable"
        Me.chkSecurityEnable.Size = New System.Drawing.Size(143, 16)
        Me.chkSecurityEnable.TabIndex = 0
        Me.chkSecurityEnable.Text = "Enable Security setting"
        Me.chkSecurityEnable.UseVisualStyleBackColor = True
        '
        'frmRA_M33Config
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(508, 343)
        Me.Controls.Add(Me.grpDLM)
        Me.Controls.Add(Me.chkDLMEnable)
        Me.Controls.Add(Me.chkSecurityEnable)
        Me.Controls.Add(Me.grpDLMKeys)
        Me.Controls.Add(Me.chkBoundaryEnable)
        Me.Controls.Add(Me.grpBoundary)
        Me.Controls.Add(Me.grpSecurity)
        Me.Controls.Add(Me.chkDLMKeysEnable)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRA_M33Config"
        Me.Text = "Flash options Form"
        Me.grpDLM.ResumeLayout(False)
        Me.grpDLMKeys.ResumeLayout(False)
        Me.grpDLMKeys.PerformLayout()
        Me.grpBoundary.ResumeLayout(False)
        Me.grpBoundary.PerformLayout()
        Me.grpSecurity.ResumeLayout(False)
        Me.grpSecurity.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents grpDLM As System.Windows.Forms.GroupBox
    Friend WithEvents cmbDLM As System.Windows.Forms.ComboBox
    Friend WithEvents chkDLMEnable As System.Windows.Forms.CheckBox
    Friend WithEvents grpDLMKeys As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnBrowseNONSECDBGKey As System.Windows.Forms.Button
    Friend WithEvents btnBrowseSECDBGKey As System.Windows.Forms.Button
    Friend WithEvents txtNONSECDBGKey As System.Windows.Forms.TextBox
    Friend WithEvents txtSECDBGKey As System.Windows.Forms.TextBox
    Friend WithEvents chkDLMKeysEnable As System.Windows.Forms.CheckBox
    Friend WithEvents grpBoundary As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnBrowseBoundary As System.Windows.Forms.Button
    Friend WithEvents txtBoundary As System.Windows.Forms.TextBox
    Friend WithEvents chkBoundaryEnable As System.Windows.Forms.CheckBox
    Friend WithEvents grpSecurity As System.Windows.Forms.GroupBox
    Friend WithEvents chkInitializeCommandDisable As System.Windows.Forms.CheckBox
    Friend WithEvents chkSecurityEnable As System.Windows.Forms.CheckBox
End Class
