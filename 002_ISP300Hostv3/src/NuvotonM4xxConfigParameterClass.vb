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
        ' MemberwiseClone copies the list references and event subscribers; the lists get copies of
        ' their own, so editing the copy leaves the original as it was.
        Dim copy = DirectCast(Me.MemberwiseClone(), NuvotonM4xxConfigParameterClass)
        copy.SecurityKeys = New List(Of UInt32)(SecurityKeys)
        copy.XOMEnables = New List(Of Boolean)(XOMEnables)
        copy.XOMBase = New List(Of UInt32)(XOMBase)
        copy.XOMSize = New List(Of UInt32)(XOMSize)
        copy.XOMDBGM = New List(Of Boolean)(XOMDBGM)
        Return copy
    End Function
End Class
