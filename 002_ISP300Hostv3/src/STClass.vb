Option Explicit On

<Serializable()> _
Public Class STClass : Inherits ConfigBase
    Implements IIdInit

    Public Sub IdInit() Implements IIdInit.IdInit
    End Sub

End Class
