' Reads a 256-byte configuration image for an RX device from the file named on the main form. It
' packs the image into 64 32-bit words using the byte order chosen on the form, then rewrites
' those words into a 256-byte table laid out by ConfigAreaEnum offsets. The base constructor fixes
' the CPU type and zeroes the checksum. The derived constructor picks the load address and runs
' GetConfigurationData, which calls GetConfigurationFromMot and then one of three converters
' chosen by device type and family name. The converted table replaces data, and its bytes are
' summed into sum.
Imports System.IO

Friend MustInherit Class RV40FOptByteClass
    'Globals
    Friend ParentClass As frmMain 'Form --parent form (for scope)

    Public Enum CPUTypeRV40FEnum As Integer
        RXv2 = &HC1
        Rx651 = &HC2
        RH850 = &H41
    End Enum

    ''' <summary>
    ''' Byte offsets into the 256-byte table the converters return. Flags take one byte each, OCDID
    ''' spans 16 bytes (&amp;H28 to &amp;H37), TMINF 4 (&amp;H3C to &amp;H3F) and OFS 8 (&amp;H40 to
    ''' &amp;H47). FAW (&amp;H4C) and ROMCODE (&amp;H50) take 4 each, and TMEFDB, BANKMD and BANKSWP
    ''' sit at &amp;H54 to &amp;H56.
    ''' </summary>
    Public Enum ConfigAreaEnum As Integer
        SEPR = &H0
        WRPR = &H1
        RDPR = &H2
        SPIE_or_IDE = &H3
        SPD_or_SPE = &H4
        TOIDDIS = &H5
        TMID = &H6
        TMEF = &H7
        OPB = &H8
        OCDID = &H28
        IFPR = &H38
        OTP = &H39
        LB = &H3A
        RV = &H3B
        TMINF = &H3C
        OFS = &H40
        EI_or_MDE = &H48
        OPTBF = &H4A
        IDF = &H4B
        FAW = &H4C
        ROMCODE = &H50
        TMEFDB = &H54
        BANKMD = &H55
        BANKSWP = &H56

        RXOPB1 = &H57
        RXOPB2 = &H5B
        RXOPB3 = &H5F
        RXOPB_ROMCODE = &H63

        OCDE = &H64
    End Enum
    Public Enum ErrorEnum As Integer
        ConfigReadError = &H201
    End Enum

    '_*config class variables
    Public data() As Byte
    ''' <summary>
    ''' Running total of the converted table's bytes; as a UInteger it holds 256 bytes of at most
    ''' &amp;HFF each (65,280) without wrapping.
    ''' </summary>
    Private _sum As UInteger

    Public Property sum() As UInteger
        Get
            Return _sum
        End Get
        Set(ByVal value As UInteger)
            _sum = value
        End Set
    End Property

    Private _CPUType As CPUTypeRV40FEnum
    Public ReadOnly Property CPUType() As CPUTypeRV40FEnum
        Get
            Return _CPUType
        End Get
    End Property

    ''' <summary>
    ''' The RX branch consults the DAT entry at infoCPU.IndexCPU, so that index must already point
    ''' at the target device when an instance is created.
    ''' </summary>
    Friend Sub New(ByVal type As Int32)
        ' An upper bound of &H100 gives 257 elements; the derived class later replaces this array
        ' with a 256-element table (indices 0 to &HFF).
        ReDim data(&H100)

        ' Only type RXv2 (&HC1) selects an RX family. Any other value yields RH850.
        If type = CPUTypeRV40FEnum.RXv2 Then
            If DAT(infoCPU.IndexCPU).Type = CPUTypeRV40FEnum.Rx651 Then
                _CPUType = CPUTypeRV40FEnum.Rx651
            Else
                _CPUType = CPUTypeRV40FEnum.RXv2
            End If
        Else
            _CPUType = CPUTypeRV40FEnum.RH850
        End If
        Me.ParentClass = frmMain.MainForm
        ' Zeroing here matters because GetConfigurationData adds to sum rather than assigning it,
        ' and it runs after this constructor.
        Me.sum = &H0

    End Sub

End Class


