' Stand-in for the Microsoft.VisualBasic.Compatibility library (VB6 support), which is not on
' this machine nor served by a registry: only the member the programs call, VB6.Format.
Namespace VB6

    Public Module Support

        ''' <summary>Formats a value with a VB6-style format string, through the VB runtime's Format.</summary>
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            ' As in VB6, a string that reads as a number is formatted as that number and any other
            ' string is returned as it is (Mono's Format returns the style for a string).
            Dim number As Double
            If TypeOf Expression Is String Then
                If Not Double.TryParse(CStr(Expression), number) Then Return CStr(Expression)
                Expression = number
            End If
            Return Microsoft.VisualBasic.Strings.Format(Expression, Style)
        End Function

    End Module

End Namespace
