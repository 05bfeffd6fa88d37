' Builds a configuration block in bytes 0-171 of a 257-byte buffer and sums every buffer byte. The
' inputs are two Base64 key files, a boundary file of sizes and the form settings. RA_M33Class
' keeps the form state. RA_M33ConfigClass reads the global RA_M33Config.Param in its constructor
' and decodes each enabled key file into three fixed fields. It parses the boundary file into
' kilobyte counts and writes everything at ConfigAreaEnum offsets, two-byte values high byte first
' on a little-endian host. A disabled input leaves its field zero, and any failure ends as one
' "Read Error Configuration Data" exception.
Option Explicit On
Option Strict On

Imports System.Text
Imports System.IO

<Serializable()> _
Public Class RA_M33Class
      Inherits ConfigBase

#Region " Definition of Variables "
      Public ConfEnable As Boolean
      Public Disp As RA_M33ConfDisp
#End Region

      Sub New()
          ConfEnable = False
          Disp.DLMEnable = False
          Disp.DLMDestination = 2
          Disp.DLMKeyEnable = False
          Disp.SECDBGKey = ""
          Disp.NONSECDBGKey = ""
          Disp.BoundaryEnable = False
          Disp.Boundary = ""
          Disp.SecurityEnable = False
          Disp.InitializeCommandDisable = False
      End Sub
      <Serializable()> _
      Public Structure RA_M33ConfDisp
          Public DLMEnable As Boolean
          Public DLMDestination As Integer
          Public DLMKeyEnable As Boolean
          Public SECDBGKey As String
          Public NONSECDBGKey As String
          Public BoundaryEnable As Boolean
          Public Boundary As String
          Public SecurityEnable As Boolean
          Public InitializeCommandDisable As Boolean
      End Structure


  End Class

  Friend Class RA_M33ConfigClass
      Friend ParentClass As frmMain
      Public data() As Byte

      ' -----------------------------------------------
      Public Property sum() As UInt32
      '------------------------------------------------

      Friend Sub New()
          ' Allocates 257 zero bytes; offsets 172-256 are never written but are still added into
          ' sum.
          ReDim data(256)
          ParentClass = frmMain.MainForm
          sum = 0

          Try
              ' Runs inside the constructor, so RA_M33Config.Param must be set up before New is
              ' called.
              Call GetConfigurationData()

          Catch ex As Exception
              Throw New Exception("Read Error Configuration Data")
          End Try

      End Sub

      Private Sub GetConfigurationData()
          Try
              Dim r As RA_M33ConfigParameterClass
              r = RA_M33Config.Param
              ' A fresh RKey has zeroed arrays, so a disabled key writes 80 zero bytes.
              Dim secKey As New RKey
              If r.SECDBGKeyEnable = True Then
                  secKey.DecodeBase64(r.SECDBGKey)
              End If

              Dim nrkey As New RKey
              If r.NONSECDBGKeyEnable = True Then
                  nrkey.DecodeBase64(r.NONSECDBGKey)
              End If

              Dim boundary As New RPD
              If r.BoundaryFileEnable = True Then
                  boundary.DecodeRPD(r.Boundary)
              End If

              ' Each key fills 80 bytes (32 + 16 + 32): the secure key goes to offsets 0-79 and
              ' the non-secure key to 80-159.
              Array.Copy(secKey.ESKY, 0, data, ConfigAreaEnum.SECDBG_ESKY, 32)
              Array.Copy(secKey.IVEC, 0, data, ConfigAreaEnum.SECDBG_IVEC, 16)
              Array.Copy(secKey.EOKY, 0, data, ConfigAreaEnum.SECDBG_EOKY, 32)

              Array.Copy(nrkey.ESKY, 0, data, ConfigAreaEnum.NONSECDBG_ESKY, 32)
              Array.Copy(nrkey.IVEC, 0, data, ConfigAreaEnum.NONSECDBG_IVEC, 16)
              Array.Copy(nrkey.EOKY, 0, data, ConfigAreaEnum.NONSECDBG_EOKY, 32)

              ' With CODE_SEC = 256 (a 0x40000-byte secure flash size), a little-endian host
              ' writes 01 00 at offsets 160-161.
              Dim CFG_SEC() As Byte = BitConverter.GetBytes(boundary.CODE_SEC)
              Array.Reverse(CFG_SEC)
              Array.Copy(CFG_SEC, 0, data, ConfigAreaEnum.CODE_SEC, 2)

              ' Stores the secure size plus the other flash size. Example: CODE_SEC 256 and CODE
              ' 128 give 384, written as 01 80.
              Dim CFG() As Byte = BitConverter.GetBytes(CUShort(boundary.CODE + boundary.CODE_SEC))
              Array.Reverse(CFG)
              Array.Copy(CFG, 0, data, ConfigAreaEnum.CODE, 2)

              Dim DFG_SEC() As Byte = BitConverter.GetBytes(boundary.DATA_SEC)
              Array.Reverse(DFG_SEC)
              Array.Copy(DFG_SEC, 0, data, ConfigAreaEnum.DATA_SEC, 2)

              Dim SRG_SEC() As Byte = BitConverter.GetBytes(boundary.SRAM_SEC)
              Array.Reverse(SRG_SEC)
              Array.Copy(SRG_SEC, 0, data, ConfigAreaEnum.SRAM_SEC, 2)

              ' Like the code field, this stores the sum of the secure and other SRAM sizes in
              ' kilobytes.
              Dim SRG() As Byte = BitConverter.GetBytes(CUShort(boundary.SRAM + boundary.SRAM_SEC))
              Array.Reverse(SRG)
              Array.Copy(SRG, 0, data, ConfigAreaEnum.SRAM, 2)

              data(ConfigAreaEnum.DLM) = CByte(r.DLMDestination)
              ' The PARAM byte is 0 when the initialize command is disabled, otherwise 7.
              data(ConfigAreaEnum.PARAM) = CByte(If(r.InitializeCommandDisable, 0, 7))

              r = Nothing

              ' All 257 bytes are summed; if only DLM = 2 and PARAM = 7 are nonzero, sum is 9.
              For Each b As Byte In data
                  sum += b
              Next

          Catch ex As Exception
              Throw ex
          End Try
      End Sub


      ''' <summary>
      ''' Sizes in kilobytes parsed from the boundary file; a field stays 0 when its key never
      ''' appears.
      ''' </summary>
      Private Class RPD
          Public CODE_SEC As UInt16 = 0
          Public CODE As UInt16 = 0
          Public DATA_SEC As UInt16 = 0
          Public SRAM_SEC As UInt16 = 0
          Public SRAM As UInt16 = 0

          Public Sub DecodeRPD(ByVal path As String)
              Try
                  Using sr As New System.IO.StreamReader(path, _
                                                     System.Text.Encoding.GetEncoding("shift_jis"))
                  ' Each line is split at "=". Only the five listed keys are used, other lines are
                  ' ignored, and a repeated key overwrites the earlier value. A listed key with no
                  ' "=" makes val(1) throw. Example: "FLASH_S_SIZE=0x40000" sets CODE_SEC to 256.
                  Do While sr.Peek() > -1
                      Dim linestr As String = sr.ReadLine()
                      Dim val() As String = linestr.Split("="c)
                      If val(0) = "RAM_S_SIZE" Then
                          Dim size As UInt32 = HexStrToUint32(val(1))
                          Me.SRAM_SEC = KByte(size)
                      ElseIf val(0) = "RAM_C_SIZE" Then
                          Dim size As UInt32 = HexStrToUint32(val(1))
                          Me.SRAM = KByte(size)
                      ElseIf val(0) = "FLASH_S_SIZE" Then
                          Dim size As UInt32 = HexStrToUint32(val(1))
                          Me.CODE_SEC = KByte(size)
                      ElseIf val(0) = "FLASH_C_SIZE" Then
                          Dim size As UInt32 = HexStrToUint32(val(1))
                          Me.CODE = KByte(size)
                      ElseIf val(0) = "DATA_S_SIZE" Then
                          Dim size As UInt32 = HexStrToUint32(val(1))
                          Me.DATA_SEC = KByte(size)
                      End If
                  Loop
                  End Using
              Catch ex As Exception
                  Throw New Exception("Decode of rpd-file failed.")
              End Try
          End Sub

          ''' <summary>
          ''' Shifts right by 10 and truncates: 0x40000 gives 256 and 0x3FF gives 0. A byte count of
          ''' 0x4000000 or more gives over 65535, which ToUInt16 rejects.
          ''' </summary>
          Private Function KByte(ByVal size_by_byte As UInt32) As UInt16
              Try
                  Return Convert.ToUInt16(size_by_byte >> 10)
              Catch ex As Exception
                  Throw New Exception("Convert byte to kB failed.")
              End Try
          End Function

          ''' <summary>
          ''' Parses the text after the first lower-case "x" as hex, so "0x2000" gives 8192. Text
          ''' with no "x" throws, and anything after a second "x" is dropped.
          ''' </summary>
          Private Function HexStrToUint32(ByVal src As String) As UInt32
              Try
                  Dim src2() As String = src.Split("x"c)
                  Return Convert.ToUInt32(src2(1), 16)
              Catch ex As Exception
                  Throw New Exception("Convert hex to uint32 failed.")
              End Try
          End Function
      End Class

      ''' <summary>
      ''' Holds three fields cut from a decoded key file: 32 bytes, a 16-byte vector and 32 bytes,
      ''' all zero until DecodeBase64 fills them.
      ''' </summary>
      Private Class RKey
          Public ESKY(31) As Byte
          Public IVEC(15) As Byte
          Public EOKY(31) As Byte

          ''' <summary>
          ''' Byte offsets into the decoded data; DecodeBase64 takes the vector at 56 and the
          ''' 32-byte field at 72, and ESKY from the literal offset 24.
          ''' </summary>
          Private Enum index
              MagicCode = 0
              SuiteVersion = 4
              Reserved = 8
              KeyType = 15
              EncryptedKeySize = 16
              W_UFPK = 20
              InitialVector = 56
              EncryptedKey = 72
              DataCRC = 104
          End Enum

          Public Sub New()
              ReDim ESKY(31)
              ReDim IVEC(15)
              ReDim EOKY(31)
          End Sub

          Public Sub DecodeBase64(ByVal path As String)
              Try
                  Using sr As New System.IO.StreamReader(path, _
                                                 System.Text.Encoding.GetEncoding("shift_jis"))
                  Dim encode As String = ""
                  Do While sr.Peek() > -1
                      Dim linestr As String = sr.ReadLine()
                      ' Lines starting with "--" are dropped, and the rest are joined with no
                      ' separator into one Base64 string.
                      If Not linestr.StartsWith("--") Then encode += linestr
                  Loop

                  ' Invalid Base64, or fewer than 104 decoded bytes (72 + 32), makes decoding or
                  ' Array.Copy throw; the message becomes "Decode of rkey-file failed.".
                  Dim decode() As Byte = Convert.FromBase64String(encode)

                  Array.Copy(decode, 24, Me.ESKY, 0, 32)
                  Array.Copy(decode, index.InitialVector, Me.IVEC, 0, 16)
                  Array.Copy(decode, index.EncryptedKey, Me.EOKY, 0, 32)
                  End Using
              Catch ex As Exception
                  Throw New Exception("Decode of rkey-file failed.")
              End Try
          End Sub

      End Class

      ''' <summary>
      ''' Offsets into data: keys fill 0-159, five two-byte size fields fill 160-169, then DLM and
      ''' PARAM take one byte each at 170 and 171.
      ''' </summary>
      Enum ConfigAreaEnum
          SECDBG_ESKY = 0
          SECDBG_IVEC = 32
          SECDBG_EOKY = 48
          NONSECDBG_ESKY = 80
          NONSECDBG_IVEC = 112
          NONSECDBG_EOKY = 128
          CODE_SEC = 160
          CODE = 162
          DATA_SEC = 164
          SRAM_SEC = 166
          SRAM = 168
          DLM = 170
          PARAM = 171
      End Enum
  End Class
