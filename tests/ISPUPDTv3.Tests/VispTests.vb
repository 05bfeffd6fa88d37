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

    <Fact>
    Public Sub SRecord_ReadIntoWindow()
        Dim buf() As Byte = Nothing, endadr As Object = Nothing
        Dim f As String = WriteFile("p.mot", "S00600004844521B", "S1061010010203D3", "S206001080AABB04", "S9030000FC")

        Assert.Equal(0S, Read(f, &H100, &H1000, buf, endadr))
        Assert.Equal(New Byte() {&HFF, 1, 2, 3, &HFF}, buf.Skip(&HF).Take(5).ToArray())
        Assert.Equal(New Byte() {&HAA, &HBB}, buf.Skip(&H80).Take(2).ToArray())
        Assert.Equal(&H81, CInt(endadr))
        Assert.Equal(&HFF, buf(&H82))
    End Sub

    <Fact>
    Public Sub IntelHex_ReadWithExtendedAddress()
        Dim buf() As Byte = Nothing, endadr As Object = Nothing
        Dim f As String = WriteFile("p.hex", ":020000040001F9", ":0300100011223387", ":00000001FF")

        Assert.Equal(0S, Read(f, &H100, &H10000, buf, endadr))
        Assert.Equal(New Byte() {&HFF, &H11, &H22, &H33, &HFF}, buf.Skip(&HF).Take(5).ToArray())
        Assert.Equal(&H12, CInt(endadr))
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

    ' Data past the window is error 2 for MakeBuf, and data outside every area for AutoDivide2.
    <Fact>
    Public Sub AddressOutsideWindow_Rejected()
        Dim buf() As Byte = Nothing, endadr As Object = Nothing
        Dim f As String = WriteFile("far.mot", "S0030000FC", "S10510000102E7", "S104110005E5", "S9030000FC")

        Assert.Equal(2S, Read(f, &H100, &H1000, buf, endadr))

        FileNameMOT = f
        SetArea(1, &H1000, &H100, 0, 0)
        Assert.False(fileDivide2(0))
        Assert.Equal(3, giLineNo)
    End Sub

    ' The split SoftwareUpdate makes: main program at 0 (512 KB) and module at &H1E0000 (128 KB);
    ' each output file, read back as SoftwareUpdate reads it, holds exactly its area's bytes.
    <Fact>
    Public Sub Divide_TwoAreasAsSoftwareUpdate()
        FileNameMOT = WriteFile("isp5.mot", "S0030000FC", "S20800000012345678E3", "S20607FFFE9ABC9F",
                                "S307001E0000DEAD4F", "S2051FFFFF5A83", "S9030000FC")
        SetArea(2, &H0, &H80000, &H1E0000, 128 * 1024)
        Assert.True(fileDivide2(0))

        Dim main(&H7FFFF) As Byte, modl(&H1FFFF) As Byte
        For i As Integer = 0 To main.Length - 1 : main(i) = &HFF : Next
        For i As Integer = 0 To modl.Length - 1 : modl(i) = &HFF : Next
        main(0) = &H12 : main(1) = &H34 : main(2) = &H56 : main(3) = &H78 : main(&H7FFFE) = &H9A : main(&H7FFFF) = &HBC
        modl(0) = &HDE : modl(1) = &HAD : modl(&H1FFFF) = &H5A

        Dim buf() As Byte = Nothing, endadr As Object = Nothing
        Assert.Equal(0S, Read(tmpfile0, &H80000, &H0, buf, endadr))
        Assert.Equal(main, buf)
        Assert.Equal(&H7FFFF, CInt(endadr))
        Assert.Equal(0S, Read(tmpfile1, &H20000, &H1E0000, buf, endadr))
        Assert.Equal(modl, buf)
    End Sub

End Class
