Option Explicit On

<Serializable()> _
Public Class RXv2Class : Inherits ConfigBase
    Implements IIdInit

    ''' <summary>
    ''' The configuration file last read by RXv2ConfigClass.
    ''' </summary>
    Public ConfFileName As String = ""

    Public Sub IdInit() Implements IIdInit.IdInit
    End Sub

End Class