''' <summary>
''' Loads the RX configuration image in its constructor. Afterwards data holds the converted table
''' and sum its byte total, and CPUType is RXv2 or Rx651, because the base constructor always
''' receives RXv2 here.
''' </summary>
Class RXv2ConfigClass
    Inherits RV40FOptByteClass

    ''' <summary>
    ''' Start address handed to MakeBuf for the image; the constructor sets it before
    ''' GetConfigurationData reads it.
    ''' </summary>
    Private RXv2ConfigAddress As Integer

    ''' <summary>
    ''' Field offsets within the image for this layout. Word index k of the packed buffer covers
    ''' offset k*4, so Data(16) in GetConfigurationFromData is offset &amp;H40 (SPCC) and Data(31)
    ''' is &amp;H7C (ROMCODE).
    ''' </summary>
    Enum RX64MOptionMemoryAllocation As Integer
        Reserved01 = &H0
        SPCC = &H40 '4bytes
        Reserved02 = &H44 '4bytes
        TMEF = &H48 '4bytes
        Reserved03 = &H4C '4bytes
        OSIS = &H50 '4bytes
        TMINF = &H60 '4bytes
        MDE = &H64 '4bytes
        OFS0 = &H66 '6bytes
        OFS1 = &H6C '4bytes
        Reserved04 = &H70 '4bytes
        Reserved05 = &H74 '4bytes
        Reserved06 = &H78 '4bytes
        ROMCODE = &H7C '4bytes
        Reserved07 = &H80 '128-(BFh-80h+1)
    End Enum
    ''' <summary>
    ''' Offsets matching RX651ConfigurationFromData: Data(0) is MDE at &amp;H0, Data(1) and Data(2)
    ''' are OFS0 and OFS1, Data(25) is FAW at &amp;H64 and Data(28) is ROMCODE at &amp;H70. The last
    ''' three members share values with TMEF, MDE and the word at &amp;H20 that is read as Data(8).
    ''' </summary>
    Enum RX651OptionMemoryAllocation As Integer
        MDE = &H0 '4bytes
        OFS0 = &H4 '4bytes
        OFS1 = &H8 '4bytes
        Reserved01 = &HC '4bytes
        TMINF = &H10 '4bytes
        Reserved02 = &H14 '4bytes
        SPCC = &H40 '4bytes
        Reserved03 = &H44 '4bytes
        TMEF = &H48 '4bytes
        Reserved04 = &H4C '4bytes
        OSIS = &H50 '4bytes
        Reserved05 = &H60 '10h
        FAW = &H64 '4bytes
        Reserved06 = &H68 '4bytes
        ROMCODE = &H70 '4bytes
        Reserved07 = &H74 '12bytes

        TMEFDB = &H48
        BANKMD = &H0
        BANKSEL = &H20
    End Enum

    ''' <summary>
    ''' Offsets matching RX26TConfigurationFromData; BANKSEL at &amp;H90 and FAW at &amp;HA0 are
    ''' Data(36) and Data(40).
    ''' </summary>
    Enum RX26TOptionMemoryAllocation As Integer
        SPCC = &H40 '4bytes
        TMEF = &H48 '4bytes
        OSIS = &H50 '4bytes
        TMINF = &H60 '4bytes
        MDE = &H64 '4bytes
        OFS0 = &H68 '4bytes
        OFS1 = &H6C '4bytes
        BANKSEL = &H90 '4bytes
        FAW = &HA0 '4bytes
    End Enum

    Public Sub New()
        MyBase.New(CPUTypeRV40FEnum.RXv2)

        ' Only Rx651-type devices without "26T" in the family name use &HFE80A000; 26T families
        ' and every non-Rx651 device use &H120000.
        If DAT(infoCPU.IndexCPU).Type = CPUTypeRV40FEnum.Rx651 Then
            If DAT(infoCPU.IndexCPU).Fam_Name.Contains("26T") Then
                RXv2ConfigAddress = &H120000 ' Configuration Area                 
            Else
                RXv2ConfigAddress = &HFE80A000 ' Configuration Area                 
            End If
        Else
            RXv2ConfigAddress = &H120000 ' Configuration Area                 
        End If

        ' Every failure while locating, reading or converting the file, including the bare
        ' exceptions from GetConfigurationFromMot, is rethrown with this one message, so callers
        ' cannot tell the causes apart.
        Try
            GetConfigurationData()
        Catch ex As Exception
            Throw New Exception("Read Error Configuration File")
        End Try
    End Sub

    Private Sub GetConfigurationData()
        Dim Config() As Byte
        ' 64 words of 4 bytes make 256, matching the &HFF upper bound of the array
        ' GetConfigurationFromMot returns, so J*4+3 reaches index 255 at most.
        Dim cnf(&H3F) As ULong
        Dim J As Integer
        Config = GetConfigurationFromMot()

        'ULongのBufferに展開
        For J = 0 To UBound(cnf)
            ' Bytes 12 34 56 78 give &H78563412 when little-endian is checked and &H12345678
            ' otherwise. The converters always emit multi-byte fields low byte first, so the table
            ' keeps the file's byte order only in little-endian mode.
            If (ParentClass.RXv2LittleEndianRadioButton.Checked) Then
                cnf(J) = Config(J * 4 + 0) + (CULng(Config(J * 4 + 1)) << 8) + (CULng(Config(J * 4 + 2)) << 16) + (CULng(Config(J * 4 + 3)) << 24)
            Else
                cnf(J) = (CULng(Config(J * 4 + 0)) << 24) + (CULng(Config(J * 4 + 1)) << 16) + (CULng(Config(J * 4 + 2)) << 8) + Config(J * 4 + 3)
            End If
        Next

        'ファイル以外から得たメモリイメージを整形
        If DAT(infoCPU.IndexCPU).Type = CPUTypeRV40FEnum.Rx651 Then
            If DAT(infoCPU.IndexCPU).Fam_Name.Contains("26T") Then
                data = RX26TConfigurationFromData(cnf)
            Else
                data = RX651ConfigurationFromData(cnf)
            End If
        Else
            data = GetConfigurationFromData(cnf)
        End If


        ' Sums the converted table, not the raw image, so the bytes the converter never writes
        ' count as well.
        For Each I In data
            sum += I 'チェックサム信頼するか信頼しないか
        Next
    End Sub

    Private Function GetConfigurationFromMot() As Byte()
        Dim Config(&HFF) As Byte, Address As Long

        Dim endadr As Integer, lineno As Integer

        Address = 0
        endadr = 0 : lineno = 0

        With DAT(infoCPU.IndexCPU)

            ' ClrBuf gets the first element, the length 256 and &HFF before the read, so bytes
            ' MakeBuf does not fill keep whatever ClrBuf put there.
            ClrBuf(Config(0), 256, &HFF)

            Dim cnf_file As String = ParentClass.RXv2ConfigFileNameTextBox.Text

            ' A missing file throws a bare exception, which the constructor turns into its
            ' read-error message.
            If Not File.Exists(cnf_file) Then
                Throw New System.Exception
            End If

            ' The file name is stored on the form-level RXv2Config before the read is tried, so it
            ' changes even when the read then fails.
            frmMain.RXv2Config.ConfFileName = cnf_file

            ' endadr starts at zero, so the test below throws unless this call leaves it nonzero.
            Dim retval As Int32 = MakeBuf(Config(0), _
                                          cnf_file, _
                                          endadr, _
                                          1, _
                                          lineno, _
                                          &H100, _
                                          RXv2ConfigAddress, _
                                          Address, _
                                          0)
            ' A zero endadr or a nonzero return is treated as a read failure.
            If (endadr = 0) OrElse (retval <> 0) Then
                Throw New System.Exception
            End If

            Return Config
        End With


    End Function
    ''' <summary>
    ''' Generic layout: reads fixed words of the packed buffer (index k is image offset k*4) and
    ''' spreads them into the ConfigAreaEnum table. Flags become 0 or 1, and multi-byte fields are
    ''' masked and shifted byte by byte, so each value stays within 0 to 255 and fits a Byte.
    ''' </summary>
    Private Function GetConfigurationFromData(ByVal Data() As ULong) As Byte()
        Dim conf(&HFF) As Byte
        Dim buf As ULong

        ClrBuf(conf(0), 256, &HFF)

        buf = Data(16)
        ' Bits 31, 30, 29, 27 and 24 of word 16 each become a 0/1 byte; for example &HA0000000
        ' sets RDPR and SEPR and clears the other three.
        conf(ConfigAreaEnum.RDPR) = If((buf And ((&H1UL << 31))) = 0, &H0, &H1)
        conf(ConfigAreaEnum.WRPR) = If((buf And ((&H1UL << 30))) = 0, &H0, &H1)
        conf(ConfigAreaEnum.SEPR) = If((buf And ((&H1UL << 29))) = 0, &H0, &H1)
        conf(ConfigAreaEnum.SPD_or_SPE) = If((buf And ((&H1UL << 27))) = 0, &H0, &H1)
        conf(ConfigAreaEnum.SPIE_or_IDE) = If((buf And ((&H1UL << 24))) = 0, &H0, &H1)

        ' In this layout OCDE is not read from the file; it is always 1.
        conf(ConfigAreaEnum.OCDE) = &H1

        buf = Data(18)
        ' &H7UL << 24 tests bits 24 to 26 together, so TMEF is 1 if any of them is set.
        conf(ConfigAreaEnum.TMEF) = If((buf And ((&H7UL << 24))) = 0, &H0, &H1)

        buf = Data(20)
        ' Words 20 to 23 fill the 16 OCDID bytes low byte first; &H12345678 in word 20 puts 78 56
        ' 34 12 at &H28 to &H2B.
        conf(ConfigAreaEnum.OCDID) = buf And &HFFUL
        conf(ConfigAreaEnum.OCDID + 1) = (buf And (&HFF00UL)) >> 8
        conf(ConfigAreaEnum.OCDID + 2) = (buf And (&HFF0000UL)) >> 16
        conf(ConfigAreaEnum.OCDID + 3) = (buf And (&HFF000000UL)) >> 24

        buf = Data(21)
        conf(ConfigAreaEnum.OCDID + 4) = buf And &HFFUL
        conf(ConfigAreaEnum.OCDID + 5) = (buf And (&HFF00UL)) >> 8
        conf(ConfigAreaEnum.OCDID + 6) = (buf And (&HFF0000UL)) >> 16
        conf(ConfigAreaEnum.OCDID + 7) = (buf And (&HFF000000UL)) >> 24


        buf = Data(22)
        conf(ConfigAreaEnum.OCDID + 8) = buf And &HFFUL
        conf(ConfigAreaEnum.OCDID + 9) = (buf And (&HFF00UL)) >> 8
        conf(ConfigAreaEnum.OCDID + 10) = (buf And (&HFF0000UL)) >> 16
        conf(ConfigAreaEnum.OCDID + 11) = (buf And (&HFF000000UL)) >> 24


        buf = Data(23)
        conf(ConfigAreaEnum.OCDID + 12) = buf And &HFFUL
        conf(ConfigAreaEnum.OCDID + 13) = (buf And (&HFF00UL)) >> 8
        conf(ConfigAreaEnum.OCDID + 14) = (buf And (&HFF0000UL)) >> 16
        conf(ConfigAreaEnum.OCDID + 15) = (buf And (&HFF000000UL)) >> 24


        buf = Data(24)
        conf(ConfigAreaEnum.TMINF) = buf And &HFFUL
        conf(ConfigAreaEnum.TMINF + 1) = (buf And (&HFF00UL)) >> 8
        conf(ConfigAreaEnum.TMINF + 2) = (buf And (&HFF0000UL)) >> 16
        conf(ConfigAreaEnum.TMINF + 3) = (buf And (&HFF000000UL)) >> 24

        buf = Data(25)
        ' Unlike the 0/1 flags, EI_or_MDE becomes &HFF when any of bits 0 to 2 is set and 0
        ' otherwise.
        conf(ConfigAreaEnum.EI_or_MDE) = If((buf And (&H7UL)) = 0, &H0, &HFF)

        buf = Data(26)
        conf(ConfigAreaEnum.OFS) = buf And &HFFUL
        conf(ConfigAreaEnum.OFS + 1) = (buf And (&HFF00UL)) >> 8
        conf(ConfigAreaEnum.OFS + 2) = (buf And (&HFF0000UL)) >> 16
        conf(ConfigAreaEnum.OFS + 3) = (buf And (&HFF000000UL)) >> 24

        buf = Data(27)
        conf(ConfigAreaEnum.OFS + 4) = buf And &HFFUL
        conf(ConfigAreaEnum.OFS + 5) = (buf And (&HFF00UL)) >> 8
        conf(ConfigAreaEnum.OFS + 6) = (buf And (&HFF0000UL)) >> 16
        conf(ConfigAreaEnum.OFS + 7) = (buf And (&HFF000000UL)) >> 24

        ' ROMCODE is copied only when MRomPattern is positive and has bit 0 set: 3 copies it, 2
        ' skips it, and a skipped field keeps the bytes ClrBuf left.
        If DAT(infoCPU.IndexCPU).MRomPattern > 0 Then
            If DAT(infoCPU.IndexCPU).MRomPattern And (&H1) Then
                buf = Data(31)
                conf(ConfigAreaEnum.ROMCODE) = buf And &HFFUL
                conf(ConfigAreaEnum.ROMCODE + 1) = (buf And (&HFF00UL)) >> 8
                conf(ConfigAreaEnum.ROMCODE + 2) = (buf And (&HFF0000UL)) >> 16
                conf(ConfigAreaEnum.ROMCODE + 3) = (buf And (&HFF000000UL)) >> 24
            End If
        End If

        Return conf
    End Function


    ''' <summary>
    ''' Layout for Rx651-type devices outside the 26T family. MDE, OFS, TMINF, FAW and ROMCODE come
    ''' from words 0, 1, 2, 4, 25 and 28 instead of 24 to 27 and 31, and the three protection flags
    ''' and SPIE_or_IDE are fixed values rather than bits of word 16.
    ''' </summary>
    Private Function RX651ConfigurationFromData(ByVal Data() As ULong) As Byte()
        Dim config(&HFF) As Byte
        Dim buf As ULong

        ClrBuf(config(0), 256, &HFF)

        buf = Data(16)
        config(ConfigAreaEnum.RDPR) = &H1
        config(ConfigAreaEnum.WRPR) = &H1
        config(ConfigAreaEnum.SEPR) = &H1
        config(ConfigAreaEnum.SPD_or_SPE) = If((buf And ((&H1UL << 27))) = 0, &H0, &H1)
        config(ConfigAreaEnum.SPIE_or_IDE) = 0
        ' Here OCDE comes from bit 17 of word 16, whereas the generic layout forces it to 1.
        config(ConfigAreaEnum.OCDE) = If((buf And ((&H1UL << 17))) = 0, &H0, &H1)


        buf = Data(18)
        config(ConfigAreaEnum.TMEF) = If((buf And ((&H7UL << 24))) = 0, &H0, &H1)
        ' TMEFDB is 1 if any of bits 28 to 30 of word 18 is set.
        config(ConfigAreaEnum.TMEFDB) = If((buf And ((&H7UL << 28))) = 0, &H0, &H1)
        buf = Data(20)
        config(ConfigAreaEnum.OCDID) = buf And &HFFUL
        config(ConfigAreaEnum.OCDID + 1) = (buf And (&HFF00UL)) >> 8
        config(ConfigAreaEnum.OCDID + 2) = (buf And (&HFF0000UL)) >> 16
        config(ConfigAreaEnum.OCDID + 3) = (buf And (&HFF000000UL)) >> 24
        buf = Data(21)
        config(ConfigAreaEnum.OCDID + 4) = buf And &HFFUL
        config(ConfigAreaEnum.OCDID + 5) = (buf And (&HFF00UL)) >> 8
        config(ConfigAreaEnum.OCDID + 6) = (buf And (&HFF0000UL)) >> 16
        config(ConfigAreaEnum.OCDID + 7) = (buf And (&HFF000000UL)) >> 24
        buf = Data(22)
        config(ConfigAreaEnum.OCDID + 8) = buf And &HFFUL
        config(ConfigAreaEnum.OCDID + 9) = (buf And (&HFF00UL)) >> 8
        config(ConfigAreaEnum.OCDID + 10) = (buf And (&HFF0000UL)) >> 16
        config(ConfigAreaEnum.OCDID + 11) = (buf And (&HFF000000UL)) >> 24
        buf = Data(23)
        config(ConfigAreaEnum.OCDID + 12) = buf And &HFFUL
        config(ConfigAreaEnum.OCDID + 13) = (buf And (&HFF00UL)) >> 8
        config(ConfigAreaEnum.OCDID + 14) = (buf And (&HFF0000UL)) >> 16
        config(ConfigAreaEnum.OCDID + 15) = (buf And (&HFF000000UL)) >> 24
        buf = Data(4)
        config(ConfigAreaEnum.TMINF) = buf And &HFFUL
        config(ConfigAreaEnum.TMINF + 1) = (buf And (&HFF00UL)) >> 8
        config(ConfigAreaEnum.TMINF + 2) = (buf And (&HFF0000UL)) >> 16
        config(ConfigAreaEnum.TMINF + 3) = (buf And (&HFF000000UL)) >> 24
        buf = Data(0)
        config(ConfigAreaEnum.EI_or_MDE) = If((buf And (&H7UL)) = 0, &H0, &HFF)
        ' BANKMD shares word 0 with EI_or_MDE but tests bits 4 to 6, so &H10 gives BANKMD 1 and
        ' EI_or_MDE 0.
        config(ConfigAreaEnum.BANKMD) = If((buf And ((&H7UL << 4))) = 0, &H0, &H1)
        buf = Data(1)
        config(ConfigAreaEnum.OFS) = buf And &HFFUL
        config(ConfigAreaEnum.OFS + 1) = (buf And (&HFF00UL)) >> 8
        config(ConfigAreaEnum.OFS + 2) = (buf And (&HFF0000UL)) >> 16
        config(ConfigAreaEnum.OFS + 3) = (buf And (&HFF000000UL)) >> 24
        buf = Data(2)
        config(ConfigAreaEnum.OFS + 4) = buf And &HFFUL
        config(ConfigAreaEnum.OFS + 5) = (buf And (&HFF00UL)) >> 8
        config(ConfigAreaEnum.OFS + 6) = (buf And (&HFF0000UL)) >> 16
        config(ConfigAreaEnum.OFS + 7) = (buf And (&HFF000000UL)) >> 24
        buf = Data(25)
        config(ConfigAreaEnum.FAW) = buf And &HFFUL
        config(ConfigAreaEnum.FAW + 1) = (buf And (&HFF00UL)) >> 8
        config(ConfigAreaEnum.FAW + 2) = (buf And (&HFF0000UL)) >> 16
        config(ConfigAreaEnum.FAW + 3) = (buf And (&HFF000000UL)) >> 24
        buf = Data(28)
        config(ConfigAreaEnum.ROMCODE) = buf And &HFFUL
        config(ConfigAreaEnum.ROMCODE + 1) = (buf And (&HFF00UL)) >> 8
        config(ConfigAreaEnum.ROMCODE + 2) = (buf And (&HFF0000UL)) >> 16
        config(ConfigAreaEnum.ROMCODE + 3) = (buf And (&HFF000000UL)) >> 24

        buf = Data(8)
        ' BANKSWP is 1 when any of bits 0 to 2 of word 8 (image offset &H20) is set.
        config(ConfigAreaEnum.BANKSWP) = If((buf And &H7UL) = 0, &H0, &H1)

        Return config
    End Function

    ''' <summary>
    ''' Layout for Rx651-type devices whose family name contains "26T". Flags follow the generic
    ''' layout, with OCDE, TMEFDB and BANKMD read as in the RX651 layout. BANKSWP comes from word 36
    ''' and FAW from word 40, and ROMCODE is left as ClrBuf set it.
    ''' </summary>
    Private Function RX26TConfigurationFromData(ByVal Data() As ULong) As Byte()
        Dim conf(&HFF) As Byte
        Dim buf As ULong

        ClrBuf(conf(0), 256, &HFF)

        buf = Data(16)
        conf(ConfigAreaEnum.RDPR) = If((buf And ((&H1UL << 31))) = 0, &H0, &H1)
        conf(ConfigAreaEnum.WRPR) = If((buf And ((&H1UL << 30))) = 0, &H0, &H1)
        conf(ConfigAreaEnum.SEPR) = If((buf And ((&H1UL << 29))) = 0, &H0, &H1)
        conf(ConfigAreaEnum.SPD_or_SPE) = If((buf And ((&H1UL << 27))) = 0, &H0, &H1)
        conf(ConfigAreaEnum.SPIE_or_IDE) = If((buf And ((&H1UL << 24))) = 0, &H0, &H1)
        conf(ConfigAreaEnum.OCDE) = If((buf And ((&H1UL << 17))) = 0, &H0, &H1)


        buf = Data(18)
        conf(ConfigAreaEnum.TMEF) = If((buf And ((&H7UL << 24))) = 0, &H0, &H1)
        conf(ConfigAreaEnum.TMEFDB) = If((buf And ((&H7UL << 28))) = 0, &H0, &H1)

        buf = Data(20)
        conf(ConfigAreaEnum.OCDID) = buf And &HFFUL
        conf(ConfigAreaEnum.OCDID + 1) = (buf And (&HFF00UL)) >> 8
        conf(ConfigAreaEnum.OCDID + 2) = (buf And (&HFF0000UL)) >> 16
        conf(ConfigAreaEnum.OCDID + 3) = (buf And (&HFF000000UL)) >> 24

        buf = Data(21)
        conf(ConfigAreaEnum.OCDID + 4) = buf And &HFFUL
        conf(ConfigAreaEnum.OCDID + 5) = (buf And (&HFF00UL)) >> 8
        conf(ConfigAreaEnum.OCDID + 6) = (buf And (&HFF0000UL)) >> 16
        conf(ConfigAreaEnum.OCDID + 7) = (buf And (&HFF000000UL)) >> 24

        buf = Data(22)
        conf(ConfigAreaEnum.OCDID + 8) = buf And &HFFUL
        conf(ConfigAreaEnum.OCDID + 9) = (buf And (&HFF00UL)) >> 8
        conf(ConfigAreaEnum.OCDID + 10) = (buf And (&HFF0000UL)) >> 16
        conf(ConfigAreaEnum.OCDID + 11) = (buf And (&HFF000000UL)) >> 24
        buf = Data(23)
        conf(ConfigAreaEnum.OCDID + 12) = buf And &HFFUL
        conf(ConfigAreaEnum.OCDID + 13) = (buf And (&HFF00UL)) >> 8
        conf(ConfigAreaEnum.OCDID + 14) = (buf And (&HFF0000UL)) >> 16
        conf(ConfigAreaEnum.OCDID + 15) = (buf And (&HFF000000UL)) >> 24

        buf = Data(24)
        conf(ConfigAreaEnum.TMINF) = buf And &HFFUL
        conf(ConfigAreaEnum.TMINF + 1) = (buf And (&HFF00UL)) >> 8
        conf(ConfigAreaEnum.TMINF + 2) = (buf And (&HFF0000UL)) >> 16
        conf(ConfigAreaEnum.TMINF + 3) = (buf And (&HFF000000UL)) >> 24

        buf = Data(25)
        conf(ConfigAreaEnum.EI_or_MDE) = If((buf And (&H7UL)) = 0, &H0, &HFF)
        conf(ConfigAreaEnum.BANKMD) = If((buf And ((&H7UL << 4))) = 0, &H0, &H1)

        buf = Data(26)
        conf(ConfigAreaEnum.OFS) = buf And &HFFUL
        conf(ConfigAreaEnum.OFS + 1) = (buf And (&HFF00UL)) >> 8
        conf(ConfigAreaEnum.OFS + 2) = (buf And (&HFF0000UL)) >> 16
        conf(ConfigAreaEnum.OFS + 3) = (buf And (&HFF000000UL)) >> 24

        buf = Data(27)
        conf(ConfigAreaEnum.OFS + 4) = buf And &HFFUL
        conf(ConfigAreaEnum.OFS + 5) = (buf And (&HFF00UL)) >> 8
        conf(ConfigAreaEnum.OFS + 6) = (buf And (&HFF0000UL)) >> 16
        conf(ConfigAreaEnum.OFS + 7) = (buf And (&HFF000000UL)) >> 24

        buf = Data(36)
        conf(ConfigAreaEnum.BANKSWP) = If((buf And (&H7UL)) = 0, &H0, &H1)

        buf = Data(40)
        conf(ConfigAreaEnum.FAW) = buf And &HFFUL
        conf(ConfigAreaEnum.FAW + 1) = (buf And (&HFF00UL)) >> 8
        conf(ConfigAreaEnum.FAW + 2) = (buf And (&HFF0000UL)) >> 16
        conf(ConfigAreaEnum.FAW + 3) = (buf And (&HFF000000UL)) >> 24
        Return conf
    End Function

End Class
