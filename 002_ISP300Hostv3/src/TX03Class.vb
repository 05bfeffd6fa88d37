Option Explicit On

<Serializable()> _
Public Class TX03Class : Inherits ConfigBase
    Implements IIdInit

    Public Sub IdInit() Implements IIdInit.IdInit
    End Sub

End Class
