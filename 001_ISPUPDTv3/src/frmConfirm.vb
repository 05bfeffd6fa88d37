Imports ISPUPDT_v3.Module1

''' <summary>
''' Shows the unit's and the files' versions before an update (frmUpDate.procUpdate).
''' ShowVer only shows them and closes with Cancel; ConfirmUpgrade returns OK when the user
''' confirms the update.
''' </summary>
Friend Class frmConfirm
    Inherits System.Windows.Forms.Form

    Private KOnly As Boolean

    Public Property Mode As enMode

    Public Sub New(ByVal KOnly As Boolean)
        MyBase.New()
        Me.KOnly = KOnly
        InitializeComponent()
    End Sub

    Private Sub frmConfirm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The unit's strings end at the first zero byte that GetISPVER_REV leaves in them.
        lblUnitVer.Text = "Version  : " & up_ISP_nowVer.Split(ChrW(0))(0).Trim()
        lblUnitRev.Text = "Revision : " & up_ISP_nowRev.Split(ChrW(0))(0).Trim()
        lblFileMOT.Text = "Software : " & System.IO.Path.GetFileName(FileNameMOT)
        lblFileFPGA.Text = "Firmware : " & System.IO.Path.GetFileName(FileNameFPGA)
        If KOnly Then
            lblMessage.Text = "The unit's version is not checked."
        End If

        If Mode = enMode.ConfirmUpgrade Then
            Me.Text = "Confirm Update"
            lblMessage.Text = lblMessage.Text & " Start the update?"
        Else
            Me.Text = "Version and Revision"
            btnOK.Visible = False
            btnCancel.Text = "Close"
        End If
    End Sub

End Class
