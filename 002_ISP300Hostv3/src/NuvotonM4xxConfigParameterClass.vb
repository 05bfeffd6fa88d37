''' <summary>
''' A class for storing Nuvoton M4xx config parameters
''' </summary>
Class NuvotonM4xxConfigParameterClass
    Friend Property SecurityKeys As New List(Of UInt32) From {&HFFFFFFFFUI, &HFFFFFFFFUI, &HFFFFFFFFUI}
    ''' <summary>
    ''' The four XOM lists are parallel; index n describes the same region in each.
    ''' </summary>
    Friend Property XOMEnables As New List(Of Boolean) From {False, False, False, False}
    Friend Property XOMBase As New List(Of UInt32) From {&H3C000UI, &H3D000UI, &H3E000UI, &H3F000UI}
    Friend Property XOMSize As New List(Of UInt32) From {0, 0, 0, 0}
    Friend Property XOMDBGM As New List(Of Boolean) From {False, False, False, False}

    Public Event ChangeConfigurationM4xx As EventHandler

    Friend Sub New()
    End Sub

    Protected Overridable Sub OnChangeConfigurationM4xx()
        Dim e As New EventArgs
        RaiseEvent ChangeConfigurationM4xx(Me, e)
    End Sub

    ''' <summary>
    ''' To make a copy to this configuration parameters
    ''' </summary>
    Friend Function Clone() As NuvotonM4xxConfigParameterClass
        ' MemberwiseClone copies only the list references and event subscribers, so the copy and
        ' original share the same lists and handlers.
        Return DirectCast(Me.MemberwiseClone(), NuvotonM4xxConfigParameterClass)
    End Function
End Class
