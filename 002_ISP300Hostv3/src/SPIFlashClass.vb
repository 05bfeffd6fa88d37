Option Explicit On

<Serializable()> _
Public Class SPIFlashClass : Inherits ConfigBase

    Public ASP As New ASPClass

    ''' <summary>
    ''' Advanced sector protection. NVLB goes to the unit in byte 16 of the second page parameter
    ''' block (SPIFlashPageClass).
    ''' </summary>
    <Serializable()> _
    Public Class ASPClass
        Implements IIdInit

        Public NVLB As Byte = 0

        Public Sub IdInit() Implements IIdInit.IdInit
            NVLB = 0
        End Sub
    End Class

End Class
