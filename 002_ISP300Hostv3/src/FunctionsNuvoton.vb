''' <summary>
''' Where a Nuvoton image lies, from the data flash base address gNuvDFBA. As file2Buffer loads
''' it, a CPU whose name starts with "#" is the data flash, from gNuvDFBA to the end of the
''' flash; one that starts with a space is the program flash below gNuvDFBA; any other is the
''' whole flash from offsetROM.
''' </summary>
Class FunctionsNuvoton

    ''' <summary>
    ''' The first address of the region.
    ''' </summary>
    Private Function RegionStart(ByVal cpu As Cpudata) As Long
        If Left(cpu.Name_A, 1) = "#" Then
            Return gNuvDFBA
        End If
        Return cpu.offsetROM
    End Function

    ''' <summary>
    ''' The gbDataBuf index of the first data byte: offset plus the distance from the region's
    ''' start to offsetDATA.
    ''' </summary>
    Friend Function DFBAToDatCnt(ByVal cpu As Cpudata, ByVal offset As Integer) As Long
        Return offset + (cpu.offsetDATA - RegionStart(cpu))
    End Function

    ''' <summary>
    ''' The size of the region in bytes.
    ''' </summary>
    Friend Function DFBAToDatNum(ByVal cpu As Cpudata) As Long
        Select Case Left(cpu.Name_A, 1)
            Case "#"
                Return cpu.size - gNuvDFBA
            Case " "
                Return gNuvDFBA
            Case Else
                Return cpu.size
        End Select
    End Function

    ''' <summary>
    ''' The address the unit writes the region from.
    ''' </summary>
    Friend Function DFBAToStartAdr(ByVal cpu As Cpudata) As Long
        If Left(cpu.Name_A, 1) = "#" Then
            Return gNuvDFBA
        End If
        Return cpu.Pgmadr
    End Function

    ''' <summary>
    ''' The last gbDataBuf index of the region, counted from its start.
    ''' </summary>
    Friend Function DFBAToEndAdr(ByVal cpu As Cpudata) As Long
        Return DFBAToDatNum(cpu) - 1
    End Function

    ''' <summary>
    ''' blkcnt, the 1024-byte blocks up to the end of the data, less the blocks before the first
    ''' data byte.
    ''' </summary>
    Friend Function DFBAToMemNeed(ByVal blkcnt As Integer, ByVal cpu As Cpudata) As Integer
        Return blkcnt - DFBAToDatCnt(cpu, 0) / 1024
    End Function

End Class
