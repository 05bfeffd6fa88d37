''' <summary>
''' Shows the unit's and the files' versions before an update (frmUpDate.procUpdate).
''' </summary>
Friend Class frmConfirm
    Inherits System.Windows.Forms.Form

    Private KOnly As Boolean

    Public Property Mode As enMode

    Public Sub New(ByVal KOnly As Boolean)
        MyBase.New()
        Me.KOnly = KOnly
    End Sub

End Class
