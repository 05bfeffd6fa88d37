' Hosts an editor for a cloned RL78ProtCConfigParameterClass, mirroring each of its settings in a
' check box, combo box or hex text box and writing every change straight back to Param. On Load
' the enables are applied and SetInit fills the controls from Param, which fires the change
' handlers while Loaded is still False. Shown then sets Loaded, and from that point the handlers
' also keep start and end ranges ordered and ask for confirmation before any of the protection
' flags that warn of being permanent is set. Block ranges are stored as two big-endian bytes
' holding the combo index.
Option Explicit On

Friend Class frmRL78ProtocolC_Config
    Friend WithEvents Param As RL78ProtCConfigParameterClass = New RL78ProtCConfigParameterClass
    Friend Loaded As Boolean = False


    Friend Sub New(ByVal prm As RL78ProtCConfigParameterClass)
        Call InitializeComponent()
        ' Works on the clone returned by prm.Clone, so edits made in the form go to Param rather
        ' than to the object the caller passed in.
        Me.Param = prm.Clone
    End Sub

    Private Sub frmRL78ProtocolCConfig_Load(sender As Object, e As EventArgs) Handles Me.Load
        ChangeConfig()
        SetInit()
    End Sub

    Private Sub MyFormShown() Handles Me.Shown
        ' Shown fires after Load, so every handler triggered while SetInit assigns initial values
        ' sees Loaded False and skips range adjustment and the confirmation dialogs.
        loaded = True
    End Sub

    ''' <summary>
    ''' Runs both from Load and whenever Param raises ChangeConfiguration, so the enabled state
    ''' follows the group flags each time they change.
    ''' </summary>
    Private Sub ChangeConfig() Handles Param.ChangeConfiguration
        ChangeConfigForm()

    End Sub

    Private Sub ChangeConfigForm()

        'DisableFlashRead DisableFlashWriteのコントロールの状態を決定する

        cboFSWS.Enabled = Me.Param.FSWFlg
        cboFSWE.Enabled = Me.Param.FSWFlg
        cboFSWC.Enabled = Me.Param.FSWFlg
        chkFSPR.Enabled = Me.Param.FSWFlg
        cboFRPS.Enabled = Me.Param.FRPFlg
        cboFRPE.Enabled = Me.Param.FRPFlg
        chkSWPR.Enabled = Me.Param.FRPFlg
        chkIDEN.Enabled = Me.Param.SCRFlg
        chkSEPR.Enabled = Me.Param.SCRFlg
        chkWRPR.Enabled = Me.Param.SCRFlg
        chkBTPR.Enabled = Me.Param.SCRFlg
        txtEXOP.Enabled = Me.Param.EOPFlg
        chkCMPR.Enabled = Me.Param.EOPFlg

    End Sub

    Private Sub SetInit()
        ' dev_code1 is parsed as hex and gives the highest block number; each block spans
        ' H8DF_block KiB. With H8DF_block = 1, blockSize is 1024 and block 2 covers 0x00000800 to
        ' 0x00000BFF.
        Dim blockNo As Integer = Convert.ToByte(DAT(infoCPU.IndexCPU).dev_code1, 16)
        Dim blockSize As Integer = DAT(infoCPU.IndexCPU).H8DF_block * 1024

        'All erase
        chkAllErase.Checked = Me.Param.AllErase

        ' FSW
        chkFSW.Checked = Me.Param.FSWFlg

        ' FRP
        chkFRP.Checked = Me.Param.FRPFlg

        'Security
        chkSecurity.Checked = Me.Param.SCRFlg

        'User-specified information
        chkExOpt.Checked = Me.Param.EOPFlg


        Dim startAddress As Integer = 0
        Dim endAddress As Integer = blockSize - 1
        ' The FSW combos hold blockNo + 1 entries, so a combo index equals its block number; the
        ' FRP combos instead use index 0 for "All blocks allowed" and index i for block i.
        cboFSWS.Items.Add("0x" & startAddress.ToString("X8") & " (Block0)")
        cboFSWE.Items.Add("0x" & endAddress.ToString("X8") & " (Block0)")
        cboFRPS.Items.Add("All blocks allowed")
        cboFRPE.Items.Add("All blocks allowed")
        For i As Integer = 1 To blockNo
            startAddress = i * blockSize
            endAddress = startAddress + blockSize - 1
            cboFSWS.Items.Add("0x" & startAddress.ToString("X8") & " (Block" & i.ToString & ")")
            cboFSWE.Items.Add("0x" & endAddress.ToString("X8") & " (Block" & i.ToString & ")")
            cboFRPS.Items.Add("0x" & startAddress.ToString("X8") & " (Block" & i.ToString & ")")
            cboFRPE.Items.Add("0x" & endAddress.ToString("X8") & " (Block" & i.ToString & ")")
        Next

        'FSWS
        cboFSWS.SelectedIndex = getIndex(Me.Param.FSWS, blockNo)

        'FSWE
        cboFSWE.SelectedIndex = getIndex(Me.Param.FSWE, blockNo)

        'FSWC 
        cboFSWC.SelectedIndex = If(Me.Param.FSWC, 1, 0)

        'FSPR 
        chkFSPR.Checked = Me.Param.FSPR

        'FRPS
        cboFRPS.SelectedIndex = getIndex(Me.Param.FRPS, blockNo)

        'FRPE
        cboFRPE.SelectedIndex = getIndex(Me.Param.FRPE, blockNo)

        'SWPR
        chkSWPR.Checked = Me.Param.SWPR

        'IDEN
        chkIDEN.Checked = Me.Param.IDEN

        'SEPR
        chkSEPR.Checked = Me.Param.SEPR

        'WRPR
        chkWRPR.Checked = Me.Param.WRPR

        'BTPR
        chkBTPR.Checked = Me.Param.BTPR

        'IFPR
        chkIFPR.Checked = Me.Param.IFPR

        'EXOP
        txtEXOP.Text = ""
        ' EXOP is shown as 13 bytes, two hex digits each, giving 26 characters, which
        ' txtEXOP_Leave later parses pair by pair.
        For i As Integer = 0 To 12
            txtEXOP.Text &= Me.Param.EXOP(i).ToString("X2")
        Next
        'CMPR
        chkCMPR.Checked = Me.Param.CMPR

    End Sub

    ''' <summary>
    ''' Reads the first two bytes as a big-endian number, so {&amp;H01, &amp;H02} gives 258. Any
    ''' value above max falls back to index 0; the FRP value {1, &amp;HFF} is 511, so it selects
    ''' "All blocks allowed" whenever blockNo is below 511.
    ''' </summary>
    Private Function getIndex(ByVal list As List(Of Byte), ByVal max As Integer) As Integer
        Dim index As Integer = (list(0) * 256) + list(1)
        If index > max Then
            index = 0
        End If
        Return index
    End Function

    Private Sub chkAllErase_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllErase.CheckedChanged
        Me.Param.AllErase = chkAllErase.Checked
    End Sub

    Private Sub chkFSW_CheckedChanged(sender As Object, e As EventArgs) Handles chkFSW.CheckedChanged
        Me.Param.FSWFlg = chkFSW.Checked
    End Sub

    Private Sub cboFSWS_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFSWS.SelectedIndexChanged
        If loaded Then
            ' Once loaded, moving the start past the end pulls the end up to match, so start never
            ' exceeds end.
            If cboFSWS.SelectedIndex > cboFSWE.SelectedIndex Then
                cboFSWE.SelectedIndex = cboFSWS.SelectedIndex
            End If
        End If
        For i As Integer = 0 To 2 - 1
            ' Stores the index as two big-endian bytes: index 258 becomes "0102", which gives
            ' {&H01, &H02}, the layout getIndex reads back.
            Me.Param.FSWS(i) = Convert.ToByte(cboFSWS.SelectedIndex.ToString("X4").Substring(i * 2, 2), 16)
        Next

    End Sub

    Private Sub cboFSWE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFSWE.SelectedIndexChanged
        ' Mirrors the start handler: moving the end below the start pulls the start down to match.
        If loaded Then
            If cboFSWS.SelectedIndex > cboFSWE.SelectedIndex Then
                cboFSWS.SelectedIndex = cboFSWE.SelectedIndex
            End If
        End If
        For i As Integer = 0 To 2 - 1
            Me.Param.FSWE(i) = Convert.ToByte(cboFSWE.SelectedIndex.ToString("X4").Substring(i * 2, 2), 16)
        Next
    End Sub

    Private Sub cboFSWC_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFSWC.SelectedIndexChanged
        Me.Param.FSWC = (If(cboFSWC.SelectedIndex = 1, 1, 0))
    End Sub

    Private Sub chkFSPR_CheckedChanged(sender As Object, e As EventArgs) Handles chkFSPR.CheckedChanged
        Me.Param.FSPR = chkFSPR.Checked
    End Sub

    Private Sub chkFRP_CheckedChanged(sender As Object, e As EventArgs) Handles chkFRP.CheckedChanged
        Me.Param.FRPFlg = chkFRP.Checked
    End Sub

    Private Sub cboFRPS_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFRPS.SelectedIndexChanged
        ' When either combo is at index 0 ("All blocks allowed"), the other one is forced to the
        ' same index, so "all blocks" is never paired with a block number. This check also runs
        ' before Loaded is set.
        If (loaded AndAlso cboFRPS.SelectedIndex > cboFRPE.SelectedIndex) Or (cboFRPS.SelectedIndex = 0) Or (cboFRPE.SelectedIndex = 0) Then
            cboFRPE.SelectedIndex = cboFRPS.SelectedIndex
        End If

        Me.Param.FRPS = getFRPIndex(cboFRPS.SelectedIndex)
    End Sub

    Private Sub cboFRPE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFRPE.SelectedIndexChanged
        If (loaded AndAlso cboFRPS.SelectedIndex > cboFRPE.SelectedIndex) Or (cboFRPS.SelectedIndex = 0) Or (cboFRPE.SelectedIndex = 0) Then
            cboFRPS.SelectedIndex = cboFRPE.SelectedIndex
        End If

        Me.Param.FRPE = getFRPIndex(cboFRPE.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Index 0 maps to the bytes {1, &amp;HFF}, which getIndex turns into 511 and then back to
    ''' index 0 for any blockNo below 511. Other indexes are split big-endian, as in the FSW
    ''' handlers.
    ''' </summary>
    Private Function getFRPIndex(ByVal index As Integer) As List(Of Byte)
        Dim res As New List(Of Byte) From {1, &HFF}
        If index = 0 Then
            Return res
        End If
        For i As Integer = 0 To 2 - 1
            res(i) = Convert.ToByte(index.ToString("X4").Substring(i * 2, 2), 16)
        Next
        Return res
    End Function

    Private Sub chkSWPR_CheckedChanged(sender As Object, e As EventArgs) Handles chkSWPR.CheckedChanged
        Me.Param.SWPR = chkSWPR.Checked
    End Sub

    Private Sub chkSecurity_CheckedChanged(sender As Object, e As EventArgs) Handles chkSecurity.CheckedChanged
        Me.Param.SCRFlg = chkSecurity.Checked
    End Sub

    Private Sub chkIDEN_CheckedChanged(sender As Object, e As EventArgs) Handles chkIDEN.CheckedChanged
        If loaded AndAlso chkIDEN.Checked Then
            ' If the user cancels, unchecking re-enters this handler with Checked False, which
            ' stores False. The Return stops this invocation from then storing the stale value.
            If MessageBox.Show("If this checkbox is checked, you will not be able to disable the Security ID authentication you have set for the target.", "Caution!", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                chkIDEN.Checked = False
                Return
            End If
        End If
        Me.Param.IDEN = chkIDEN.Checked
    End Sub

    Private Sub chkSEPR_CheckedChanged(sender As Object, e As EventArgs) Handles chkSEPR.CheckedChanged
        If loaded AndAlso chkSEPR.Checked Then
            If MessageBox.Show("If this checkbox is checked, you will not be able to disable the Block Erase Protection you have set for the target.", "Caution!", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                chkSEPR.Checked = False
                Return
            End If
        End If
        Me.Param.SEPR = chkSEPR.Checked
    End Sub

    Private Sub chkWRPR_CheckedChanged(sender As Object, e As EventArgs) Handles chkWRPR.CheckedChanged
        Me.Param.WRPR = chkWRPR.Checked
    End Sub

    Private Sub chkBTPR_CheckedChanged(sender As Object, e As EventArgs) Handles chkBTPR.CheckedChanged
        If loaded AndAlso chkBTPR.Checked Then
            If MessageBox.Show("If this checkbox is checked, you will not be able to disable the Boot Cluster Protection that you have set for the target.", "Caution!", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                chkBTPR.Checked = False
                Return
            End If
        End If
        Me.Param.BTPR = chkBTPR.Checked
    End Sub

    Private Sub chkIFPR_CheckedChanged(sender As Object, e As EventArgs) Handles chkIFPR.CheckedChanged
        If loaded AndAlso chkIFPR.Checked Then
            ' This follows the same confirm-or-revert pattern as the other protection flags; no
            ' dialog appears while SetInit is loading values.
            If MessageBox.Show("If this checkbox is checked, the written target cannot be written again.", "Caution!", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                chkIFPR.Checked = False
                Return
            End If
        End If
        Me.Param.IFPR = chkIFPR.Checked

    End Sub

    Private Sub chkExOpt_CheckedChanged(sender As Object, e As EventArgs) Handles chkExOpt.CheckedChanged
        Me.Param.EOPFlg = chkExOpt.Checked
    End Sub

    Private Sub chkCMPR_CheckedChanged(sender As Object, e As EventArgs) Handles chkCMPR.CheckedChanged
        If loaded AndAlso chkCMPR.Checked Then
            If MessageBox.Show("If this checkbox is checked, you will not be able to rewrite the parameters related to the extra options.", "Caution!", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                chkCMPR.Checked = False
                Return
            End If
        End If
        Me.Param.CMPR = chkCMPR.Checked
    End Sub

    Private Sub txtEXOP_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtEXOP.KeyPress
        ' Key filtering is delegated to frmMain.HexTextBox_KeyPress.
        frmMain.HexTextBox_KeyPress(sender, e) 'フォームMainのHexTextBox_KeyPress()を呼び出す
    End Sub

    Private Sub txtEXOP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEXOP.KeyDown
        If e.KeyValue = Keys.Enter Then
            ' Pressing Enter commits the text through the same path as leaving the box.
            txtEXOP_Leave(sender, e)
        End If
    End Sub

    Private Sub txtEXOP_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEXOP.Leave
        Dim tb As TextBox = TryCast(sender, TextBox)
        ' Pads the entry on the left with "F" characters up to MaxLength before it is parsed, so a
        ' short entry gets leading F digits.
        TextFormatter(tb, "F", txtEXOP.MaxLength)
        Try
            ' Converts each two-character pair into one EXOP byte. If a pair fails to parse, the
            ' bytes already stored stay changed, the rest are left as they were, and only a
            ' message is shown.
            For i As Integer = 0 To (txtEXOP.MaxLength / 2) - 1
                Me.Param.EXOP(i) = Convert.ToByte(txtEXOP.Text.Substring(i * 2, 2), 16)
            Next
        Catch ex As Exception
            MessageBox.Show("Input string is invalid.")
        End Try
    End Sub

    Private Sub TextFormatter(textbox As TextBox, ptn As String, Optional ByRef len As Integer = 8)
        If textbox IsNot Nothing AndAlso TypeOf textbox Is TextBox Then 'オブジェクトがTextBoxの時のみ実行
            ' Prefixes len copies of ptn to the current text and hands the result to sRight
            ' together with len.
            textbox.Text = sRight(New String(ptn, len) & textbox.Text, len) 'sRight()はモジュールModule1で定義してある
        End If
    End Sub

End Class
