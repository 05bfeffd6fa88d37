' Holds serializable security settings: a 16-byte key with its enable flag, and a sector-protect
' flag with an integer value. New clears the flags, sets the value to 0 and every key byte to 255.
' IdInit resets only the key and its flag.
Option Explicit On
Option Strict On

<Serializable()> _
Public Class PanaClass
      Inherits ConfigBase
      Implements IIdInit

#Region " Definition of Variables "
      Public SecurityKeyChk As Boolean
      Public SectorProtectChk As Boolean
      Public SecurityKey(15) As Byte '128bit
      Public SectorProtect As Integer
#End Region
      Sub New()
          SecurityKeyChk = False
          SectorProtectChk = False

          For ix As Integer = 0 To 15
              SecurityKey(ix) = 255
          Next ix

          SectorProtect = 0
      End Sub

      Sub IdInit() Implements IIdInit.IdInit
          'SecurityKey
          SecurityKeyChk = False
          For i As Integer = 0 To 15
              SecurityKey(i) = 255
          Next
      End Sub

  End Class
