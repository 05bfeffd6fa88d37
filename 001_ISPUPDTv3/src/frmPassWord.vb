''' <summary>
''' The Ctrl+Shift+K password dialog that guards frmUpDate's KOnly mode.
''' </summary>
Friend Class frmPassWord
    Inherits System.Windows.Forms.Form

End Class
