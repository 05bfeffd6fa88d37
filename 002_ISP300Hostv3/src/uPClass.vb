Option Explicit On

<Serializable()> _
Public Class uPClass : Inherits ConfigBase
    Implements IIdInit

    ''' <summary>
    ''' Satisfies IIdInit with an empty body, so calling it changes nothing.
    ''' </summary>
    Public Sub IdInit() Implements IIdInit.IdInit
    End Sub

End Class
