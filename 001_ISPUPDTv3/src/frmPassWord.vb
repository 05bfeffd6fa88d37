''' <summary>
''' The Ctrl+Shift+K password dialog that guards frmUpDate's KOnly mode. No password ships with
''' the program, so every entry is refused and the dialog never returns OK.
''' </summary>
Friend Class frmPassWord
    Inherits System.Windows.Forms.Form

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        MsgBox("Password is incorrect.", MsgBoxStyle.Exclamation, "PASSWORD")
        txtPassWord.Text = ""
        txtPassWord.Focus()
    End Sub

    Private Sub frmPassWord_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        txtPassWord.Text = ""
        txtPassWord.Focus()
    End Sub

End Class
