''' <summary>
''' Dialog that edits a copy of an RH850 configuration parameter object: protection flags,
''' command-protection bits, eight four-byte option-byte values shown as 8-digit hex, and a 16-byte
''' ID code shown as 32 hex digits. On load it first sets which controls are enabled from the
''' parameters, then fills the controls from them. After that, each control's event handler writes
''' its value straight back into Param, and Param's ChangeConfiguration event re-runs the enable
''' logic. Hex text is padded when Enter is pressed or focus leaves the box, then parsed into bytes.
''' Invalid input shows a message and leaves the stored bytes unchanged.
''' </summary>
Friend Class frmRH850Config
    ''' <summary>
    ''' Because Param is WithEvents, replacing it in the constructor moves the ChangeConfiguration
    ''' handler onto the new object; the instance created here is only a placeholder until then.
    ''' </summary>
    Friend WithEvents Param As New RH850ConfigParameterClass
    ''' <summary>
    ''' Holds the eight option-byte boxes in index order, so OPBTTextList(n) always displays
    ''' Param.OPBT(n).
    ''' </summary>
    Dim OPBTTextList As New List(Of TextBox)
    ''' <summary>
    ''' Stays False until the form is first shown, so the caution dialogs in the OTP, erase and
    ''' connection handlers do not appear while SetInit checks boxes during Load.
    ''' </summary>
    Friend Loaded As Boolean = False

    Friend Sub New(ByVal prm As RH850ConfigParameterClass)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' The order of these Add calls fixes the index mapping that SetInit and ChangeConfigForm
        ' rely on.
        OPBTTextList.Add(OPBT0TextBox)
        OPBTTextList.Add(OPBT1TextBox)
        OPBTTextList.Add(OPBT2TextBox)
        OPBTTextList.Add(OPBT3TextBox)
        OPBTTextList.Add(OPBT4TextBox)
        OPBTTextList.Add(OPBT5TextBox)
        OPBTTextList.Add(OPBT6TextBox)
        OPBTTextList.Add(OPBT7TextBox)

        ' The form works on the object returned by prm.Clone rather than on prm itself, so every
        ' handler below changes only this copy.
        Me.Param = prm.Clone    ' 呼び出し元からコピー
    End Sub

    Private Sub frmRH850Config_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ChangeConfig is called directly here so the enable states match Param before any control
        ' is filled; after this it runs whenever Param raises ChangeConfiguration.
        ChangeConfig()

        ' Setting Checked values here raises the CheckedChanged handlers, which write the same
        ' values back into Param.
        SetInit()
    End Sub

    Private Sub MyFormShown() Handles Me.Shown
        Loaded = True
    End Sub

    Private Sub ChangeConfig() Handles Param.ChangeConfiguration
        ChangeConfigForm()
    End Sub

    Private Sub ChangeConfigForm()
        ' オプションバイト
        If Param.OPBTFlg Then
            OPBTTextList.ForEach(Sub(t) t.Enabled = True)
        Else
            OPBTTextList.ForEach(Sub(t) t.Enabled = False)
        End If
        With Param
            IDCodeTextBox.Enabled = .IDFlg
            ' The command-protection group is usable only when both conditions hold; for example,
            ' security on with ID authentication mode leaves it disabled.
            If .ProtectionMode = RH850ConfigParameterClass.ProtectionModeEnum.CommandProtectionMode AndAlso .SecurityFlg Then
                CommandProtectionGroupBox.Enabled = True
            Else
                CommandProtectionGroupBox.Enabled = False
            End If
            ' The security flag gates both mode radio buttons and the whole ID code group
            ' together.
            If .SecurityFlg Then
                CommandProtectionRadioButton.Enabled = True
                IDAuthenticationRadioButton.Enabled = True
                IDCodeGroupBox.Enabled = True
            Else
                CommandProtectionRadioButton.Enabled = False
                IDAuthenticationRadioButton.Enabled = False
                IDCodeGroupBox.Enabled = False
            End If
        End With
    End Sub

    Private Sub SetInit()
        With Param
            LockBitCheckBox.Checked = .LockBitFlg
            OTPCheckBox.Checked = .OTPFlg
            OPBTCheckBox.Checked = .OPBTFlg
            SecuritySettingsCheckBox.Checked = .SecurityFlg
            If .ProtectionMode = RH850ConfigParameterClass.ProtectionModeEnum.CommandProtectionMode Then
                CommandProtectionRadioButton.Checked = True
                IDAuthenticationRadioButton.Checked = False
            Else
                CommandProtectionRadioButton.Checked = False
                IDAuthenticationRadioButton.Checked = True
            End If
            EraseProtectCheckBox.Checked = .CommandProtect.Erasure
            WriteProtectCheckBox.Checked = .CommandProtect.Write
            ReadProtectCheckBox.Checked = .CommandProtect.Read
            IDCodeCheckBox.Checked = .IDFlg
            ConnectionCheckBox.Checked = .Inhibition
            For idx = 0 To 7
                OPBTTextList(idx).Text = ""
                ' Each byte is prepended, so byte 0 ends up rightmost: bytes {&H12, &H34, &H56,
                ' &H78} display as "78563412".
                For Each val As Byte In .OPBT(idx)
                    OPBTTextList(idx).Text = val.ToString("X2") & OPBTTextList(idx).Text
                Next
            Next
            IDCodeTextBox.Text = ""
            ' ID bytes are appended in order, so byte 0 is leftmost and 16 bytes give 32 digits.
            For Each val As Byte In .ID
                IDCodeTextBox.Text &= val.ToString("X2")
            Next
        End With
    End Sub

    Private Sub LockBitCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LockBitCheckBox.CheckedChanged
        Param.LockBitFlg = LockBitCheckBox.Checked
    End Sub

    Private Sub OPBTCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPBTCheckBox.CheckedChanged
        Param.OPBTFlg = OPBTCheckBox.Checked
    End Sub

    Private Sub OTPCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OTPCheckBox.CheckedChanged
        If Loaded AndAlso OTPCheckBox.Checked = True Then
            ' On Cancel, unchecking the box raises this handler again with Checked False, which
            ' stores False; Exit Sub then stops the outer call from storing anything further.
            If MessageBox.Show("If this checkbox is checked, you cannot write to the code flash areas of the written target.", "Caution!", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
                OTPCheckBox.Checked = False
                Exit Sub
            End If
        End If
        Param.OTPFlg = OTPCheckBox.Checked
    End Sub

    Private Sub SecuritySettingsCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecuritySettingsCheckBox.CheckedChanged
        Param.SecurityFlg = SecuritySettingsCheckBox.Checked
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, so switching modes runs it twice; the outcome depends
    ''' only on which button is checked.
    ''' </summary>
    Private Sub CommandModeRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandProtectionRadioButton.CheckedChanged, IDAuthenticationRadioButton.CheckedChanged
        If CommandProtectionRadioButton.Checked = True Then
            Param.ProtectionMode = RH850ConfigParameterClass.ProtectionModeEnum.CommandProtectionMode
        Else
            Param.ProtectionMode = RH850ConfigParameterClass.ProtectionModeEnum.IDAuthenticationMode
            ' ID authentication mode forces the ID code check on, and
            ' IDCodeCheckBox_CheckedChanged then keeps it on.
            IDCodeCheckBox.Checked = True
        End If
    End Sub

    Private Sub EraseProtectCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EraseProtectCheckBox.CheckedChanged
        If Loaded AndAlso EraseProtectCheckBox.Checked = True Then
            If MessageBox.Show("If this checkbox is checked, the written target cannot be written again.", "Caution!", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
                EraseProtectCheckBox.Checked = False
                Exit Sub
            End If
        End If
        Param.CommandProtect.Erasure = EraseProtectCheckBox.Checked
    End Sub

    Private Sub WriteProtectCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WriteProtectCheckBox.CheckedChanged
        Param.CommandProtect.Write = WriteProtectCheckBox.Checked
    End Sub

    Private Sub ReadProtectCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadProtectCheckBox.CheckedChanged
        Param.CommandProtect.Read = ReadProtectCheckBox.Checked
    End Sub

    Private Sub IDCodeCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IDCodeCheckBox.CheckedChanged
        ' While ID authentication mode is active, an uncheck is undone at once; re-checking raises
        ' this handler again, and that call stores True.
        If Param.ProtectionMode = RH850ConfigParameterClass.ProtectionModeEnum.IDAuthenticationMode Then
            IDCodeCheckBox.Checked = True
        End If
        Param.IDFlg = IDCodeCheckBox.Checked
    End Sub

    Private Sub ConnectionCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectionCheckBox.CheckedChanged
        ' Same confirm-or-revert pattern as the OTP handler, gated by Loaded.
        If Loaded AndAlso ConnectionCheckBox.Checked = True Then
            If MessageBox.Show("If this checkbox is checked, the written target cannot be written again.", "Caution!", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
                ConnectionCheckBox.Checked = False
                Exit Sub
            End If
        End If
        Param.Inhibition = ConnectionCheckBox.Checked
    End Sub

#Region " Option Byte Toggle Text"

    Private Sub OPBTTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
    OPBT0TextBox.KeyPress, OPBT1TextBox.KeyPress, OPBT2TextBox.KeyPress, OPBT3TextBox.KeyPress, OPBT4TextBox.KeyPress, _
    OPBT5TextBox.KeyPress, OPBT6TextBox.KeyPress, OPBT7TextBox.KeyPress, IDCodeTextBox.KeyPress
        ' Key presses from the eight option-byte boxes and the ID box all go to the shared hex
        ' handler in frmMain.
        frmMain.HexTextBox_KeyPress(sender, e)
    End Sub

    Private Sub OPBTTextBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
    OPBT0TextBox.KeyDown, OPBT1TextBox.KeyDown, OPBT2TextBox.KeyDown, OPBT3TextBox.KeyDown, OPBT4TextBox.KeyDown, _
    OPBT5TextBox.KeyDown, OPBT6TextBox.KeyDown, OPBT7TextBox.KeyDown
        ' Enter commits the value the same way leaving the box does: pad first, then parse into
        ' Param.
        If e.KeyValue = Keys.Enter Then
            TextFormatter(TryCast(sender, TextBox))
            OPBTReflector(TryCast(sender, TextBox))
        End If
    End Sub

    Private Sub OPBTTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    OPBT0TextBox.Leave, OPBT1TextBox.Leave, OPBT2TextBox.Leave, OPBT3TextBox.Leave, OPBT4TextBox.Leave, _
    OPBT5TextBox.Leave, OPBT6TextBox.Leave, OPBT7TextBox.Leave
        TextFormatter(TryCast(sender, TextBox))
        OPBTReflector(TryCast(sender, TextBox))
    End Sub

    Private Sub IDTextBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles IDCodeTextBox.KeyDown
        If e.KeyValue = Keys.Enter Then
            ' The ID box is padded to 32 characters, the length IDReflector requires.
            TextFormatter(TryCast(sender, TextBox), 32)
            IDReflector(TryCast(sender, TextBox).Text)
        End If
    End Sub

    Private Sub IDTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles IDCodeTextBox.Leave
        TextFormatter(TryCast(sender, TextBox), 32)
        IDReflector(TryCast(sender, TextBox).Text)
    End Sub

    Private Sub TextFormatter(ByVal textbox As TextBox, Optional ByRef len As Integer = 8)
        If textbox IsNot Nothing AndAlso TypeOf (textbox) Is TextBox Then
            ' The text is upper-cased and prefixed with 32 zeros before being passed to sRight
            ' with len (8 for option bytes, 32 for the ID). The reflectors that follow act only on
            ' text of exactly that length.
            textbox.Text = sRight("00000000000000000000000000000000" & UCase(textbox.Text), len)
        End If
    End Sub

    ' オプションバイト入力欄とオプションバイトデータの橋渡し
    Private Sub OPBTReflector(ByVal tbox As TextBox)
        Dim num As Integer
        ' Maps the sending box's control name to its index in Param.OPBT.
        Select Case tbox.Name
            Case "OPBT0TextBox"
                num = 0
            Case "OPBT1TextBox"
                num = 1
            Case "OPBT2TextBox"
                num = 2
            Case "OPBT3TextBox"
                num = 3
            Case "OPBT4TextBox"
                num = 4
            Case "OPBT5TextBox"
                num = 5
            Case "OPBT6TextBox"
                num = 6
            Case "OPBT7TextBox"
                num = 7
        End Select
        OPBTReflectorSub(num, tbox.Text)
    End Sub

    ' 上記の本体
    Private Sub OPBTReflectorSub(ByVal number As Integer, ByVal str As String)
        ' Text of any other length is ignored without a message.
        If str.Length = 8 Then
            Try
                Dim opbtBytes As New List(Of Byte) From {&HFF, &HFF, &HFF, &HFF}
                ' The string is read right to left, mirroring SetInit: "78563412" gives byte 0 =
                ' &H12, byte 1 = &H34, byte 2 = &H56, byte 3 = &H78. Convert.ToByte with base 16
                ' throws on any non-hex pair.
                opbtBytes(0) = Convert.ToByte(str.Substring(6, 2), 16)
                opbtBytes(1) = Convert.ToByte(str.Substring(4, 2), 16)
                opbtBytes(2) = Convert.ToByte(str.Substring(2, 2), 16)
                opbtBytes(3) = Convert.ToByte(str.Substring(0, 2), 16)
                ' The list is stored only after all four pairs parse, so a bad pair leaves the
                ' previous option-byte value in place.
                Param.OPBT(number) = opbtBytes
            Catch ex As Exception
                MessageBox.Show("Input string is invalid.")
            End Try
        End If
    End Sub

    ' IDコード入力欄とIDコードデータの橋渡し
    Private Sub IDReflector(ByVal str As String)
        ' Only a full 32-character string of 16 hex pairs is taken; anything else is ignored
        ' silently. A bad pair puts back the ID as it was before.
        If str.Length = 32 Then
            ' Param.ID is overwritten one byte at a time, so a failure partway through (say at
            ' pair 5) would leave the earlier bytes changed; this separate list is what the Catch
            ' block restores.
            Dim before As New List(Of Byte)(Param.ID)
            Try
                ' Byte 0 comes from the leftmost pair, matching the order SetInit uses for
                ' display.
                Param.ID(0) = Convert.ToByte(str.Substring(0, 2), 16)
                Param.ID(1) = Convert.ToByte(str.Substring(2, 2), 16)
                Param.ID(2) = Convert.ToByte(str.Substring(4, 2), 16)
                Param.ID(3) = Convert.ToByte(str.Substring(6, 2), 16)
                Param.ID(4) = Convert.ToByte(str.Substring(8, 2), 16)
                Param.ID(5) = Convert.ToByte(str.Substring(10, 2), 16)
                Param.ID(6) = Convert.ToByte(str.Substring(12, 2), 16)
                Param.ID(7) = Convert.ToByte(str.Substring(14, 2), 16)
                Param.ID(8) = Convert.ToByte(str.Substring(16, 2), 16)
                Param.ID(9) = Convert.ToByte(str.Substring(18, 2), 16)
                Param.ID(10) = Convert.ToByte(str.Substring(20, 2), 16)
                Param.ID(11) = Convert.ToByte(str.Substring(22, 2), 16)
                Param.ID(12) = Convert.ToByte(str.Substring(24, 2), 16)
                Param.ID(13) = Convert.ToByte(str.Substring(26, 2), 16)
                Param.ID(14) = Convert.ToByte(str.Substring(28, 2), 16)
                Param.ID(15) = Convert.ToByte(str.Substring(30, 2), 16)
            Catch ex As Exception
                Param.ID = before
                MessageBox.Show("Input string is invalid.")
            End Try
        End If
    End Sub

#End Region

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click

    End Sub

    Private Sub frmRH850Config_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub
End Class
