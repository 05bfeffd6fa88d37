<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRL78ProtocolC_Config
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRL78ProtocolC_Config))
        Me.chkFSW = New System.Windows.Forms.CheckBox()
        Me.chkFRP = New System.Windows.Forms.CheckBox()
        Me.grpFSW = New System.Windows.Forms.GroupBox()
        Me.cboFSWE = New System.Windows.Forms.ComboBox()
        Me.cboFSWS = New System.Windows.Forms.ComboBox()
        Me.cboFSWC = New System.Windows.Forms.ComboBox()
        Me.chkFSPR = New System.Windows.Forms.CheckBox()
        Me.lblFSWS = New System.Windows.Forms.Label()
        Me.lblFSWOP = New System.Windows.Forms.Label()
        Me.lblFSWE = New System.Windows.Forms.Label()
        Me.grpFRP = New System.Windows.Forms.GroupBox()
        Me.cboFRPE = New System.Windows.Forms.ComboBox()
        Me.cboFRPS = New System.Windows.Forms.ComboBox()
        Me.chkSWPR = New System.Windows.Forms.CheckBox()
        Me.lblFRPS = New System.Windows.Forms.Label()
        Me.lblFRPE = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.grpExOpt = New System.Windows.Forms.GroupBox()
        Me.txtEXOP = New System.Windows.Forms.TextBox()
        Me.chkCMPR = New System.Windows.Forms.CheckBox()
        Me.chkExOpt = New System.Windows.Forms.CheckBox()
        Me.ExtraOptionHexLabel = New System.Windows.Forms.Label()
        Me.grpSecurity = New System.Windows.Forms.GroupBox()
        Me.chkBTPR = New System.Windows.Forms.CheckBox()
        Me.chkWRPR = New System.Windows.Forms.CheckBox()
        Me.chkSEPR = New System.Windows.Forms.CheckBox()
        Me.chkIDEN = New System.Windows.Forms.CheckBox()
        Me.chkSecurity = New System.Windows.Forms.CheckBox()
        Me.grpConnection = New System.Windows.Forms.GroupBox()
        Me.chkIFPR = New System.Windows.Forms.CheckBox()
        Me.grpAllErase = New System.Windows.Forms.GroupBox()
        Me.chkAllErase = New System.Windows.Forms.CheckBox()
        Me.grpFSW.SuspendLayout()
        Me.grpFRP.SuspendLayout()
        Me.grpExOpt.SuspendLayout()
        Me.grpSecurity.SuspendLayout()
        Me.grpConnection.SuspendLayout()
        Me.grpAllErase.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkFSW
        '
        Me.chkFSW.AutoSize = True
        Me.chkFSW.Location = New System.Drawing.Point(6, 18)
        Me.chkFSW.Name = "chkFSW"
        Me.chkFSW.Size = New System.Drawing.Size(124, 16)
        Me.chkFSW.TabIndex = 0
        Me.chkFSW.Text = "Enable FSW setting"
        Me.chkFSW.UseVisualStyleBackColor = True
        '
        'chkFRP
        '
        Me.chkFRP.AutoSize = True
        Me.chkFRP.Location = New System.Drawing.Point(6, 18)
        Me.chkFRP.Name = "chkFRP"
        Me.chkFRP.Size = New System.Drawing.Size(221, 16)
        Me.chkFRP.TabIndex = 0
        Me.chkFRP.Text = "Enable Flash Read Protection settings"
        Me.chkFRP.UseVisualStyleBackColor = True
        '
        'grpFSW
        '
        Me.grpFSW.Controls.Add(Me.cboFSWE)
        Me.grpFSW.Controls.Add(Me.cboFSWS)
        Me.grpFSW.Controls.Add(Me.cboFSWC)
        Me.grpFSW.Controls.Add(Me.chkFSPR)
        Me.grpFSW.Controls.Add(Me.chkFSW)
        Me.grpFSW.Controls.Add(Me.lblFSWS)
        Me.grpFSW.Controls.Add(Me.lblFSWOP)
        Me.grpFSW.Controls.Add(Me.lblFSWE)
        Me.grpFSW.Location = New System.Drawing.Point(12, 70)
        Me.grpFSW.Name = "grpFSW"
        Me.grpFSW.Size = New System.Drawing.Size(241, 164)
        Me.grpFSW.TabIndex = 1
        Me.grpFSW.TabStop = False
        Me.grpFSW.Text = "FSW"
        '
        'cboFSWE
        '
        Me.cboFSWE.AutoCompleteCustomSource.AddRange(New String() {"prohibit for the set range", "allow for the set range"})
        Me.cboFSWE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFSWE.Location = New System.Drawing.Point(75, 70)
        Me.cboFSWE.Name = "cboFSWE"
        Me.cboFSWE.Size = New System.Drawing.Size(160, 20)
        Me.cboFSWE.TabIndex = 4
        '
        'cboFSWS
        '
        Me.cboFSWS.AutoCompleteCustomSource.AddRange(New String() {"prohibit for the set range", "allow for the set range"})
        Me.cboFSWS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFSWS.Location = New System.Drawing.Point(75, 41)
        Me.cboFSWS.Name = "cboFSWS"
        Me.cboFSWS.Size = New System.Drawing.Size(160, 20)
        Me.cboFSWS.TabIndex = 2
        '
        'cboFSWC
        '
        Me.cboFSWC.AutoCompleteCustomSource.AddRange(New String() {"prohibit for the set range", "allow for the set range"})
        Me.cboFSWC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFSWC.Items.AddRange(New Object() {"Allows writing to the setting range", "Prohibits writing to the setting range"})
        Me.cboFSWC.Location = New System.Drawing.Point(6, 115)
        Me.cboFSWC.Name = "cboFSWC"
        Me.cboFSWC.Size = New System.Drawing.Size(229, 20)
        Me.cboFSWC.TabIndex = 6
        '
        'chkFSPR
        '
        Me.chkFSPR.AutoSize = True
        Me.chkFSPR.Location = New System.Drawing.Point(6, 142)
        Me.chkFSPR.Name = "chkFSPR"
        Me.chkFSPR.Size = New System.Drawing.Size(172, 16)
        Me.chkFSPR.TabIndex = 7
        Me.chkFSPR.Text = "Disable update FSW settings"
        Me.chkFSPR.UseVisualStyleBackColor = True
        '
        'lblFSWS
        '
        Me.lblFSWS.AutoSize = True
        Me.lblFSWS.Location = New System.Drawing.Point(6, 44)
        Me.lblFSWS.Name = "lblFSWS"
        Me.lblFSWS.Size = New System.Drawing.Size(63, 12)
        Me.lblFSWS.TabIndex = 1
        Me.lblFSWS.Text = "Start Block"
        '
        'lblFSWOP
        '
        Me.lblFSWOP.AutoSize = True
        Me.lblFSWOP.Location = New System.Drawing.Point(6, 100)
        Me.lblFSWOP.Name = "lblFSWOP"
        Me.lblFSWOP.Size = New System.Drawing.Size(81, 12)
        Me.lblFSWOP.TabIndex = 5
        Me.lblFSWOP.Text = "FSW Operation"
        '
        'lblFSWE
        '
        Me.lblFSWE.AutoSize = True
        Me.lblFSWE.Location = New System.Drawing.Point(12, 73)
        Me.lblFSWE.Name = "lblFSWE"
        Me.lblFSWE.Size = New System.Drawing.Size(57, 12)
        Me.lblFSWE.TabIndex = 3
        Me.lblFSWE.Text = "End Block"
        '
        'grpFRP
        '
        Me.grpFRP.Controls.Add(Me.cboFRPE)
        Me.grpFRP.Controls.Add(Me.cboFRPS)
        Me.grpFRP.Controls.Add(Me.chkSWPR)
        Me.grpFRP.Controls.Add(Me.chkFRP)
        Me.grpFRP.Controls.Add(Me.lblFRPS)
        Me.grpFRP.Controls.Add(Me.lblFRPE)
        Me.grpFRP.Location = New System.Drawing.Point(12, 240)
        Me.grpFRP.Name = "grpFRP"
        Me.grpFRP.Size = New System.Drawing.Size(241, 136)
        Me.grpFRP.TabIndex = 2
        Me.grpFRP.TabStop = False
        Me.grpFRP.Text = "Flash Read Protection"
        '
        'cboFRPE
        '
        Me.cboFRPE.AutoCompleteCustomSource.AddRange(New String() {"prohibit for the set range", "allow for the set range"})
        Me.cboFRPE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFRPE.Location = New System.Drawing.Point(75, 70)
        Me.cboFRPE.Name = "cboFRPE"
        Me.cboFRPE.Size = New System.Drawing.Size(160, 20)
        Me.cboFRPE.TabIndex = 4
        '
        'cboFRPS
        '
        Me.cboFRPS.AutoCompleteCustomSource.AddRange(New String() {"prohibit for the set range", "allow for the set range"})
        Me.cboFRPS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFRPS.Location = New System.Drawing.Point(75, 41)
        Me.cboFRPS.Name = "cboFRPS"
        Me.cboFRPS.Size = New System.Drawing.Size(160, 20)
        Me.cboFRPS.TabIndex = 2
        '
        'chkSWPR
        '
        Me.chkSWPR.AutoSize = True
        Me.chkSWPR.Location = New System.Drawing.Point(6, 102)
        Me.chkSWPR.Name = "chkSWPR"
        Me.chkSWPR.Size = New System.Drawing.Size(222, 28)
        Me.chkSWPR.TabIndex = 5
        Me.chkSWPR.Text = "Disable update Flash Read Protection " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "settings"
        Me.chkSWPR.UseVisualStyleBackColor = True
        '
        'lblFRPS
        '
        Me.lblFRPS.AutoSize = True
        Me.lblFRPS.Location = New System.Drawing.Point(6, 44)
        Me.lblFRPS.Name = "lblFRPS"
        Me.lblFRPS.Size = New System.Drawing.Size(63, 12)
        Me.lblFRPS.TabIndex = 1
        Me.lblFRPS.Text = "Start Block"
        '
        'lblFRPE
        '
        Me.lblFRPE.AutoSize = True
        Me.lblFRPE.Location = New System.Drawing.Point(12, 73)
        Me.lblFRPE.Name = "lblFRPE"
        Me.lblFRPE.Size = New System.Drawing.Size(57, 12)
        Me.lblFRPE.TabIndex = 3
        Me.lblFRPE.Text = "End Block"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(425, 382)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(344, 382)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'grpExOpt
        '
        Me.grpExOpt.Controls.Add(Me.txtEXOP)
        Me.grpExOpt.Controls.Add(Me.chkCMPR)
        Me.grpExOpt.Controls.Add(Me.chkExOpt)
        Me.grpExOpt.Controls.Add(Me.ExtraOptionHexLabel)
        Me.grpExOpt.Location = New System.Drawing.Point(259, 193)
        Me.grpExOpt.Name = "grpExOpt"
        Me.grpExOpt.Size = New System.Drawing.Size(241, 90)
        Me.grpExOpt.TabIndex = 5
        Me.grpExOpt.TabStop = False
        Me.grpExOpt.Text = "Extra Option"
        '
        'txtEXOP
        '
        Me.txtEXOP.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEXOP.Location = New System.Drawing.Point(6, 40)
        Me.txtEXOP.MaxLength = 26
        Me.txtEXOP.Name = "txtEXOP"
        Me.txtEXOP.Size = New System.Drawing.Size(190, 22)
        Me.txtEXOP.TabIndex = 1
        Me.txtEXOP.Text = "FFFFFFFFFFFFFFFFFFFFFFFFFF"
        Me.txtEXOP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkCMPR
        '
        Me.chkCMPR.AutoSize = True
        Me.chkCMPR.Location = New System.Drawing.Point(6, 68)
        Me.chkCMPR.Name = "chkCMPR"
        Me.chkCMPR.Size = New System.Drawing.Size(213, 16)
        Me.chkCMPR.TabIndex = 3
        Me.chkCMPR.Text = "Disable update Extra Option settings"
        Me.chkCMPR.UseVisualStyleBackColor = True
        '
        'chkExOpt
        '
        Me.chkExOpt.AutoSize = True
        Me.chkExOpt.Location = New System.Drawing.Point(6, 18)
        Me.chkExOpt.Name = "chkExOpt"
        Me.chkExOpt.Size = New System.Drawing.Size(171, 16)
        Me.chkExOpt.TabIndex = 0
        Me.chkExOpt.Text = "Enable Extra Option settings"
        Me.chkExOpt.UseVisualStyleBackColor = True
        '
        'ExtraOptionHexLabel
        '
        Me.ExtraOptionHexLabel.AutoSize = True
        Me.ExtraOptionHexLabel.Location = New System.Drawing.Point(202, 44)
        Me.ExtraOptionHexLabel.Name = "ExtraOptionHexLabel"
        Me.ExtraOptionHexLabel.Size = New System.Drawing.Size(33, 12)
        Me.ExtraOptionHexLabel.TabIndex = 2
        Me.ExtraOptionHexLabel.Text = "(Hex)"
        '
        'grpSecurity
        '
        Me.grpSecurity.Controls.Add(Me.chkBTPR)
        Me.grpSecurity.Controls.Add(Me.chkWRPR)
        Me.grpSecurity.Controls.Add(Me.chkSEPR)
        Me.grpSecurity.Controls.Add(Me.chkIDEN)
        Me.grpSecurity.Controls.Add(Me.chkSecurity)
        Me.grpSecurity.Location = New System.Drawing.Point(259, 12)
        Me.grpSecurity.Name = "grpSecurity"
        Me.grpSecurity.Size = New System.Drawing.Size(241, 129)
        Me.grpSecurity.TabIndex = 3
        Me.grpSecurity.TabStop = False
        Me.grpSecurity.Text = "Security"
        '
        'chkBTPR
        '
        Me.chkBTPR.AutoSize = True
        Me.chkBTPR.Location = New System.Drawing.Point(6, 106)
        Me.chkBTPR.Name = "chkBTPR"
        Me.chkBTPR.Size = New System.Drawing.Size(203, 16)
        Me.chkBTPR.TabIndex = 5
        Me.chkBTPR.Text = "Disable rewrite Boot Block Cluster"
        Me.chkBTPR.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBTPR.UseVisualStyleBackColor = True
        '
        'chkWRPR
        '
        Me.chkWRPR.AutoSize = True
        Me.chkWRPR.Location = New System.Drawing.Point(6, 84)
        Me.chkWRPR.Name = "chkWRPR"
        Me.chkWRPR.Size = New System.Drawing.Size(144, 16)
        Me.chkWRPR.TabIndex = 4
        Me.chkWRPR.Text = "Enable Write Protection"
        Me.chkWRPR.UseVisualStyleBackColor = True
        '
        'chkSEPR
        '
        Me.chkSEPR.AutoSize = True
        Me.chkSEPR.Location = New System.Drawing.Point(6, 62)
        Me.chkSEPR.Name = "chkSEPR"
        Me.chkSEPR.Size = New System.Drawing.Size(180, 16)
        Me.chkSEPR.TabIndex = 3
        Me.chkSEPR.Text = "Enable Block Erase Protection"
        Me.chkSEPR.UseVisualStyleBackColor = True
        '
        'chkIDEN
        '
        Me.chkIDEN.AutoSize = True
        Me.chkIDEN.Location = New System.Drawing.Point(6, 40)
        Me.chkIDEN.Name = "chkIDEN"
        Me.chkIDEN.Size = New System.Drawing.Size(151, 16)
        Me.chkIDEN.TabIndex = 1
        Me.chkIDEN.Text = "Enable ID Authentication"
        Me.chkIDEN.UseVisualStyleBackColor = True
        '
        'chkSecurity
        '
        Me.chkSecurity.AutoSize = True
        Me.chkSecurity.Location = New System.Drawing.Point(6, 18)
        Me.chkSecurity.Name = "chkSecurity"
        Me.chkSecurity.Size = New System.Drawing.Size(149, 16)
        Me.chkSecurity.TabIndex = 0
        Me.chkSecurity.Text = "Enable Security settings"
        Me.chkSecurity.UseVisualStyleBackColor = True
        '
        'grpConnection
        '
        Me.grpConnection.Controls.Add(Me.chkIFPR)
        Me.grpConnection.Location = New System.Drawing.Point(259, 147)
        Me.grpConnection.Name = "grpConnection"
        Me.grpConnection.Size = New System.Drawing.Size(241, 40)
        Me.grpConnection.TabIndex = 4
        Me.grpConnection.TabStop = False
        Me.grpConnection.Text = "Connection"
        '
        'chkIFPR
        '
        Me.chkIFPR.AutoSize = True
        Me.chkIFPR.Location = New System.Drawing.Point(6, 18)
        Me.chkIFPR.Name = "chkIFPR"
        Me.chkIFPR.Size = New System.Drawing.Size(123, 16)
        Me.chkIFPR.TabIndex = 0
        Me.chkIFPR.Text = "Disable Connection"
        Me.chkIFPR.UseVisualStyleBackColor = True
        '
        'grpAllErase
        '
        Me.grpAllErase.Controls.Add(Me.chkAllErase)
        Me.grpAllErase.Location = New System.Drawing.Point(12, 12)
        Me.grpAllErase.Name = "grpAllErase"
        Me.grpAllErase.Size = New System.Drawing.Size(241, 52)
        Me.grpAllErase.TabIndex = 0
        Me.grpAllErase.TabStop = False
        Me.grpAllErase.Text = "All Erase"
        '
        'chkAllErase
        '
        Me.chkAllErase.AutoSize = True
        Me.chkAllErase.Location = New System.Drawing.Point(6, 18)
        Me.chkAllErase.Name = "chkAllErase"
        Me.chkAllErase.Size = New System.Drawing.Size(202, 28)
        Me.chkAllErase.TabIndex = 0
        Me.chkAllErase.Text = "Enables all Flash Memory erasure " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "before writing"
        Me.chkAllErase.UseVisualStyleBackColor = True
        '
        'frmRL78ProtocolC_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(512, 417)
        Me.Controls.Add(Me.grpAllErase)
        Me.Controls.Add(Me.grpSecurity)
        Me.Controls.Add(Me.grpExOpt)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpFRP)
        Me.Controls.Add(Me.grpConnection)
        Me.Controls.Add(Me.grpFSW)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRL78ProtocolC_Config"
        Me.ShowInTaskbar = False
        Me.Text = "Flash options Form"
        Me.grpFSW.ResumeLayout(False)
        Me.grpFSW.PerformLayout()
        Me.grpFRP.ResumeLayout(False)
        Me.grpFRP.PerformLayout()
        Me.grpExOpt.ResumeLayout(False)
        Me.grpExOpt.PerformLayout()
        Me.grpSecurity.ResumeLayout(False)
        Me.grpSecurity.PerformLayout()
        Me.grpConnection.ResumeLayout(False)
        Me.grpConnection.PerformLayout()
        Me.grpAllErase.ResumeLayout(False)
        Me.grpAllErase.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkFSW As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRP As System.Windows.Forms.CheckBox
    Friend WithEvents grpFSW As System.Windows.Forms.GroupBox
    Friend WithEvents grpFRP As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents grpExOpt As System.Windows.Forms.GroupBox
    Friend WithEvents ExtraOptionHexLabel As System.Windows.Forms.Label
    Friend WithEvents txtEXOP As System.Windows.Forms.TextBox
    Friend WithEvents chkExOpt As System.Windows.Forms.CheckBox
    Friend WithEvents grpSecurity As System.Windows.Forms.GroupBox
    Friend WithEvents chkBTPR As System.Windows.Forms.CheckBox
    Friend WithEvents chkWRPR As System.Windows.Forms.CheckBox
    Friend WithEvents chkSEPR As System.Windows.Forms.CheckBox
    Friend WithEvents chkIDEN As System.Windows.Forms.CheckBox
    Friend WithEvents chkSecurity As System.Windows.Forms.CheckBox
    Friend WithEvents chkFSPR As System.Windows.Forms.CheckBox
    Friend WithEvents lblFSWS As System.Windows.Forms.Label
    Friend WithEvents lblFSWE As System.Windows.Forms.Label
    Friend WithEvents chkSWPR As System.Windows.Forms.CheckBox
    Friend WithEvents lblFRPS As System.Windows.Forms.Label
    Friend WithEvents lblFRPE As System.Windows.Forms.Label
    Friend WithEvents chkCMPR As System.Windows.Forms.CheckBox
    Friend WithEvents grpConnection As System.Windows.Forms.GroupBox
    Friend WithEvents chkIFPR As System.Windows.Forms.CheckBox
    Friend WithEvents cboFSWC As System.Windows.Forms.ComboBox
    Friend WithEvents grpAllErase As System.Windows.Forms.GroupBox
    Friend WithEvents chkAllErase As System.Windows.Forms.CheckBox
    Friend WithEvents lblFSWOP As System.Windows.Forms.Label
    Friend WithEvents cboFSWE As System.Windows.Forms.ComboBox
    Friend WithEvents cboFSWS As System.Windows.Forms.ComboBox
    Friend WithEvents cboFRPE As System.Windows.Forms.ComboBox
    Friend WithEvents cboFRPS As System.Windows.Forms.ComboBox
End Class
