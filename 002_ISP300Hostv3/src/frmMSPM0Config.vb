''' <summary>
''' A settings dialog that edits a cloned MSPConfigParameterClass and handles a factory-reset
''' password typed as hex text. The constructor stores value.Clone() in the WithEvents field, so the
''' parameter object's ChangeConfigurationMSP event drives the form refresh. Load runs the
''' configuration refresh, then initialisation, then the factory-reset settings. It then shows or
''' hides the password controls from the current CPU entry. Password text is padded or cut to 32 hex
''' characters, written back to the box and turned into 16 bytes.
''' </summary>
Public Class frmMSPM0Config
    ''' <summary>
    ''' Because this field is WithEvents, assigning a new object to it moves the
    ''' ChangeConfigurationMSP subscription to that object.
    ''' </summary>
    Friend WithEvents Param As New MSPConfigParameterClass
    ''' <summary>
    ''' Set only in the Shown handler, which runs after Load, so it is still False while Load and
    ''' any handlers it triggers run.
    ''' </summary>
    Friend Loaded As Boolean = False

    Public Sub New(ByVal value As MSPConfigParameterClass)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Param = value.Clone()

    End Sub

#Region "Event"

    Private Sub frmMSPM0Config_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ChangeConfigMSP()
        SetInit() '又は一旦内容吸い出し->Param.Set(DIR内容)しても良い
        updateFrSettings()

        '================================================================================
        'Factory reset password tb
        '================================================================================
        If (DAT(infoCPU.IndexCPU).Pwait_Type And 1) <> 0 Then
            tbPwFR.Visible = True
            chkFRPassword.Visible = True
        Else
            tbPwFR.Visible = False
            chkFRPassword.Visible = False
        End If
    End Sub

    Private Sub MyFormShown() Handles MyBase.Shown
        Loaded = True
    End Sub

    Private Sub ChangeConfigMSP() Handles Param.ChangeConfigurationMSP
        ChangeConfigForm()
    End Sub

#End Region

    Private Sub ChangeConfigForm()
    End Sub

    Private Sub SetInit()
    End Sub

    Private Function loadTextToFactoryResetPassword(ByVal str As String) As Byte()
        '================================================================================
        'テキストボックスへの入力値をバイト列にする
        '================================================================================
        Try
            Dim result As String = validationFactoryResetPassword(str)
            ' Writing the normalised text back lets the user see the exact 32 characters that are
            ' converted.
            tbPwFR.Text = result
            Return stringToBytes(result)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Takes two hex characters per byte, left to right. With the 32-character result from
    ''' validationFactoryResetPassword this fills exactly 16 bytes. For example, "A1" becomes 161.
    ''' Convert.ToByte with base 16 throws a FormatException on non-hex characters.
    ''' </summary>
    Private Function stringToBytes(ByVal str As String) As Byte()
        ' Upper bound 15 gives 16 elements, indices 0 to 15.
        Dim bytes(15) As Byte
        Dim index As Integer = 0
        Dim work As String = str
        While work.Length > 0
            bytes(index) = Convert.ToByte(work.Substring(0, 2), 16)
            work = work.Substring(2)
            index = index + 1
        End While
        Return bytes
    End Function

    Private Function validationFactoryResetPassword(ByVal str As String) As String
        ' For example, "1234" has 28 'F' characters appended, reaching the 32 hex characters that
        ' encode 16 bytes.
        If (str.Length < 32) Then
            While str.Length < 32
                str = str & "F"
            End While
            MsgBox("Short password." & vbCrLf & "Filled in then missing characters with 'F'.")
        End If
        ' For example, a 40-character entry keeps its first 32 characters and drops the last 8.
        If (32 < str.Length) Then
            str = str.Substring(0, 32)
            MsgBox("Long password." & vbCrLf & "Parts exceeding 16 bytes were deleted.")
        End If

        Return str
    End Function

    ''' <summary>
    ''' Re-runs the same update that Load performs, so the settings follow the radio button.
    ''' </summary>
    Private Sub rbEraseFR_CheckedChanged(sender As Object, e As EventArgs) Handles rbEraseFR.CheckedChanged
        '================================================================================
        'Factory Reset Erase
        '================================================================================
        updateFrSettings()
    End Sub

    Private Sub updateFrSettings()
        '================================================================================
        'Factory Reset Erase
        '================================================================================

    End Sub

    Private Sub tbPwFR_Leave(sender As Object, e As EventArgs) Handles tbPwFR.Leave
        '================================================================================
        'Factory Reset Erase
        '================================================================================

    End Sub
    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
    End Sub

    Private Sub tbPwFR_TextChanged(sender As Object, e As EventArgs) Handles tbPwFR.TextChanged
    End Sub
    Private Sub tbPwFR_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbPwFR.KeyPress

        '================================================================================
        'テキストボックスへの入力をキーボード入力のになるよう制限
        '================================================================================
        frmMain.HexTextBox_KeyPress(sender, e)

    End Sub

    ''' <summary>
    ''' Each toggle of the checkbox re-runs updatePasswordTb.
    ''' </summary>
    Private Sub chkFRPassword_CheckedChanged(sender As Object, e As EventArgs) Handles chkFRPassword.CheckedChanged
        '================================================================================
        'password checkbox
        '================================================================================

        updatePasswordTb()
    End Sub

    Private Sub updatePasswordTb()
        '================================================================================
        'Settings passwordTb
        '================================================================================

    End Sub
    Private Sub rbEraseBank_CheckedChanged(sender As Object, e As EventArgs) Handles rbEraseBank.CheckedChanged
        '================================================================================
        'Factory Reset Erase
        '================================================================================

    End Sub
End Class
