' Stand-in for the Microsoft.VisualBasic.Compatibility library (VB6 support), which is not on
' this machine nor served by a registry: only the member the programs call, VB6.Format.
Namespace VB6

    Public Module Support

        ''' <summary>Formats a value with a VB6-style format string, through the VB runtime's Format.</summary>
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            Return Microsoft.VisualBasic.Strings.Format(Expression, Style)
        End Function

    End Module

End Namespace
