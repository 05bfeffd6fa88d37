''' <summary>
''' Three public Boolean flags: Dir starts True, Browse and Firm start False.
''' </summary>
Public Class clsCtrlFlg
    Public Dir As Boolean
    Public Browse As Boolean
    Public Firm As Boolean
    Public Sub New()
        Dir = True
        Browse = False
        Firm = False
    End Sub
End Class
