' Stores the IIC address-pin settings A2, A1 and A0, all False when created. Reload comes from
' ConfigBase.
Option Explicit On

<Serializable()> _
Public Class IICClass
    Inherits ConfigBase


    'A2～0 PIN設定
    Public chkA2_Checked As Boolean
    Public chkA1_Checked As Boolean
    Public chkA0_Checked As Boolean

    '内部データクラス
    Public Sub New()
        chkA2_Checked = False
        chkA1_Checked = False
        chkA0_Checked = False
    End Sub

End Class
