' Holds generic-device key settings: a key-check flag and a key buffer, which the constructor sets
' to defaults and IdInit sets again.
Option Explicit On


<Serializable()> _
Public Class GenericClass : Inherits ConfigBase
    Implements IIdInit

    '内部データクラス
    Public KeyCodeChk As Boolean '02.13追加 Rev5.34 お客様依頼

    ''' <summary>
    ''' Key(16) gives 17 bytes, indices 0 to 16. Both loops set only 0 to 15 to &amp;HFF, so index
    ''' 16 stays 0.
    ''' </summary>
    Public Key(16) As Byte

    Public Sub New()

        KeyCodeChk = True
        For i = 0 To 15
            Key(i) = &HFF 'MBデフォルトKey
        Next i

    End Sub

    Public Sub IdInit() Implements IIdInit.IdInit

        KeyCodeChk = True

        For i = 0 To 15
            Key(i) = &HFF 'MBデフォルトKey
        Next i
    End Sub

End Class
