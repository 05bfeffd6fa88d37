' Holds serializable configuration form state for one device: an SWD-disable flag, a
' security-level index, two mask-enable flags, and the mask start/end and IMASK values kept as
' text. New sets the defaults noted beside each field, with the flags False and level index 0.
Option Explicit On

<Serializable()> _
Public Class PACClass
      Inherits ConfigBase

#Region " Definition of Variables "
      Public chkDisableSWD_Checked As Boolean '=No
      Public PAC_SECLVL_index As Integer '0=RAPE Level0
      Public PAC_RMASK_EN_Checked As Boolean '=disable set_id
      Public PAC_WMASK_EN_Checked As Boolean '=disable set_pc
      Public PAC_RMASK_Start_text As String '="0"
      Public PAC_RMASK_End_text As String '="127"
      Public PAC_WMASK_Start_text As String '="0"
      Public PAC_WMASK_End_text As String '="127"
      Public PAC_IMASK_text As String '="FF"
#End Region

      'PAC用config
      Sub New()
          chkDisableSWD_Checked = False
          PAC_SECLVL_index = 0
          PAC_RMASK_EN_Checked = False
          PAC_WMASK_EN_Checked = False

          PAC_RMASK_Start_text = "0"
          PAC_RMASK_End_text = "127"
          PAC_WMASK_Start_text = "0"
          PAC_WMASK_End_text = "127"

          PAC_IMASK_text = "FF"
      End Sub

  End Class
