''' <summary>
''' Edits an RA_M33ConfigParameterClass through check boxes, a combo box and file-browse buttons,
''' and each control's handler writes its change straight back into Param. On Load, the group boxes
''' are first enabled from the parameter flags and then SetInit fills the controls. Afterwards, the
''' ChangeConfigurationRA_M33 event raised by Param re-syncs which groups are enabled. The Loaded
''' flag becomes True only on Shown, so the caution dialogs for irreversible settings stay silent
''' while the controls are being populated. The browse buttons share one OpenFileDialog helper,
''' which returns False when the user cancels and turns any failure into a generic exception that
''' the button handler shows in a message box.
''' </summary>
Public Class frmRA_M33Config

    ''' <summary>
    ''' Declared WithEvents so that ChangeConfigurationRA_M33 reaches ChangeConfigRA_M33, and
    ''' reassigning it in the constructor moves that handler to the new object.
    ''' </summary>
    Friend WithEvents Param As New RA_M33ConfigParameterClass

    Friend Loaded As Boolean = False

    Public Sub New(ByVal value As RA_M33ConfigParameterClass)

        InitializeComponent()
        Param = value.Clone

    End Sub

    Private Sub MyFormShown() Handles Me.Shown

        ' Shown fires after Load, so every control value set by SetInit is applied while Loaded is
        ' still False.
        Loaded = True

    End Sub

    Private Sub ChangeConfigRA_M33() Handles Param.ChangeConfigurationRA_M33

        ChangeConfigForm()

    End Sub

    Private Sub ChangeConfigForm()

        ' Each group box follows its own enable flag, which turns all of that group's child
        ' controls on or off together.
        grpDLM.Enabled = Param.DLMEnable
        grpDLMKeys.Enabled = Param.DLMKeysEnable
        grpBoundary.Enabled = Param.BoundaryEnable
        grpSecurity.Enabled = Param.SecurityEnable

    End Sub

    Private Sub SetInit()

        chkDLMEnable.Checked = Param.DLMEnable

        ' The combo box shows the display name that DLMDic maps from the stored DLMDestination
        ' key.
        cmbDLM.SelectedItem = Param.DLMDic(Param.DLMDestination)
        chkDLMKeysEnable.Checked = Param.DLMKeysEnable
        txtSECDBGKey.Text = Param.SECDBGKey
        txtNONSECDBGKey.Text = Param.NONSECDBGKey

        chkBoundaryEnable.Checked = Param.BoundaryEnable
        txtBoundary.Text = Param.Boundary

        chkSecurityEnable.Checked = Param.SecurityEnable
        chkInitializeCommandDisable.Checked = Param.InitializeCommandDisable

    End Sub

    Private Sub chkDLMEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDLMEnable.CheckedChanged

        Param.DLMEnable = chkDLMEnable.Checked

    End Sub

    Private Sub cmbDLM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDLM.SelectedIndexChanged

        ' Both lock warnings appear only after the form is shown and only for the two named lock
        ' choices. Closing the box with OK does not undo the selection.
        If Loaded = True AndAlso cmbDLM.SelectedItem = RA_M33ConfigParameterClass.DLM_NAME_LCK_DBG Then

            System.Windows.Forms.MessageBox.Show("Once you set this on your device, you can never unset it again.(LCK_DBG)", "Caution!", System.Windows.Forms.MessageBoxButtons.OK)

        End If

        If Loaded = True AndAlso cmbDLM.SelectedItem = RA_M33ConfigParameterClass.DLM_NAME_LCK_BOOT Then

            System.Windows.Forms.MessageBox.Show("Once you set this on your device, you can never unset it again.(LCK_BOOT)", "Caution!", System.Windows.Forms.MessageBoxButtons.OK)

        End If

        ' Reverse lookup from the display name to its key: the first entry whose value matches the
        ' selection wins. If nothing matches, DLMDestination keeps its old value.
        For Each keyValue In Param.DLMDic

            If cmbDLM.SelectedItem = keyValue.Value Then

                Param.DLMDestination = keyValue.Key

                Exit For

            End If

        Next

    End Sub

    Private Sub chkDLMKeysEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDLMKeysEnable.CheckedChanged

        Param.DLMKeysEnable = chkDLMKeysEnable.Checked

    End Sub

    Private Sub btnBrowseSECDBGKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseSECDBGKey.Click

        Dim path As String = ""

        Try

            ' The path is copied only when the dialog returns OK, so cancelling leaves both the
            ' text box and Param unchanged.
            If OpenRkeyIsSuccess(path) Then

                Me.txtSECDBGKey.Text = path

                Param.SECDBGKey = path

            End If

        Catch ex As Exception

            MsgBox(ex.Message)

        End Try

    End Sub

    Private Sub btnBrowseNONSECDBGKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseNONSECDBGKey.Click

        Dim path As String = ""

        Try

            If OpenRkeyIsSuccess(path) Then

                Me.txtNONSECDBGKey.Text = path

                Param.NONSECDBGKey = path

            End If

        Catch ex As Exception

            MsgBox(ex.Message)

        End Try

    End Sub

    Private Function OpenRkeyIsSuccess(ByRef path As String) As Boolean

        Try

            Dim filter As String = "Encrypted Key File(*.rkey)|*.rkey|ALL(*.*)|*.*"

            Return OpenFileIsSuccess(path, filter)

        Catch ex As Exception

            Throw ex

        End Try

    End Function

    Private Function OpenRPDIsSuccess(ByRef path As String) As Boolean

        Try

            Dim filter As String = "Renesas Partition Data File(*.rpd)|*.rpd|ALL(*.*)|*.*"

            Return OpenFileIsSuccess(path, filter)

        Catch ex As Exception

            Throw ex

        End Try

    End Function

    Private Sub chkBoundaryEnable_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkBoundaryEnable.CheckedChanged

        Param.BoundaryEnable = chkBoundaryEnable.Checked

    End Sub

    Private Sub btnBrowseBoundary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseBoundary.Click

        Dim path As String = ""

        Try

            If OpenRPDIsSuccess(path) Then

                Me.txtBoundary.Text = path

                Param.Boundary = path

            End If

        Catch ex As Exception

            MsgBox(ex.Message)

        End Try

    End Sub

    Private Sub chkSecurityEnable_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSecurityEnable.CheckedChanged

        Param.SecurityEnable = chkSecurityEnable.Checked

    End Sub

    Private Sub chkInitializeCommandDisable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInitializeCommandDisable.CheckedChanged

        ' The warning appears only when the box is checked, not when it is cleared. The value is
        ' stored either way.
        If Loaded = True AndAlso chkInitializeCommandDisable.Checked = True Then

            System.Windows.Forms.MessageBox.Show("Once you set this on your device, you can never unset it again.(Disable Initialize-command)", "Caution!", System.Windows.Forms.MessageBoxButtons.OK)

        End If

        Param.InitializeCommandDisable = chkInitializeCommandDisable.Checked

    End Sub

    Private Function OpenFileIsSuccess(ByRef path As String, ByVal filter As String) As Boolean

        Try

            Using dlg As New System.Windows.Forms.OpenFileDialog

            ' The dialog starts in currentBasic.DirDefault. RestoreDirectory puts the process's
            ' current directory back after the dialog closes.
            dlg.InitialDirectory = currentBasic.DirDefault
            dlg.Filter = filter
            dlg.FilterIndex = 0
            dlg.RestoreDirectory = True
            If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                path = dlg.FileName

            Else

                Return False

            End If

            Return True
            End Using

        Catch ex As Exception

            ' Any failure, including one from the dialog itself, is replaced by this fixed
            ' message, which is what the browse handlers then show.
            Throw New Exception("Open file is failed.")

        End Try

    End Function

    Private Sub frmRA_M33Config_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Group enablement is set first and the control values second. SetInit's assignments fire
        ' the CheckedChanged handlers, which write the same values back into Param.
        ChangeConfigRA_M33()

        SetInit()

    End Sub

End Class
