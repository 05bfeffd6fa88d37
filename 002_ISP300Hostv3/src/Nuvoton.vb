' Holds serializable configuration for several chip families: five hex-text config bytes; two
' 32-bit words as hex text with a chip-erase flag; and, in NuvotonM4xxClass, three raw config
' words plus a table of security keys and four XOM regions. In NuvotonM4xxClass, DFEN and DFBA
' decode values from the raw words, and MeToByteArray writes the key and XOM table
' most-significant byte first into a caller's buffer from offset 128. A separate setting class
' handles the parameter object's change event and rebuilds a text summary of the keys and the four
' regions on the main form.
Option Explicit On

<Serializable()> _
Public Class N8051Class
      Inherits ConfigBase

#Region " Definition of Variables "
      ''' <summary>
      ''' Holds five entries; the constructor replaces this array with a new one filled with the
      ''' text "FF".
      ''' </summary>
      Public Config(4) As String
#End Region

      'Nuvoton 50x,508用config
      Sub New()
          Config = New String() {"FF", "FF", "FF", "FF", "FF"}
      End Sub

  End Class

<Serializable()> _
Public Class NuvotonClass        'NUC103,NUC100,NUC505,NUC123
      Inherits ConfigBase

#Region " Definition of Variables "
      Public NuvChipErase As Boolean
      Public NuvConfig0 As String
      Public NuvConfig1 As String
#End Region
      'NUC103,NUC100,NUC505,NUC123用config
      Sub New()
          ' Both words default to eight F digits, the all-ones value.
          NuvConfig0 = "FFFFFFFF"
          NuvConfig1 = "FFFFFFFF"
          NuvChipErase = False
      End Sub
  End Class

<Serializable()> _
Public Class NuvotonM4xxClass
      Inherits ConfigBase
      Implements IIdInit

#Region " Definition of Variables "
      Public EraseWholeChip As Boolean
      Public RewriteConfig As Boolean
      Public RewriteXOMSettings As Boolean
      ''' <summary>
      ''' Three words, indices 0 to 2; DFEN reads bit 0 of word 0 and DFBA reads the low 20 bits of
      ''' word 1.
      ''' </summary>
      Public Configs(2) As UInt32  'define word0 - word2
      Public Disp As M4xxConfDisp

      ' WORD 0 bit definitions
      Public Const DFEN_OFFSET_0 As UInt32 = &H0
      Public Const DFEN_MASK As UInt32 = &H1
      ''' <summary>
      ''' A cleared bit 0 counts as enabled, so the all-ones default makes DFEN False.
      ''' </summary>
      Public Const DFEN_ENABLED As UInt32 = &H0

      ' WORD 1 bit definitions
      Public Const DFBA_OFFSET_1 As UInt32 = &H0
      ''' <summary>
      ''' Twenty-bit mask. DFBA_DEF is also the constructor's base for XOM region 3. DFBA_MAX is
      ''' what DFBA returns when DFEN is False.
      ''' </summary>
      Public Const DFBA_MASK As UInt32 = &HFFFFF
      Public Const DFBA_DEF As UInt32 = &H3F000
      Public Const DFBA_MAX As UInt32 = &H40000

      <Serializable()> _
      Public Structure M4xxConfDisp
          ''' <summary>
          ''' Parallel lists indexed by region: the four XOM lists hold four entries each, and
          ''' SecurityKeys holds three. MeToByteArray and the setting text both index them together,
          ''' so their lengths must stay in step.
          ''' </summary>
          Public SecurityKeys As List(Of UInt32)
          Public XOMEnables As List(Of Boolean)
          Public XOMBase As List(Of UInt32)
          Public XOMSize As List(Of UInt32)
          Public XOMDBGM As List(Of Boolean)
      End Structure

