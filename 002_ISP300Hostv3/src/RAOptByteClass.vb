' Loads a 256-byte configuration block from a .mot file named on the main form and sums its bytes.
' The abstract base owns the byte buffer, the running sum and a reference to the main form.
' RAConfigClass maps the CPU name to a fixed address, has MakeBuf read 256 bytes from that
' address, replaces the buffer and adds each byte into sum. Any failure in its constructor comes
' out as one "Read Error Configuration File" exception. A parameter class holds an enable flag,
' which a setting class turns into flag bit 0.
Option Explicit On
Option Strict On

Friend MustInherit Class RAOptByteClass
      Friend ParentClass As frmMain
      Public data() As Byte
      ' -----------------------------------------------
      Public Property sum() As UInt32
      '------------------------------------------------
      Friend Sub New()
          ' ReDim data(256) allocates 257 bytes; RAConfigClass later replaces the array with the
          ' 256-byte buffer from GetConfigurationFromMot.
          ReDim data(256)
          ParentClass = frmMain.MainForm
          sum = 0
      End Sub

      Enum ErrorEnum
          ConfigReadError = &H201
      End Enum
  End Class

  Friend Class RAConfigClass
      Inherits RAOptByteClass

      Private Param As RAConfigParameterClass

      Private ReadOnly RA2A1_CONFIG_ADDRESS As UInt32 = &H1010008
      Private RAConfigAddress As Integer

      Friend Sub New(ByVal CPUName As String)
          Try
              ' The address must be set before the file is read, since GetConfigurationFromMot
              ' passes it to MakeBuf.
              RAConfigAddress = CInt(GetConfigurationAddress(CPUName))
              GetConfigurationData()

              Param = New RAConfigParameterClass
          Catch ex As Exception
              Throw New Exception("Read Error Configuration File")
          End Try
      End Sub

      Private Function GetConfigurationAddress(ByVal CPUName As String) As UInt32

          Try
              ' Only names containing "2A1" map to an address; any other name throws, and the
              ' constructor rewraps that exception.
              If CPUName.Contains("2A1") Then
                  Return RA2A1_CONFIG_ADDRESS
              Else
                  Throw New Exception("Unknown configuration address")
              End If
          Catch ex As Exception
              Throw ex
          End Try

      End Function

      Private Sub GetConfigurationData()
          'get config data from mot file
          data = GetConfigurationFromMot()


          ' configuration data sum
          'for ra, only the config data (not address) is summed
          For Each b As Byte In data
              ' sum is UInt32, so 256 bytes of at most 255 give at most 65280; an all-FF block
              ' sums to exactly 65280.
              sum += b
          Next
      End Sub

      Private Function GetConfigurationFromMot() As Byte()
          Dim BufConfig(255) As Byte
          Dim adrsConfig As Long = 0
          Dim bufferIndex As Integer = 0
          Dim lineNo As Integer = 0

          Dim cpuInfo = DAT(infoCPU.IndexCPU)
          ClrBuf(BufConfig(0), 256, &HFF)

          Dim confFile As String = ParentClass.txtRAConfigFileName.Text

          If System.IO.File.Exists(confFile) = False Then
              ' A missing file throws a bare exception, which the constructor replaces with its
              ' own message.
              Throw New Exception()
          End If

          ' Set configuration file name for CONFIG command
          frmMain.RAConfigData.ConfFileName = confFile

          Dim result As Integer = MakeBuf(BufConfig(0), confFile, bufferIndex, _
                                       1, _
                                       lineNo, _
                                       256, _
                                       RAConfigAddress, _
                                       adrsConfig, _
                                       0)

          ' MakeBuf must return 0 and leave bufferIndex nonzero; either failure throws, and the
          ' constructor rewraps the exception.
          If bufferIndex = 0 OrElse result <> 0 Then
              Throw New Exception()
          End If

          Return BufConfig
      End Function


  End Class

  Public Class RAConfigParameterClass
      Private _ConfEnable As Boolean
      Friend Property ConfEnable() As Boolean
          Get
              Return _ConfEnable
          End Get
          Set(ByVal value As Boolean)
              _ConfEnable = value
          End Set
      End Property

  End Class


  Public Class RAConfigSettingClass
      Friend WithEvents Param As New RAConfigParameterClass


      Public Function Flags() As Byte
          Try
              Dim b As Byte = &H0
              ' Reads the global RAConfig's parameter, not this instance's Param: bit 0 is 1 when
              ' ConfEnable is True, else the result is 0.
              If RAConfig.Param.ConfEnable Then b = CByte(b + &H1)
              Return b
          Catch ex As Exception
              Throw New Exception("Output flags failed")
          End Try
      End Function

  End Class
