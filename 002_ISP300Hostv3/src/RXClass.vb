Option Explicit On

<Serializable()> _
Public Class RXClass : Inherits ConfigBase
    Implements IIdInit

    Public Sub IdInit() Implements IIdInit.IdInit
    End Sub

End Class
