' Holds serializable option settings for one device: a 16-byte lock key with its protect flag, a
' two-bank flag and eight option flags. New clears every flag and sets every key byte to 255.
' IdInit resets only the key and its protect flag, so the two-bank and option flags keep their
' values.
Option Explicit On
Option Strict On


<Serializable()> _
Public Class ML74Class
      Inherits ConfigBase
      Implements IIdInit

#Region " Definition of Variables "
      Public ProtectLockKey As Boolean
      Public TwoBankMode As Boolean
      Public LockKey(15) As Byte '128bit

      Public OpLOCKBOOT As Boolean
      Public OpDISSWD As Boolean
      Public OpDISRISP As Boolean
      Public OpDISEPISP As Boolean
      Public OpLOCKUSR As Boolean
      Public OpERAALL As Boolean
      Public OpReserved1 As Boolean
      Public OpReserved2 As Boolean
#End Region

      Public Sub New()
          ProtectLockKey = False
          TwoBankMode = False

          For ix As Integer = 0 To 15
              LockKey(ix) = 255
          Next ix

          OpLOCKBOOT = False
          OpDISSWD = False
          OpDISRISP = False
          OpDISEPISP = False
          OpLOCKUSR = False
          OpERAALL = False
          OpReserved1 = False
          OpReserved2 = False
      End Sub

      Sub IdInit() Implements IIdInit.IdInit
          'LockKey
          ProtectLockKey = False
          For i As Integer = 0 To 15
              LockKey(i) = 255
          Next
      End Sub
  End Class
