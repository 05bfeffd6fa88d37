Option Explicit On

<Serializable()> _
Public Class RAClass : Inherits ConfigBase
    Implements IIdInit

    ''' <summary>
    ''' The configuration file last read by RAConfigClass.
    ''' </summary>
    Public ConfFileName As String = ""

    Public Sub IdInit() Implements IIdInit.IdInit
    End Sub

End Class