#End Region

      Sub New()
          EraseWholeChip = False
          RewriteConfig = False
          RewriteXOMSettings = False

          For i As Integer = 0 To 2
              Configs(i) = &HFFFFFFFFUI 'default to erased state
          Next

          ' CONSTRUCT XOM MASK TABLE
          Disp.SecurityKeys = New List(Of UInt32)(New UInt32() {&HFFFFFFFFUI, &HFFFFFFFFUI, &HFFFFFFFFUI})
          Disp.XOMEnables = New List(Of Boolean)(New Boolean() {False, False, False, False})
          ' Region bases are 15<<14 = &H3C000, 61<<12 = &H3D000, 62<<12 = &H3E000 and &H3F000, so
          ' the defaults place the regions 4 KB apart with size 0.
          Disp.XOMBase = New List(Of UInt32)(New UInt32() {15 << 14, 61 << 12, 62 << 12, DFBA_DEF})
          Disp.XOMSize = New List(Of UInt32)(New UInt32() {0, 0, 0, 0})
          Disp.XOMDBGM = New List(Of Boolean)(New Boolean() {False, False, False, False})
      End Sub

      Sub IdInit() Implements IIdInit.IdInit
          '_Data Initialization
          For Each word As UInt32 In Configs
          Next
      End Sub

      ''' <summary>
      ''' True only when bit 0 of word 0 is 0; with the default &amp;HFFFFFFFF it is False.
      ''' </summary>
      Public ReadOnly Property DFEN As Boolean
          Get
              'determine if data flash locking is NOT enabled 
              Return ((Configs(0) >> DFEN_OFFSET_0) And DFEN_MASK) = DFEN_ENABLED

          End Get
      End Property

      ''' <summary>
      ''' Example: with Configs(0) = &amp;HFFFFFFFE (DFEN True) and Configs(1) = &amp;HFFF3F000, the
      ''' mask gives &amp;H3F000. With DFEN False the result is &amp;H40000, whatever word 1 holds.
      ''' </summary>
      Public ReadOnly Property DFBA As UInt32
          Get
              Dim address = DFBA_MASK

              If DFEN Then
                  'read data from configuration memory
                  address = (Configs(1) >> DFBA_OFFSET_1) And DFBA_MASK
              Else
                  'return default/max value
                  address = DFBA_MAX
              End If

              Return address

          End Get
      End Property

      ''' <summary>
      ''' Writes the three keys at offsets 128-139, then 16 bytes per region (base, size, control,
      ''' key address) from 140. With four regions it stops at 203, so buf needs at least 204 bytes
      ''' or Array.Copy throws. Bytes below 128 are not touched.
      ''' </summary>
      Public Sub MeToByteArray(ByRef buf() As Byte)
          'copy configuration to array for sending

          Dim ba As Byte()
          Dim position As Integer = 128

          For Each key In Disp.SecurityKeys
              ' GetBytes follows host byte order; on a little-endian host the reverse stores
              ' &H12345678 as 12 34 56 78.
              ba = BitConverter.GetBytes(key)
              Array.Reverse(ba) 'reverse to get right-to-left ordered bytes
              Array.Copy(ba, 0, buf, position, ba.Length)
              position += 4
          Next

          ' The count comes from XOMEnables, so XOMBase, XOMSize and XOMDBGM need at least that
          ' many entries.
          For index As Integer = 0 To Disp.XOMEnables.Count - 1

              ' WORD 6 - 9 XOM 0 - 3 COFIGURATION

              'XOMBase
              ba = BitConverter.GetBytes(Disp.XOMBase(index))
              Array.Reverse(ba) 'reverse to get right-to-left ordered bytes
              Array.Copy(ba, 0, buf, position, ba.Length)
              position += 4

              'XOMSize
              ba = BitConverter.GetBytes(Disp.XOMSize(index))
              Array.Reverse(ba) 'reverse to get right-to-left ordered bytes
              Array.Copy(ba, 0, buf, position, ba.Length)
              position += 4

              'XOMControl
              Dim ui As UInteger = 0

              ' The control word is &H5A for a disabled region, &H50 for an enabled region with
              ' its debug flag set, and 0 otherwise, written as 00 00 00 00.
              If (Not Disp.XOMEnables(index)) Then
                  ui = &H5A 'LOCKED
              ElseIf (Disp.XOMDBGM(index)) Then
                  ui = &H50 'DEBUG
              End If

              ba = BitConverter.GetBytes(ui)
              Array.Reverse(ba) 'reverse to get right-to-left ordered bytes
              Array.Copy(ba, 0, buf, position, ba.Length)
              position += 4

              'XOMKeyAddress
              ba = BitConverter.GetBytes(UInt32.MaxValue)
              Array.Reverse(ba) 'reverse to get right-to-left ordered bytes
              Array.Copy(ba, 0, buf, position, ba.Length)
              position += 4
          Next index

      End Sub

  End Class

  Friend Class NuvotonM4xxConfigSettingClass
      Friend WithEvents Param As New NuvotonM4xxConfigParameterClass

      Friend Sub New()
          ' Building the text in the constructor means Param's lists must already hold their
          ' entries when this object is created.
          ChangeConfigTxt()
      End Sub

      ''' <summary>
      ''' Runs each time Param raises ChangeConfigurationM4xx, so the text box follows every
      ''' parameter change.
      ''' </summary>
      Friend Sub ChangeConfig() Handles Param.ChangeConfigurationM4xx
          ChangeConfigTxt()
      End Sub

      ''' <summary>
      ''' Does nothing while frmMain.MainForm is Nothing. Otherwise it reads items 0-2 of
      ''' SecurityKeys and items 0-3 of each XOM list, so each list needs that many entries.
      ''' </summary>
      Private Sub ChangeConfigTxt()
          If Not frmMain.MainForm Is Nothing Then
              Dim s As New System.Text.StringBuilder
              With Param
                  s.Append("Key0 : ")
                  ' X8 gives eight upper-case hex digits, so 4294967295 shows as "FFFFFFFFh" and
                  ' 16 as "00000010h".
                  s.Append(.SecurityKeys.Item(0).ToString("X8") + "h").AppendLine()
                  s.Append("Key1 : ")
                  s.Append(.SecurityKeys.Item(1).ToString("X8") + "h").AppendLine()
                  s.Append("Key2 : ")
                  s.Append(.SecurityKeys.Item(2).ToString("X8") + "h").AppendLine()
                  s.Append("XOM0 Enabled: ")
                  s.Append(.XOMEnables.Item(0).ToString()).AppendLine()
                  s.Append("XOM0 Start : ")
                  s.Append(.XOMBase.Item(0).ToString("X8") + "h").AppendLine()
                  s.Append("XOM0 Size : ")
                  s.Append(.XOMSize.Item(0).ToString("X8") + "h").AppendLine()
                  s.Append("XOM0 DebugMode : ")
                  s.Append(.XOMDBGM.Item(0).ToString()).AppendLine()
                  s.Append("XOM1 Enabled: ")
                  s.Append(.XOMEnables.Item(1).ToString()).AppendLine()
                  s.Append("XOM1 Start : ")
                  s.Append(.XOMBase.Item(1).ToString("X8") + "h").AppendLine()
                  s.Append("XOM1 Size : ")
                  s.Append(.XOMSize.Item(1).ToString("X8") + "h").AppendLine()
                  s.Append("XOM1 DebugMode : ")
                  s.Append(.XOMDBGM.Item(1).ToString()).AppendLine()
                  s.Append("XOM2 Enabled: ")
                  s.Append(.XOMEnables.Item(2).ToString()).AppendLine()
                  s.Append("XOM2 Start : ")
                  s.Append(.XOMBase.Item(2).ToString("X8") + "h").AppendLine()
                  s.Append("XOM2 Size : ")
                  s.Append(.XOMSize.Item(2).ToString("X8") + "h").AppendLine()
                  s.Append("XOM2 DebugMode : ")
                  s.Append(.XOMDBGM.Item(2).ToString()).AppendLine()
                  s.Append("XOM3 Enabled: ")
                  s.Append(.XOMEnables.Item(3).ToString()).AppendLine()
                  s.Append("XOM3 Start : ")
                  s.Append(.XOMBase.Item(3).ToString("X8") + "h").AppendLine()
                  s.Append("XOM3 Size : ")
                  s.Append(.XOMSize.Item(3).ToString("X8") + "h").AppendLine()
                  s.Append("XOM3 DebugMode : ")
                  s.Append(.XOMDBGM.Item(3).ToString()).AppendLine()
              End With
              ' Replaces the whole text box content on every rebuild.
              frmMain.MainForm.TextBoxConfigM4xx.Text = s.ToString
          End If
      End Sub
  End Class
