Imports System.IO
Imports ISPUPDT_v3

' VISP_200.DLL as 001's Module1 calls it: FILEread2 reads a program file into a buffer (MakeBuf),
' fileDivide2 splits FileNameMOT into one S-record file per area (AutoDivide2).
Public Class VispTests

    Private Shared Function WriteFile(ByVal name As String, ByVal ParamArray lines() As String) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "visp-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim p As String = Path.Combine(dir, name)
        File.WriteAllLines(p, lines)
        Return p
    End Function

    Private Shared Function Read(ByVal file As String, ByVal size As Integer, ByVal offset As Integer, ByRef buf() As Byte, ByRef endadr As Object, Optional ByRef line As Object = 0) As Short
        ReDim buf(size - 1)
        Module1.lSize = size
        endadr = 0
        Return FILEread2(file, buf, endadr, line, offset)
    End Function

    Private Shared Sub SetArea(ByVal divnum As Integer, ByVal adr0 As Long, ByVal siz0 As Long, ByVal adr1 As Long, ByVal siz1 As Long)
        ReDim DIVDAT(1)
        DIVDAT(0).divnum = divnum
        DIVDAT(0).adr0 = adr0
        DIVDAT(0).siz0 = siz0
        DIVDAT(0).adr1 = adr1
        DIVDAT(0).siz1 = siz1
    End Sub

    ' Both calls report the checksum error (1) with its line; fileDivide2 hands it on in giLineNo.
    <Fact>
    Public Sub ChecksumError_ReportedWithLine()
        Dim buf() As Byte = Nothing, endadr As Object = Nothing
        Dim f As String = WriteFile("bad.mot", "S0030000FC", "S10510000102E7", "S10510020304E0", "S9030000FC")

        Dim line As Object = 0
        Assert.Equal(1S, Read(f, &H100, &H1000, buf, endadr, line))
        Assert.Equal(3, CInt(line))

        FileNameMOT = f
        SetArea(1, &H1000, &H100, 0, 0)
        giLineNo = 0
        Assert.False(fileDivide2(0))
        Assert.Equal(3, giLineNo)
    End Sub

End Class
