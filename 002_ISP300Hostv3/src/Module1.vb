''' <summary>
''' Holds the program-wide state for up to four programmer units reached over WinUSB, and builds the
''' data image and header blocks those units receive. OpenAnyHandles_WinUSB and OpenHandle_WinUSB
''' fill USB_Device and set currentDevIndex. After that, most command helpers send a frame from
''' gbTxbuf to USB_Device(currentDevIndex) and read the reply into gbRxbuf or a new array. The
''' selected CPU row is parsed by GetPageParam into DAT(infoCPU.IndexCPU). file2Buffer then loads
''' the user's file into gbDataBuf, overWriteOptionBytes and overWriteSecurity patch the front of
''' that buffer, and TransData_P1 and TransData_P2 encode the CPU settings into gbTxbuf as
''' big-endian fields. Failures are mostly reported as small integer codes, and RespRcvs and
''' USB_cmd_WinUSB close every open handle on a bad reply, so the unit must be reopened before the
''' next command.
''' </summary>
Module Module1


    '**************************************************************************/
    '* Global strings, Structer, enum name...   	
    '*
    '*  Extern Function...
    '*  Global value...
    '*  message... 
    '*  Command  ...(settei...) 
    '**************************************************************************/

    Public Const HOST_Version As String = "5.47c"
    Public Const Legacy_Version As String = "3.24c"

    Public Const ERROR_SEM_TIMEOUT As Integer = 121
    Public Const ERROR_ALREADY_EXISTS As Integer = 183
    Public Const ERROR_INVALID_HANDLE_STATE As Integer = 1609
    Public Const ERROR_INVALID_PARAMETER As Integer = 87
    Public Const ERROR_NO_MORE_ITEMS As Integer = 259
    Public Const ERROR_NOT_ENOUGH_MEMORY As Integer = 8

    ''' <summary>
    ''' Matches the four USB_Device slots, indices 0 to 3, that open_USB, CloseHandles_WinUSB and
    ''' OpenAnyHandles_WinUSB each assume.
    ''' </summary>
    Public Const MAX_ISP310 As Byte = 4
    Public Const cmd_ModelSerial As Byte = 192
    Public Const cmd_VerifyOnPC As Byte = 64
    Public Const cmd_VerifyOnIspOrTarget As Byte = 66

    ''' <summary>
    ''' Series codes compared with the global CpuSeries. The page builders, DatCnt, bufferOffset and
    ''' overWriteOptionBytes branch on them, and no number is used for two series.
    ''' </summary>
    Public Const CPU_SERIES_RESERVED As Integer = 0
    Public Const CPU_SERIES_H8_SH_SX As Integer = 1
    Public Const CPU_SERIES_M16_R8C As Integer = 2
    Public Const CPU_SERIES_RX As Integer = 3
    Public Const CPU_SERIES_FUJITSU As Integer = 4
    Public Const CPU_SERIES_uPD As Integer = 5
    Public Const CPU_SERIES_TX03 As Integer = 6
    Public Const CPU_SERIES_PANA As Integer = 7
    Public Const CPU_SERIES_RenesasGenericBOOT As Integer = 8
    Public Const CPU_SERIES_ST As Integer = 9
    Public Const CPU_SERIES_Lapis As Integer = 10
    Public Const CPU_SERIES_SPIFlash As Integer = 11
    Public Const CPU_SERIES_IICFlash As Integer = 12
    Public Const CPU_SERIES_ML74xx As Integer = 13
    Public Const CPU_SERIES_RV40F As Integer = 14
    Public Const CPU_SERIES_Nuvoton As Integer = 15
    Public Const CPU_SERIES_ACTIVSEMI As Integer = 16
    Public Const CPU_SERIES_RA As Integer = 17
    Public Const CPU_SERIES_MSP As Integer = 18

    ''' <summary>
    ''' Kind codes compared with Cpudata.Ispkind, which GetPageParam reads from column 20 of the CPU
    ''' row. TransData_P2 sends the kind in byte 24+P, and file2Buffer picks the load layout by it.
    ''' Ispkind is a Byte, so every value here must fit in 0 to 255.
    ''' </summary>
    Public Const CPU_KIND_HIT_NOR As Integer = 0
    Public Const CPU_KIND_MTB_NOR As Integer = 1
    Public Const CPU_KIND_HIT_ET As Integer = 2
    Public Const CPU_KIND_HIT_018 As Integer = 3
    Public Const CPU_KIND_HIT_HUDI As Integer = 4
    Public Const CPU_KIND_HIT_E8a As Integer = 5
    Public Const CPU_KIND_MTB_E8a_1 As Integer = 6
    Public Const CPU_KIND_MTB_E8a_3 As Integer = 7
    Public Const CPU_KIND_MTB_E8a_4 As Integer = 8
    Public Const CPU_KIND_MTB_E8a_5 As Integer = 9
    Public Const CPU_KIND_MTB_E8a_7 As Integer = 10
    Public Const CPU_KIND_FJT_NOR As Integer = 20
    Public Const CPU_KIND_FM3_NOR As Integer = 21
    Public Const CPU_KIND_New8FX As Integer = 22
    Public Const CPU_KIND_FM4 As Integer = 24
    Public Const CPU_KIND_SCG_NOR As Integer = 25
    Public Const CPU_KIND_FM0P As Integer = 26
    Public Const CPU_KIND_GEN_NOR As Integer = 30
    Public Const CPU_KIND_GEN_018 As Integer = 31
    Public Const CPU_KIND_M16_1WR As Integer = 32
    Public Const CPU_KIND_M16_2WR As Integer = 33
    Public Const CPU_KIND_RXv2 As Integer = 34
    Public Const CPU_KIND_RH850 As Integer = 35
    Public Const CPU_KIND_RA As Integer = 36
    Public Const CPU_KIND_RA_M33 As Integer = 37
    Public Const CPU_KIND_nec_78K0R As Integer = 40
    Public Const CPU_KIND_nec_V850 As Integer = 41
    Public Const CPU_KIND_nec_78K0 As Integer = 42
    Public Const CPU_KIND_nec_78K0S As Integer = 43
    Public Const CPU_KIND_RL78 As Integer = 44
    Public Const CPU_KIND_nec_FlowE As Integer = 45
    Public Const CPU_KIND_RL78_ProtC As Integer = 46
    Public Const CPU_KIND_TX03 As Integer = 51
    Public Const CPU_KIND_TX03SWD As Integer = 52
    Public Const CPU_KIND_TXZSWD As Integer = 55
    Public Const CPU_KIND_TXZpSWD As Integer = 56
    Public Const CPU_KIND_Pana_DW32A As Integer = 61
    Public Const CPU_KIND_STM8 As Integer = 71
    Public Const CPU_KIND_STM_SWD As Integer = 72
    Public Const CPU_KIND_Lps_ML610Q As Integer = 81
    Public Const CPU_KIND_Lps_ML74xx As Integer = 83
    Public Const CPU_KIND_Lps_ML62Q1000 As Integer = 84
    Public Const CPU_KIND_Lps_ML22 As Integer = 85
    Public Const CPU_KIND_Lps_ML62Q2000 As Integer = 86
    Public Const CPU_KIND_SPIFlash As Integer = 90
    Public Const CPU_KIND_SPIFlash2 As Integer = 91
    Public Const CPU_KIND_SPIFlash3 As Integer = 92
    Public Const CPU_KIND_IICFlash As Integer = 100
    Public Const CPU_KIND_Nuvoton As Integer = 110
    Public Const CPU_KIND_N8051 As Integer = 111
    Public Const CPU_KIND_NV_M4xx As Integer = 112
    Public Const CPU_KIND_PAC As Integer = 120
    Public Const CPU_KIND_MSPM0 As Integer = 130

    ''' <summary>
    ''' CPU types of an earlier table that DatToVerifyCommand still lists. None is a CPU_SERIES_*
    ''' value, so for this table the kind decides there.
    ''' </summary>
    Public Enum CPU_TYPE
        CPU_TYPE_OKI8 = 101
        CPU_TYPE_ML610Q4XX = 102
        CPU_TYPE_OKI412 = 103
        CPU_TYPE_NXP_XA = 104
    End Enum
    ''' <summary>
    ''' ISPKIND_ML62Q1400 and ISPKIND_ML62Q1000 share one kind value, so a Select Case on Ispkind
    ''' cannot tell them apart.
    ''' </summary>
    Public Const ISPKIND_ML610332 As Integer = CPU_KIND_Lps_ML610Q
    Public Const ISPKIND_ML62Q1400 As Integer = CPU_KIND_Lps_ML62Q1000
    Public Const ISPKIND_ML62Q1000 As Integer = CPU_KIND_Lps_ML62Q1000
    Public Const ISPKIND_ML62Q2000 As Integer = CPU_KIND_Lps_ML62Q2000

    ''' <summary>
    ''' Format pattern with at least one integer digit and exactly four decimals, so 3.5 is shown as
    ''' "3.5000".
    ''' </summary>
    Public Const FFORMAT As String = "###0.0000"

    Public Const FILE_SHARE_READ As Short = 1
    Public Const FILE_SHARE_WRITE As Short = 2
    Public Const FILE_ATTRIBUTE_READONLY As Short = 1
    Public Const FILE_ATTRIBUTE_HIDDEN As Short = 2
    Public Const FILE_ATTRIBUTE_SYSTEM As Short = 4
    Public Const FILE_ATTRIBUTE_DIRECTORY As Short = 16
    Public Const FILE_ATTRIBUTE_ARCHIVE As Short = 32
    Public Const FILE_ATTRIBUTE_NORMAL As Short = 128
    Public Const FILE_ATTRIBUTE_TEMPORARY As Short = 256
    Public Const FILE_ATTRIBUTE_COMPRESSED As Short = 2048
    Public Const CREATE_NEW As Short = 1
    Public Const CREATE_ALWAYS As Short = 2
    Public Const OPEN_EXISTING As Short = 3
    Public Const OPEN_ALWAYS As Short = 4
    Public Const TRUNCATE_EXISTING As Short = 5
    Public Const FILE_ANY_ACCESS As Short = 0
    Public Const FILE_READ_ACCESS As Short = 1
    Public Const FILE_WRITE_ACCESS As Short = 2
    Public Const METHOD_BUFFERED As Short = 0
    Public Const METHOD_IN_DIRECT As Short = 1
    Public Const METHOD_OUT_DIRECT As Short = 2
    Public Const METHOD_NEITHER As Short = 3
    Public Const ISPUSB_IOCTL_INDEX As Short = 2048
    Public Const ISPUSB_DEVICE_TYPE As Short = -32768
    Public Const INVALID_HANDLE_VALUE As Short = -1
    Public Const CTRL_EP As Short = 0
    Public Const IDLE As Short = 0
    ''' <summary>
    ''' ACK and NAK are compared with the first reply byte, and EFL is a status byte that RespRcvs
    ''' reports. RESLEN goes in byte 3 of the frame SendOneCommand sends.
    ''' </summary>
    Public Const ACK As Short = 6
    Public Const NAK As Short = 22
    Public Const ABT As Short = 208
    Public Const EFL As Short = 129
    Public Const EEP As Short = 130
    Public Const RESLEN As Short = 4

    ''' <summary>
    ''' Passing an array element such as gbDataBuf(256) ByRef hands the DLL that element's address,
    ''' so the image is written from that index on. endadr, lineno and startadr are ByRef and can
    ''' come back changed, which is why file2Buffer rechecks offsetDATA after each call.
    ''' </summary>
    Public Declare Function MakeBuf Lib "VISP_200.DLL" (ByRef buf As Byte, ByVal filename As String, ByRef endadr As Integer, ByVal bytetype As Integer, ByRef lineno As Integer, ByVal size As Integer, ByVal offset As Integer, ByRef startadr As Long, ByVal rangeError As Short) As Short
    ''' <summary>
    ''' Fills cnt bytes from the given element with dat. overWriteOptionBytes and file2Buffer use it
    ''' to prefill an area with curtUnusedByte or &amp;HFF.
    ''' </summary>
    Public Declare Sub ClrBuf Lib "VISP_200.DLL" (ByRef buf As Byte, ByVal cnt As Integer, ByVal dat As Integer)
    Public Declare Function timeGetTime Lib "WINMM" () As Integer
    Public Declare Function AutoDivide2 Lib "VISP_200.DLL" (ByRef buf0 As Byte, ByVal size0 As Integer, ByVal adr0 As Integer, ByVal siz0 As Integer, _
                                                            ByRef buf1 As Byte, ByVal size1 As Integer, ByVal adr1 As Integer, ByVal siz1 As Integer, _
                                                            ByRef buf2 As Byte, ByVal size2 As Integer, ByVal adr2 As Integer, ByVal siz2 As Integer, _
                                                            ByRef buf3 As Byte, ByVal size3 As Integer, ByVal adr3 As Integer, ByVal siz3 As Integer, _
                                                            ByRef buf4 As Byte, ByVal size4 As Integer, ByVal adr4 As Integer, ByVal siz4 As Integer, _
                                                            ByRef lineno As Integer, ByRef divnum As Integer, ByRef div_flg As Integer, ByVal dat As Integer) As Short
    Public Declare Function dwCalcSum Lib "VISP_200.DLL" (ByRef buf As Byte, ByVal adr As Integer, ByVal endadr As Integer) As Integer

    'This demonstration application uses the DeviceManagement class to find WinUSB devices and get device paths.
    '  These methods are specific to this application.
    Private myDeviceManagement As New WinUsbDemo.DeviceManagement

    ' WinUSB API uses a DeviceHandle (IntPtr) for vendor and device requests.
    Private myWinUSBDevice As New WinUsbDemo.WinUsbDevice

    Private deviceNotificationHandle As IntPtr

    ''' <summary>
    ''' Set by GetISPVER_REV from the unit's reply. Both become empty when the unit answers NAK.
    ''' </summary>
    Public ISP_nowVer, ISP_nowRev As String

    ''' <summary>
    ''' Chooses the table GetPageParam reads: SplitBuffV2 when True, SplitBuffV3 otherwise.
    ''' </summary>
    Public flgModeV2 As Boolean

    ''' <summary>
    ''' One Cpudata per CPU row, always indexed by infoCPU.IndexCPU in this module. TransData_P2
    ''' reads SplitBuff with the same index for the big-endian RX case.
    ''' </summary>
    Public DAT() As Cpudata
    Public infoCPU As clsBasicSub
    Public SplitBuff() As String

    ''' <summary>
    ''' Separate V2 and V3 copies of the CPU table state. MsgDisplay names gsMyPathV3 in its
    ''' data-file messages whatever flgModeV2 holds.
    ''' </summary>
    Public verCSVV2 As String
    Public dateCSVV2 As String
    Public DATV2() As Cpudata
    Public cpunumV2 As Short
    Public gsMyPathV2 As String
    Public SplitBuffV2() As String

    Public verCSVV3 As String
    Public dateCSVV3 As String
    Public DATV3() As Cpudata
    Public cpunumV3 As Short
    Public gsMyPathV3 As String
    Public SplitBuffV3() As String

    ''' <summary>
    ''' Count of open units. OpenAnyHandles_WinUSB sets it to the number found, OpenHandle_WinUSB
    ''' sets it to 1, and both close routines reset it to 0. CloseHandles_WinUSB does nothing while
    ''' it is 0.
    ''' </summary>
    Public number_of_ISP310 As Integer
    ''' <summary>
    ''' Slot of USB_Device that the command helpers talk to. clr_USB_Device_WinUSB sets it to -1,
    ''' and OpenAnyHandles_WinUSB sets it to 0 only on success, so a command sent while it is still
    ''' -1 indexes outside the array.
    ''' </summary>
    Public currentDevIndex As Integer
    ''' <summary>
    ''' gMAX_FAT is the number of FAT entries refleshgshFatCnt walks and gSecSize the sector size.
    ''' Both are set by refleshGMAX_FAT and keep their old values for unrecognised version codes.
    ''' </summary>
    Public gMAX_FAT As Integer
    Public gSecSize As Integer
    Public ISP_V As Integer
    Public CommTimeOut As COMMTIMEOUTS
    Public gUSBError As Boolean
    ''' <summary>
    ''' Each command helper saves this, stores its iHandleNum argument here for the length of the
    ''' call, and restores it on every exit path.
    ''' </summary>
    Public giHandleNum As Integer
    Public gOpenHandleCount As Integer
    Public gshFatCnt As Short
    Public gshRxFlg As Short
    Public gshAbortFlg As Short
    ''' <summary>
    ''' Offset and size handed to MakeBuf by file2Buffer for most kinds.
    ''' </summary>
    Public giOffset As Integer
    Public giSize As ULong
    ''' <summary>
    ''' When set, SecuProc asks before the data is changed and overWriteSecurity sets gbDataBuf(1).
    ''' TransData_P2 also reads it for SPIFlash and for some FUJITSU kinds.
    ''' </summary>
    Public gSecuFlg As Boolean
    Public gSecuFlg882 As Boolean
    Public gEnOptionBytes As Boolean
    Public gEnOptionBytesFlowE As Boolean
    Public gEnSecuIDFlowE As Boolean
    Public gEnChipErase As Boolean
    Public gEnConfig As Boolean
    Public gEnXOMSettings As Boolean
    Public gshRxCnt As Short
    Public gshTx_mode As Short
    Public gshSerialErr As Short
    ''' <summary>
    ''' Line number MakeBuf reports. MsgDisplay prints it in the checksum and address-area messages.
    ''' </summary>
    Public giLineNo As Integer
    ''' <summary>
    ''' Sent in byte 1 of the TransData_P1 header.
    ''' </summary>
    Public gbIFSelect As Byte
    Public gName_A As String
    ''' <summary>
    ''' For CPU_SERIES_RenesasGenericBOOT these replace BTDat and BTEnable in bytes 62 and 61 of the
    ''' TransData_P1 header.
    ''' </summary>
    Public gbOut As Byte
    Public gbEne As Byte
    Public gbgentype As Short
    Public Show_dialog2_flg As Integer
    Public Show_dialog3_flg As Integer
    Public Show_Updater_flg As Integer
    Public gPclkset_flg As Integer
    Public gNuvConfig0_RsvBit As Integer
    ''' <summary>
    ''' Boundary used by the CPU_KIND_Nuvoton and CPU_KIND_NV_M4xx branches. For NV_M4xx, DatCnt,
    ''' TransData_P2 and file2Buffer refresh it from frmMain.NuvotonM4xxConfigData.DFBA. file2Buffer
    ''' splits the load range at it for names starting with "#" or a space.
    ''' </summary>
    Public gNuvDFBA As UInteger
    Public gNuvDFEnable As Integer
    ''' <summary>
    ''' Used for CPU_KIND_N8051. Names beginning with "L" load gN8051LDSIZE bytes ending at
    ''' start_adr, and other names load size minus gN8051LDSIZE.
    ''' </summary>
    Public gN8051LDSIZE As UInteger
    Public gTVFlg As Short
    Public Setup_Start As Integer
    ''' <summary>
    ''' Current CPU_SERIES_* value. It selects most branches of the page builders and buffer
    ''' routines.
    ''' </summary>
    Public CpuSeries As Integer

    Public _Text_ID As List(Of TextBox)
    Public labelID As List(Of Label)
    Public Text_Key As List(Of TextBox)
    Public RHTextId As List(Of TextBox)
    Public _ProtKey As ArrayList
    Public RXv2TextId As ArrayList
    Public RXTextID As ArrayList
    Public RATextID As List(Of TextBox)
    Public N8051ConfTxtBox As ArrayList
    Public TextBoxConfigs() As TextBox
    Public RH850Config As RH850ConfigSettingClass
    Public RL78ProtCConfig As RL78ProtCConfigSettingClass
    Public NuvotonM4xxConfig As NuvotonM4xxConfigSettingClass
    Public RA_M33Config As RA_M33ConfigSettingClass
    Public RAConfig As RAConfigSettingClass
    Public MSPConfig As MSPConfigSettingClass

    ''' <summary>
    ''' Four unit slots, 0 to 3. OpenAnyHandles_WinUSB fills them in ascending serial order, and
    ''' OpenHandle_WinUSB reopens one slot by matching its SerialNo.
    ''' </summary>
    Public USB_Device(3) As Device
    ''' <summary>
    ''' 64-byte buffers used only by USB_cmd_WinUSB. The other helpers share gbTxbuf and gbRxbuf.
    ''' </summary>
    Public usb_TxBufCmd(63) As Byte
    Public usb_RxBufCmd(63) As Byte

    '
    '-------CPU 構造体--------
    '
    Public Structure Cpudata

        ''' <summary>
        ''' Its first characters steer several branches. TransData_P1 sends its first two bytes.
        ''' file2Buffer reads "SS" or "S2" for CPU_KIND_SCG_NOR, "#" or a space for CPU_KIND_Nuvoton
        ''' and CPU_KIND_NV_M4xx, and "L" for CPU_KIND_N8051.
        ''' </summary>
        Dim Name_A As String            ' CPU Name
        Dim Fam_Name As String
        Dim size As Long
        Dim Lock_flg As Byte            ' Lock flg
        Dim Div_flg As Byte             ' Divider flg
        ''' <summary>
        ''' Filled from column 5 by GetPageParam, with values above &amp;H7FFFFFFF stored as
        ''' negative numbers. DatCnt and the RV40F config placement subtract it from offsetDATA.
        ''' </summary>
        Dim offsetROM As Long
        Dim Use_flg As Byte
        Dim Kind As Short               ' Kind
        Dim Enable As UShort
        Dim Clock As Integer
        Dim BTEnable As Byte
        Dim BTDat As Byte
        Dim Pgmadr As Long
        Dim PgmLen As Long
        ''' <summary>
        ''' Sent in byte 14+P of the TransData_P2 block for series other than RX and SPIFlash.
        ''' </summary>
        Dim [Type] As Byte
        ''' <summary>
        ''' Either the numeric column 15, or a fixed number chosen from a family name in that column
        ''' (see GetPageParam).
        ''' </summary>
        Dim Loop_Type As Byte
        Dim Pwait_Type As Byte
        Dim H8DF_block As Byte
        Dim H8DF_G As Long
        Dim BaudRate As String          ' BaudRate 
        Dim Ispkind As Byte             ' Kind 
        Dim MRomPattern As Byte
        Dim dev_code0 As String         ' Device Code0 (Data Flash Start Block No.)
        Dim dev_code1 As String         ' Device Code1 (H8/SX  Data Flash End Block No.)
        Dim dev_code2 As String         ' Device Code2 (H8/SX  Security ID)
        Dim dev_code3 As String         ' Device Code3
        Dim mode As Short               ' mode
        ''' <summary>
        ''' Sent in byte 31+P for most series. refleshGOptionBytes also uses it as the number of
        ''' option bytes to parse.
        ''' </summary>
        Dim hisuu As Short
        Dim teibai0 As Byte
        Dim teibai1 As Byte
        Dim start_adr As Long           ' Start Address
        Dim offsetDATA As Long          ' Data offsetADR
        ''' <summary>
        ''' Selects the erase unit in byteType2Unit and unit2Endblk, and is the page format handed
        ''' to MakeBuf. The default branch of file2Buffer passes 8 as 1.
        ''' </summary>
        Dim byte_type As Short          ' byte_type
        ''' <summary>
        ''' Set to 1 once GetPageParam has parsed the row; later calls then leave the entry
        ''' unchanged.
        ''' </summary>
        Dim readdata As Short

    End Structure

    Public Structure COMMTIMEOUTS
        Dim ReadIntervalTimeout As Integer
        Dim ReadTotalTimeoutMultiplier As Integer
        Dim ReadTotalTimeoutConstant As Integer
        Dim WriteTotalTimeoutMultiplier As Integer
        Dim WriteTotalTimeoutConstant As Integer
    End Structure

    ''' <summary>
    ''' Up to five address and size pairs for one divider entry, the same count as the buffer groups
    ''' AutoDivide2 takes.
    ''' </summary>
    Public Structure Divdata
        Dim Name As String
        Dim divnum As Integer
        Dim adr0 As Long
        Dim siz0 As Long
        Dim adr1 As Long
        Dim siz1 As Long
        Dim adr2 As Long
        Dim siz2 As Long
        Dim adr3 As Long
        Dim siz3 As Long
        Dim adr4 As Long
        Dim siz4 As Long
    End Structure

    ''' <summary>
    ''' Each value is also the index of its 5-character label in IFName, so IFName(enIFNo.C0HS_) is
    ''' "C0+H ".
    ''' </summary>
    Public Enum enIFNo As Byte
        _232_ = 0
        SYNC_ = 1
        ASYNC = 2
        ET___ = 3
        E10A_ = 4
        E8a__ = 5
        E8a1_ = 6
        E8a2_ = 7
        C0___ = 8
        C0HS_ = 9
        C3___ = 10
        C3HS_ = 11
        DW32_ = 12
        ASY2_ = 13
        ASY3_ = 14
        SWIM_ = 15
        USR3_ = 16
        USR5_ = 17
        uE3__ = 18
        uE5__ = 19
        FINE_ = 20
        SWD__ = 21
        SPI__ = 22
        IIC__ = 23
        USR__ = 24
        _1wir = 25
        ICP__ = 26
    End Enum

    ''' <summary>
    ''' Values RespSend writes in byte 0. ACK has the same value as the ACK constant that RespRcvs
    ''' expects in a reply.
    ''' </summary>
    Public Enum enResp As Byte
        ACK = 6
        CAN = 208
    End Enum

    ''' <summary>
    ''' Shared 1025-byte frame buffers. Every helper overwrites the leading bytes before sending,
    ''' and TransData_P1 and TransData_P2 fill them in place for a later send, so two operations
    ''' must not interleave.
    ''' </summary>
    Public gbTxbuf(1024) As Byte            ' Transfer buffer
    Public gbRxbuf(1024) As Byte            ' Receive buffer
    '=================
    Public Const PageFormat_V4 As Byte = 4
    Public Const PageFormat_V5 As Byte = 5
    Public Const PageFormat_Version As Byte = PageFormat_V5
    '=================
    Public gbRxbuf1(128) As Byte
    Public gbRxbuf2(128) As Byte
    ''' <summary>
    ''' Image buffer of &amp;H800001 bytes. file2Buffer loads the data file into it, at index 0 or
    ''' 256 depending on the kind, and overWriteOptionBytes and overWriteSecurity patch its first
    ''' bytes.
    ''' </summary>
    Public gbDataBuf(&H800000) As Byte     ' Data Buf
    ''' <summary>
    ''' On CPU_SERIES_RX, TransData_P2 treats &amp;H81 as big endian and then sends column 31 of the
    ''' CPU row in bytes 26 to 29.
    ''' </summary>
    Public gbEndian As Integer = 0
    ''' <summary>
    ''' For CPU_SERIES_RX, TransData_P2 sends these as 16-bit big-endian values in bytes 6 to 9, in
    ''' place of the program address.
    ''' </summary>
    Public gbRXFswAdrStart As UShort = 0
    Public gbRXFswAdrEnd As UShort = 0


    Public DIVDAT() As Divdata
    Public DoFlg As Short
    Public usb_data_count As Integer
    ''' <summary>
    ''' Fill value for unused configuration bytes. overWriteOptionBytes reports a 256-byte block of
    ''' it as sum 255 * &amp;H100 = 65280.
    ''' </summary>
    Public curtUnusedByte As Byte = 255

    ''' <summary>
    ''' Interface GUID that GUID2DevicePath uses to look up device paths.
    ''' </summary>
    Private Const WINUSB_DEMO_GUID_STRING As String = "{11333A37-895E-4eec-9EF6-716705524A02}"

    Public DeviceNo As Short
    Public currentBasic As clsBasic = New clsBasic()
    Public FirstDevNum As Short
    Public datstr As String
    Public divstr As String
    Public gsFileNo As Short

    Public gRet As Short
    Public gbSetupstr(16) As Byte
    Public gSelectedPath As String
    Public gsTabNo As Short
    Public pub_NowReadOffset_buff As String
    ''' <summary>
    ''' Per-entry results of GetFatInfo, indices 0 to 256. refleshgshFatCnt uses only 0 to gMAX_FAT
    ''' - 1.
    ''' </summary>
    Public gshFat(256) As Short

    ''' <summary>
    ''' 27 labels padded to five characters, one for each enIFNo value from 0 to 26.
    ''' </summary>
    Public IFName() As String = {"232  ", "SYNC ", "ASYNC", "ET   ", "E10A ", "E8a  ", "E8a1 ", "E8a2 ", "C0   ", "C0+H ", _
                                 "C3   ", "C3+H ", "DW32 ", "ASY2 ", "ASY3 ", "SWIM ", "USR3 ", "USR5 ", "uE3  ", "uE5  ", _
                                 "FINE ", "SWD  ", "SPI  ", "IIC  ", "USR  ", "1wire", "ICP  "}
    Public InfoMes001_J As String = "クロック値は接続クロックに逓倍器のデフォルトの値を掛けた値を設定して下さい。"
    Public InfoMes001_E As String = "Please set the clock is multiplied by the value of the default values for connection to the clock multiplier."
    Public InfoMes002_J As String = "クロック値は、接続クロック周波数を入力して下さい。"
    Public InfoMes002_E As String = "The clock value please input connection clock frequency."
    Public textIdList As New ArrayList

    ''' <summary>
    ''' TransData_P1 sends gbID(0) to gbID(15) in bytes 24 to 39. For CPU_SERIES_Lapis, TransData_P2
    ''' sends gbID(16) to gbID(19).
    ''' </summary>
    Public gbID(24) As Byte
    Public id_org(16) As Byte


    Public fMainForm As frmMain


    ''' <summary>
    ''' Creates the main form and shows it. fMainForm keeps the reference for other code.
    ''' </summary>
    Public Sub Main()
        fMainForm = New frmMain
        fMainForm.Show()
    End Sub

    ''' <summary>
    ''' Maps a message number to text. Each Case value is read from resources and converted with
    ''' CInt at run time, so the first matching case wins and numbers that match none show "Unknown
    ''' Error". The title is "ERROR" for every case except Verify OK. Some texts add live state:
    ''' giLineNo for line errors, gsMyPathV3 for the table files and currentBasic.FileName for the
    ''' user file.
    ''' </summary>
    Public Sub MsgDisplay(ByVal msg_no As Integer, Optional ByVal style As MsgBoxStyle = MsgBoxStyle.OkOnly)
        Dim str_msg As String = ""
        Dim str_title As String = "ERROR"
        Select Case msg_no

            Case CInt(My.Resources.Message_AddressMismatch)
                str_msg = "ADDRESS mismatch           "
            Case CInt(My.Resources.Message_AlreadyOpened)
                str_msg = "Already Opened             "
            Case CInt(My.Resources.Message_AlreadyProgramRunning)
                str_msg = "Already Program Running    "
            Case CInt(My.Resources.Message_CannotEraseOnThrough)
                str_msg = "Cannot erase on THRU       "
            Case CInt(My.Resources.Message_CannotErasePage)
                str_msg = "Cannot erase Page          "
            Case CInt(My.Resources.Message_CannotRead)
                str_msg = "Cannot Read                "
            Case CInt(My.Resources.Message_CannotVerifyOnThrough)
                str_msg = "Cannot verify on THRU      "
            Case CInt(My.Resources.Message_CannotVerifyPage)
                str_msg = "Cannot verify Page         "
            Case CInt(My.Resources.Message_CannotWrite)
                str_msg = "Cannot Write               "
            Case CInt(My.Resources.Message_CheckSumError)
                str_msg = "Check SUM error. Line:" + Str(giLineNo)
            Case CInt(My.Resources.Message_ClosingHandleInFault)
                str_msg = "Closing Handle in Fault    "
            Case CInt(My.Resources.Message_CommunicationError)
                str_msg = "Comunication Error         "
            Case CInt(My.Resources.Message_CPUDataFileNotFound)
                str_msg = "CPUDATA File not found     [" & gsMyPathV3 & "]"
            Case CInt(My.Resources.Message_OutOfAddressArea)
                str_msg = "Out of Address Area Line:" + Str(giLineNo)
            Case CInt(My.Resources.Message_DataFileNotFound)
                str_msg = "Data File not found        "
            Case CInt(My.Resources.Message_DataSumError)
                str_msg = "Data SUM Error             "
            Case CInt(My.Resources.Message_DividerDataFileNotFound)
                str_msg = "DIVIDER DATA File not found[" & gsMyPathV3 & "]"
            Case CInt(My.Resources.Message_FileOpenError)
                str_msg = "File Open error.           "
            Case CInt(My.Resources.Message_FlashMemoryError)
                str_msg = "Flash memory Error         "
            Case CInt(My.Resources.Message_VISP200DLLNotFound)
                str_msg = "VISP_200.DLL not found     "
            Case CInt(My.Resources.Message_ISP300NotFound)
                str_msg = "ISP-300 not found          "
            Case CInt(My.Resources.Message_ErasingAllMemory)
                str_msg = "Now erace All memory       "
            Case CInt(My.Resources.Message_ProcessError)
                str_msg = "Process Error              "
            Case CInt(My.Resources.Message_SerialMemoryError)
                str_msg = "Serial memory Error        "
            Case CInt(My.Resources.Message_VerifyAbort)
                str_msg = "Verfy abort                "
            Case CInt(My.Resources.Message_VerifyError)
                str_msg = "Verify Error               "
            Case CInt(My.Resources.Message_VerifyOK)
                str_msg = "Verify OK                  "
                str_title = "COMPLETE"
            Case CInt(My.Resources.Message_VerifyTxError)
                str_msg = "Verify Response TX Error   "
            Case CInt(My.Resources.Message_VerifyRxError)
                str_msg = "Verify RX Error            "
            Case CInt(My.Resources.Message_FlashMemoryCapacityIsShort)
                str_msg = "Necessary Flash memory capacity is insufficient."

            Case CInt(My.Resources.Message_CPUNotFound)
                str_msg = "CPU not found              "
            Case CInt(My.Resources.Message_FileNotFound)
                str_msg = "File not found             "
            Case CInt(My.Resources.Message_FileDataError)
                str_msg = "File Data Error            "
            Case CInt(My.Resources.Message_TransferAbort)
                str_msg = "Transfer abort             "
            Case CInt(My.Resources.Message_TransferError)
                str_msg = "Transfer Error             "
            Case CInt(My.Resources.Message_UserFileNotFound)
                str_msg = "File not found     [" & currentBasic.FileName & "]"

            Case CInt(My.Resources.Message_PClockIsZero)
                str_msg = "P-Clock is Zero            "

            Case CInt(My.Resources.Message_FlashMemoryFull)
                str_msg = "Flash memory Full          "
            Case Else
                str_msg = "Unknown Error              "
        End Select
        MsgBox(str_msg, style, str_title)
    End Sub

    ''' <summary>
    ''' Sends command &amp;HF2 with three zero bytes and copies the reply into gbSetupstr. The unit
    ''' addressed is USB_Device(currentDevIndex); iHandleNum is only parked in giHandleNum for the
    ''' call. Returns 0 on success and 1 when either transfer fails, in which case gbSetupstr is
    ''' left as it was.
    ''' </summary>
    Public Function GetSetup(ByVal iHandleNum As Integer, ByVal ReadLength As Integer) As Integer

        Dim i As Integer

        Dim giTempHandleNum As Integer
        Dim resp As Short

        giTempHandleNum = giHandleNum
        giHandleNum = iHandleNum
        gbTxbuf(0) = &HF2
        gbTxbuf(1) = 0
        gbTxbuf(2) = 0
        gbTxbuf(3) = 0

        If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 4) <> 0 Then
            GetSetup = 1
            giHandleNum = giTempHandleNum
            Exit Function
        End If

        If Usb_RxBulk_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, USB_Device(currentDevIndex).USB_DevInfo.cmd_InPipe, gbRxbuf, 16, resp) <> 0 Then
            GetSetup = 1
            giHandleNum = giTempHandleNum
            Exit Function
        End If

        ' 16 bytes were requested, but the copy moves 17 (indices 0 to 16), the full size of
        ' gbSetupstr.
        For i = 0 To 16
            gbSetupstr(i) = gbRxbuf(i)
        Next
        GetSetup = 0
        giHandleNum = giTempHandleNum

    End Function

    ''' <summary>
    ''' Sends &amp;HEE and reads 27 bytes. Bytes 0 to 16 become ISP_nowVer and bytes 18 to 25 become
    ''' ISP_nowRev, both decoded with code page 932. Returns 0 on success, 1 on a transfer failure,
    ''' and 99 when the first reply byte is NAK, which also clears both strings.
    ''' </summary>
    Public Function GetISPVER_REV(ByVal iHandleNum As Integer) As Integer
        Dim i As Integer
        Dim j As Integer
        Dim ISPstr(18) As Byte

        Dim giTempHandleNum As Integer
        Dim resp As Short

        giTempHandleNum = giHandleNum
        giHandleNum = iHandleNum
        gbTxbuf(0) = &HEE
        gbTxbuf(1) = 0
        gbTxbuf(2) = 0
        gbTxbuf(3) = 0

        If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 4) <> 0 Then
            GetISPVER_REV = 1
            giHandleNum = giTempHandleNum
            Exit Function
        End If

        ' Clearing byte 0 first means a NAK left over from an earlier reply cannot be read here.
        gbRxbuf(0) = 0
        If Usb_RxBulk_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, USB_Device(currentDevIndex).USB_DevInfo.cmd_InPipe, gbRxbuf, 27, resp) <> 0 Then
            GetISPVER_REV = 1
            giHandleNum = giTempHandleNum
            Exit Function
        End If
        If gbRxbuf(0) = NAK Then
            GetISPVER_REV = 99
            ISP_nowVer = ""
            ISP_nowRev = ""
            giHandleNum = giTempHandleNum
            Exit Function
        End If

        For i = 0 To 16
            ISPstr(i) = gbRxbuf(i)
        Next
        ' i is 17 after the loop, so this zeroes index 17. GetString then decodes the whole
        ' 19-byte array, zero bytes included.
        ISPstr(i) = 0
        ISP_nowVer = System.Text.Encoding.GetEncoding(932).GetString(ISPstr)

        j = 0
        ' The nine bytes 18 to 26 go to ISPstr(0) to ISPstr(8). Index 8 is then zeroed, and only
        ' the first 8 are decoded.
        For i = 18 To 26
            ISPstr(j) = gbRxbuf(i)
            j += 1
        Next
        ISPstr(8) = 0
        ISP_nowRev = System.Text.Encoding.GetEncoding(932).GetString(ISPstr, 0, 8)
        GetISPVER_REV = 0
        giHandleNum = giTempHandleNum

    End Function

    ''' <summary>
    ''' Asks for the serial number with TxGetSN and reads 9 bytes. The result is decoded with code
    ''' page 932 and padded or cut to 16 characters; the 7 unused bytes of strSN stay zero and
    ''' decode as null characters before the padding. Returns an empty string on either failure.
    ''' TxRxGetSN returns 9 characters instead, so the two results differ in length.
    ''' </summary>
    Public Function GetSerialNo(ByVal iHandleNum As Integer) As String

        Dim i As Integer
        Dim strSN(15) As Byte

        Dim giTempHandleNum As Integer

        giTempHandleNum = giHandleNum
        giHandleNum = iHandleNum
        Dim resp As Short

        ' TxGetSN returns Usb_tx_cmd_WinUSB's code, and If treats its nonzero failure value as
        ' True.
        If TxGetSN(USB_Device(currentDevIndex).USB_DevInfo) Then
            GetSerialNo = ""
            giHandleNum = giTempHandleNum
            Exit Function
        End If

        If Usb_RxBulk_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, USB_Device(currentDevIndex).USB_DevInfo.cmd_InPipe, gbRxbuf, 8 + 1, resp) <> 0 Then
            GetSerialNo = ""
            giHandleNum = giTempHandleNum
            Exit Function
        End If
        For i = 0 To 8
            strSN(i) = gbRxbuf(i)
        Next
        GetSerialNo = Left(System.Text.Encoding.GetEncoding(932).GetString(strSN) + "                ", 16)
        giHandleNum = giTempHandleNum

    End Function

    ''' <summary>
    ''' Sends the 4-byte frame &amp;HC0, 0, 0, 0 from gbTxbuf and returns 0 on success or 1 on
    ''' failure.
    ''' </summary>
    Private Function TxGetSN(ByRef devI As devInfo) As Integer
        gbTxbuf(0) = &HC0
        gbTxbuf(1) = 0
        gbTxbuf(2) = 0
        gbTxbuf(3) = 0
        TxGetSN = Usb_tx_cmd_WinUSB(devI, gbTxbuf, 4)
    End Function

    ''' <summary>
    ''' Waits in 100 ms slices and pumps the message loop after each, so the window keeps handling
    ''' events. The total wait is mSec rounded up to a multiple of 100: 250 runs the loop for 0, 100
    ''' and 200 and sleeps 300 ms. A value of 0 or less does not sleep.
    ''' </summary>
    Public Sub SleepDoEvents(ByVal mSec As Long)
        For i As Long = 0 To mSec - 1 Step 100
            Threading.Thread.Sleep(100)
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Serial query against a device that need not be in USB_Device yet; it is used while
    ''' enumerating. Returns the 9 reply bytes decoded with code page 932, or an empty string when
    ''' sending or reading fails. Callers use the empty result as the failure test.
    ''' </summary>
    Private Function TxRxGetSN(ByRef devI As devInfo) As String
        TxRxGetSN = "" 'fail
        Dim resp As Short
        If TxGetSN(devI) = 0 Then
            Dim sn(8) As Byte
            If Usb_RxBulk_WinUSB(devI, devI.cmd_InPipe, sn, 8 + 1, resp) = 0 Then
                TxRxGetSN = Text.Encoding.GetEncoding(932).GetString(sn)
            End If
        End If
    End Function

    ''' <summary>
    ''' Sends &amp;HEF and reads a 4-byte reply. Returns 2 when sending fails, 3 when reading fails
    ''' and 10 on NAK. For ACK it returns the second byte when that is 11, 12 or 13, and 0 for any
    ''' other second byte. Any other first byte returns 5.
    ''' </summary>
    Public Function GetVersionInfo(ByVal iHandleNum As Integer) As Integer
        Dim resp As Short

        Dim giTempHandleNum As Integer

        giTempHandleNum = giHandleNum
        giHandleNum = iHandleNum
        gbTxbuf(0) = &HEF
        gbTxbuf(1) = 0
        gbTxbuf(2) = 0
        gbTxbuf(3) = 0
        If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 4) <> 0 Then
            GetVersionInfo = 2
            giHandleNum = giTempHandleNum
            Exit Function
        End If

        If Usb_RxBulk_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, USB_Device(currentDevIndex).USB_DevInfo.cmd_InPipe, gbRxbuf, 4, resp) <> 0 Then
            GetVersionInfo = 3
            giHandleNum = giTempHandleNum
            Exit Function
        End If
        If gbRxbuf(0) = NAK Then
            GetVersionInfo = 10
            giHandleNum = giTempHandleNum
            Exit Function
        End If
        If gbRxbuf(0) = ACK Then
            If gbRxbuf(1) = 11 Then
                GetVersionInfo = 11
            ElseIf gbRxbuf(1) = 12 Then
                GetVersionInfo = 12
            ElseIf gbRxbuf(1) = 13 Then
                GetVersionInfo = 13
            End If
            giHandleNum = giTempHandleNum
            Exit Function

        End If

        giHandleNum = giTempHandleNum
        GetVersionInfo = 5
    End Function

    ''' <summary>
    ''' Sets the FAT geometry from the version code: 11 and 12 give 128 entries of 64, and 13 and 14
    ''' give 64 entries of 128. Any other result, including 0 and the failure codes 2, 3, 5 and 10,
    ''' leaves both values unchanged. ISP_V keeps the raw code.
    ''' </summary>
    Public Sub refleshGMAX_FAT()
        ISP_V = GetVersionInfo(0)

        Select Case ISP_V
            Case 11 'SPI FLASH
                gMAX_FAT = 128
                gSecSize = 64
            Case 12
                gMAX_FAT = 128
                gSecSize = 64
            Case 13
                gMAX_FAT = 64
                gSecSize = 128
            Case 14
                gMAX_FAT = 64
                gSecSize = 128
        End Select

    End Sub

    ''' <summary>
    ''' Opens the current slot with a 3000 timeout, queries each entry from 0 to gMAX_FAT - 1 and
    ''' counts entries above 0. Neither open_USB nor GetFatInfo is checked, so an entry whose query
    ''' fails is counted from its previous value. While gMAX_FAT is still 0 the loop runs zero
    ''' times, so refleshGMAX_FAT must run first.
    ''' </summary>
    Public Sub refleshgshFatCnt()
        Dim i As Integer
        '
        open_USB(currentDevIndex, 3000)
        gshFatCnt = 0
        For i = 0 To gMAX_FAT - 1
            GetFatInfo(giHandleNum, i)
            If gshFat(i) > 0 Then
                gshFatCnt = gshFatCnt + 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Asks for entry iNo with TxGetFAT and reads 2 bytes. A first byte of &amp;HFF stores
    ''' &amp;HFF; otherwise the two bytes form a big-endian value, so 01h 20h stores 288. Returns 0
    ''' on success and 1 on failure, leaving gshFat(iNo) as it was.
    ''' </summary>
    Public Function GetFatInfo(ByVal iHandleNum As Integer, ByVal iNo As Integer) As Integer

        Dim rxdata As Byte()

        Dim giTempHandleNum As Integer

        giTempHandleNum = giHandleNum
        giHandleNum = iHandleNum

        If TxGetFAT(USB_Device(currentDevIndex).USB_DevInfo, iNo) <> 0 Then
            GetFatInfo = 1
            giHandleNum = giTempHandleNum
            Exit Function
        End If

        rxdata = RxUSBCmd(USB_Device(currentDevIndex).USB_DevInfo, 2)
        If rxdata Is Nothing Then 'rx error
            GetFatInfo = 1
            giHandleNum = giTempHandleNum
            Exit Function
        End If

        ' An &HFF entry counts as above 0 in refleshgshFatCnt.
        If rxdata(0) = &HFF Then
            gshFat(iNo) = &HFF
        Else
            gshFat(iNo) = rxdata(0) * 256 + rxdata(1)
        End If
        GetFatInfo = 0
        giHandleNum = giTempHandleNum
    End Function

    ''' <summary>
    ''' The frame is &amp;HFA, the entry number, 0, 0. CByte requires iNo to be in 0 to 255.
    ''' </summary>
    Private Function TxGetFAT(ByRef devI As devInfo, ByVal iNo As Integer) As Integer
        gbTxbuf(0) = &HFA
        gbTxbuf(1) = CByte(iNo)
        gbTxbuf(2) = 0
        gbTxbuf(3) = 0
        TxGetFAT = Usb_tx_cmd_WinUSB(devI, gbTxbuf, 4)
    End Function

    ''' <summary>
    ''' Reads len bytes into a new array of len + 1 elements and returns it. A failed read returns
    ''' Nothing, which callers must test before indexing.
    ''' </summary>
    Private Function RxUSBCmd(ByRef devI As devInfo, ByVal len As Integer) As Byte()
        RxUSBCmd = Nothing 'fail

        Dim resp As Short
        Dim data(len) As Byte

        If Usb_RxBulk_WinUSB(devI, devI.cmd_InPipe, data, len, resp) = 0 Then
            RxUSBCmd = data
        End If
    End Function

    ''' <summary>
    ''' Sends &amp;H22 followed by the first 16 bytes of sDate in code page 932, 17 bytes in all,
    ''' then reads a 4-byte reply without looking at its content. sDate must encode to at least 16
    ''' bytes or the copy throws. Returns 0 on success or 2 on a transfer failure.
    ''' </summary>
    Public Function DateSend(ByVal iHandleNum As Integer, ByVal sDate As String) As Integer

        Dim Date_str As Byte()

        Dim giTempHandleNum As Integer

        giTempHandleNum = giHandleNum
        giHandleNum = iHandleNum

        Date_str = Text.Encoding.GetEncoding(932).GetBytes(sDate)

        gbTxbuf(0) = &H22
        gbTxbuf(1) = Date_str(0)
        gbTxbuf(2) = Date_str(1)
        gbTxbuf(3) = Date_str(2)
        gbTxbuf(4) = Date_str(3)
        gbTxbuf(5) = Date_str(4)
        gbTxbuf(6) = Date_str(5)
        gbTxbuf(7) = Date_str(6)
        gbTxbuf(8) = Date_str(7)
        gbTxbuf(9) = Date_str(8)
        gbTxbuf(10) = Date_str(9)
        gbTxbuf(11) = Date_str(10)
        gbTxbuf(12) = Date_str(11)
        gbTxbuf(13) = Date_str(12)
        gbTxbuf(14) = Date_str(13)
        gbTxbuf(15) = Date_str(14)
        gbTxbuf(16) = Date_str(15)
        Dim resp As Short

        If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 17) <> 0 Then
            DateSend = 2
            giHandleNum = giTempHandleNum
            Exit Function
        End If

        If Usb_RxBulk_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, USB_Device(currentDevIndex).USB_DevInfo.cmd_InPipe, gbRxbuf, 4, resp) <> 0 Then
            DateSend = 2
            giHandleNum = giTempHandleNum
            Exit Function
        End If

        DateSend = 0
        giHandleNum = giTempHandleNum
    End Function

    ''' <summary>
    ''' Sends the 4-byte frame Command, 0, 0, RESLEN and returns RespRcvs' code, or 1 when sending
    ''' fails. gbTxbuf(4) is cleared but not sent, because only 4 bytes go out.
    ''' </summary>
    Public Function SendOneCommand(ByVal iHandleNum As Integer, ByVal Command As Byte) As Integer

        Dim giTempHandleNum As Integer

        giTempHandleNum = giHandleNum
        giHandleNum = iHandleNum


        gbTxbuf(0) = Command
        gbTxbuf(1) = 0
        gbTxbuf(2) = 0
        gbTxbuf(3) = RESLEN

        gbTxbuf(4) = 0

        If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 4) <> 0 Then
            SendOneCommand = 1
            giHandleNum = giTempHandleNum
            Exit Function
        End If
        ' RespRcvs reads from USB_Device(currentDevIndex) as well, and on most non-success replies
        ' it closes every handle.
        SendOneCommand = RespRcvs()

        giHandleNum = giTempHandleNum
    End Function

    ''' <summary>
    ''' Sends the one-byte command &amp;HDD through SendOneCommand and returns RespRcvs' codes.
    ''' </summary>
    Public Function SendMemCHK(ByVal iHandleNum As Integer) As Integer

        SendMemCHK = SendOneCommand(iHandleNum, &HDD)

    End Function

    ''' <summary>
    ''' Sends the one-byte command &amp;HDE through SendOneCommand and returns RespRcvs' codes.
    ''' </summary>
    Public Function SendAllErase(ByVal iHandleNum As Integer) As Integer
        SendAllErase = SendOneCommand(iHandleNum, &HDE)
    End Function

    '-------------------------------------------------------
    '
    '   TX and RX Command send
    '
    '-------------------------------------------------------
    Public Function TxRxCMD(ByVal dev_info As devInfo, ByVal cmd As Byte) As Integer

        ' Returns USB_cmd_WinUSB's codes 0, 1 and 2 unchanged and shows a message box for 1 and 2.
        ' The USBCmdErr label is reached on a run-time error and also by falling out of the Select
        ' for any other code; both return 3 with "USB ComERR".
        On Error GoTo USBCmdErr
        Select Case USB_cmd_WinUSB(dev_info, cmd) 'change V2
            Case 0
                Return 0
            Case 1
                MsgBox("USB TxERR")
                Return 1
            Case 2
                MsgBox("USB RxERR")
                Return 2
        End Select

USBCmdErr:
        MsgBox("USB ComERR")
        Return 3

    End Function

    '-------------------------------------------------------
    '
    'OPEN_USB FUNCTION 
    '   VCREATE DEVICE FILE HNDLE AND FIND OUT DEVICE AND GET NO. 
    '
    '-------------------------------------------------------
    Public Function open_USB(ByVal deviceno As Byte, ByVal timeout As UInteger) As Integer

        ' Reopens slot deviceno by serial number through OpenHandle_WinUSB. The array element is
        ' passed ByRef, so the new device info is written into USB_Device(deviceno). Returns 0 on
        ' success, 2 when the unit is not found, and 3 for an out-of-range slot or a run-time
        ' error, each failure with a message box. OpenHandle_WinUSB first closes every handle, so
        ' afterwards only the reopened unit is open.
        Dim ret As Integer

        On Error GoTo usberr

        'Check for out of range device number
        Select Case deviceno
            Case 0 To 3
            Case Else
                MsgBox("Can't Open USB(open_USB 2)")
                Return 3
        End Select

        ret = OpenHandle_WinUSB(USB_Device(deviceno), timeout)
        If ret = 0 Then 'OK
            Return 0
        End If

        MsgBox("Can't Open USB(open_USB 2)")
        Return 2

usberr:

        MsgBox("Can't Open USB(open_USB 2)")
        Return 3

    End Function

    ''' <summary>
    ''' Returns WinUsb_ResetPipe_64's result for the pipe unchanged.
    ''' </summary>
    Public Function ResetPipe_WinUSB(ByVal InterfaceHandle As IntPtr, ByVal PipeID As Byte) As Boolean

        ResetPipe_WinUSB = myWinUSBDevice.WinUsb_ResetPipe_64(InterfaceHandle, PipeID)

    End Function

    ''' <summary>
    ''' Returns WinUsb_FlushPipe_64's result for the pipe unchanged.
    ''' </summary>
    Public Function ClearPipe_WinUSB(ByVal InterfaceHandle As IntPtr, ByVal PipeID As Byte) As Boolean

        ClearPipe_WinUSB = myWinUSBDevice.WinUsb_FlushPipe_64(InterfaceHandle, PipeID)

    End Function

    '-------------------------------------------------------
    '
    'close handles FUNCTION
    '
    '-------------------------------------------------------
    Public Sub CloseHandles_WinUSB()

        ' Closes open unit handles slot by slot. A slot counts as closed when CloseDeviceHandle_64
        ' returns 0, and the loop stops once number_of_ISP310 closes have been counted. Run-time
        ' errors are skipped, and the count is reset to 0 at the end.
        Dim i As Integer

        Dim c As Integer = 0
        On Error Resume Next

        ' With no open units recorded nothing is closed. After CloseHandle_WinUSB this holds even
        ' if other slots still have handles.
        If number_of_ISP310 = 0 Then
            Exit Sub
        End If

        For i = 0 To 3
            If 0 = myWinUSBDevice.CloseDeviceHandle_64(USB_Device(i).USB_DevInfo) Then
                c += 1
                If c > (number_of_ISP310 - 1) Then Exit For
            End If
        Next

        number_of_ISP310 = 0

    End Sub

    '-------------------------------------------------------
    '
    'close a single handle
    '
    '-------------------------------------------------------
    Public Sub CloseHandle_WinUSB(ByRef dev_info As devInfo)

        ' Closes one handle, ignoring errors, and sets number_of_ISP310 to 0 whatever other units
        ' are open. A later CloseHandles_WinUSB therefore skips all slots until the count is set
        ' again.
        On Error Resume Next

        'Close the device handle associated with this thread... 
        Call myWinUSBDevice.CloseDeviceHandle_64(dev_info)

        number_of_ISP310 = 0

    End Sub

    ''' <summary>
    ''' Fills pathNames with the device paths found for WINUSB_DEMO_GUID_STRING and returns their
    ''' count. A run-time error gives 0, which callers read as no device. Both callers pass a
    ''' 128-element array.
    ''' </summary>
    Private Function GUID2DevicePath(ByRef pathNames() As String) As Integer
        Dim tmpGUID As New System.Guid(WINUSB_DEMO_GUID_STRING)

        On Error GoTo GUID2DevicePath_err

        Return myDeviceManagement.FindDeviceFromGuid_64(pathNames, tmpGUID)

GUID2DevicePath_err:

        Return 0

    End Function

    ''' <summary>
    ''' Opens pathname into dev_handle. Returns 0 for a valid handle, 1 for an invalid one and 10 on
    ''' a run-time error.
    ''' </summary>
    Private Function Path2DevHandle(ByVal pathname As String, ByRef dev_handle As Microsoft.Win32.SafeHandles.SafeFileHandle) As Integer

        On Error GoTo Path2DevHandle_err

        myWinUSBDevice.GetDeviceHandle_64(pathname, dev_handle)

        If dev_handle.IsInvalid Then
            Return 1  'failed
        End If

        Return 0

Path2DevHandle_err:

        Return 10

    End Function

    ''' <summary>
    ''' Returns 0 when SetPipeTimeout_64 succeeds. A False result falls into ErrOut just as a
    ''' run-time error does, so both show the message box with whatever Err holds and return 1.
    ''' </summary>
    Public Function SetPipeTimeout_WinUSB(ByVal dev_info As devInfo, ByVal pipe As Byte, ByVal value As UInteger) As Integer

        On Error GoTo ErrOut

        If myWinUSBDevice.SetPipeTimeout_64(dev_info, pipe, value) Then
            Return 0
        End If

ErrOut:
        MsgBox("SetPipeTimeout_WinUSB " & _
               "ErrNo:" & Err.Number & ", " & Err.Description)

        Return 1

    End Function

    ''' <summary>
    ''' Returns 1 when InitializeDevice_64 returns True, 0 when it returns False and 10 on a
    ''' run-time error. Both callers close the handle for any nonzero value, so only a False result
    ''' keeps the device.
    ''' </summary>
    Private Function InitializeWinUSBDevice(ByRef dev_info As devInfo) As Integer

        On Error GoTo ErrOut1

        If myWinUSBDevice.InitializeDevice_64(dev_info) Then
            Return 1
        Else
            Return 0
        End If

ErrOut1:

        Return 10

    End Function

    ''' <summary>
    ''' Same mapping as the overload above, with timeout passed through to InitializeDevice_64.
    ''' OpenHandle_WinUSB uses this form in its search.
    ''' </summary>
    Private Function InitializeWinUSBDevice(ByRef dev_info As devInfo, ByVal timeout As UInteger) As Integer

        On Error GoTo ErrOut1

        If myWinUSBDevice.InitializeDevice_64(dev_info, timeout) Then
            Return 1
        Else
            Return 0
        End If

ErrOut1:

        Return 10

    End Function

    ''' <summary>
    ''' Converts with CDate and returns a fixed fallback date when the text cannot be converted.
    ''' </summary>
    Private Function String2Date(ByVal str As String) As Date
        Try
            Return CDate(str)
        Catch ex As Exception
            Return CDate("2011/01/01 00:00:00")
        End Try
    End Function

    ''' <summary>
    ''' Closes everything, clears the four slots and enumerates device paths. For each path it opens
    ''' a handle, initializes it and asks for the serial, keeping up to four units that answer and
    ''' closing the rest. The kept units are sorted by serial and copied into USB_Device,
    ''' currentDevIndex becomes 0, and found_device and number_of_ISP310 hold the count. Returns 0
    ''' on success, 2 when no path exists, 3 when none answered, and 10 with a message box after a
    ''' run-time error.
    ''' </summary>
    Public Function OpenAnyHandles_WinUSB(ByRef found_device As Integer) As Integer

        Dim dev_handle As New Microsoft.Win32.SafeHandles.SafeFileHandle(Nothing, Nothing)
        Dim tmp_dev_info As New devInfo
        Dim PathNames(127) As String

        Dim dev(3) As Device

        On Error GoTo ErrOut

        ' Set first so every failure exit reports 0 devices.
        found_device = 0

        'Close the handles if they are currently open
        Call CloseHandles_WinUSB()

        'Initialize the array
        Call clr_USB_Device_WinUSB()

        Dim PathCnt As Integer = 0

        PathCnt = GUID2DevicePath(PathNames)

        '1台も見つからなかった
        If PathCnt < 1 Then
            OpenAnyHandles_WinUSB = 2
            Exit Function
        End If

        Dim i As Integer = 0
        Dim hitCnt As Integer = 0

        For i = 0 To PathCnt - 1

            If Path2DevHandle(PathNames(i), dev_handle) = 0 Then

                tmp_dev_info.devicepathname = PathNames(i)
                tmp_dev_info.deviceHandle = dev_handle

                If InitializeWinUSBDevice(tmp_dev_info) <> 0 Then
                    CloseHandle_WinUSB(tmp_dev_info)
                Else
                    Dim sno As String = TxRxGetSN(tmp_dev_info)

                    If sno = "" Then
                        '失敗
                        CloseHandle_WinUSB(tmp_dev_info)
                    Else
                        '成功 　見つかった物をプール(dev())
                        dev(hitCnt).USB_DevInfo = tmp_dev_info
                        dev(hitCnt).SerialNo = sno
                        hitCnt += 1
                        ' hitCnt has reached 4, filling dev(0) to dev(3), so further paths are
                        ' ignored.
                        If hitCnt > 3 Then
                            Exit For
                        End If
                    End If
                End If

            End If
        Next

        'シリアル番号で小さい順にソート　（文字列として小さい順　S2 < S11)
        For i = 0 To hitCnt - 2
            ' Exchange sort on the serial string. Strings compare character by character, so "S11"
            ' sorts before "S2". With 0 or 1 hits the outer loop does not run.
            For k As Integer = i + 1 To hitCnt - 1
                If dev(i).SerialNo > dev(k).SerialNo Then
                    Dim tmp As Device = dev(i)
                    dev(i) = dev(k)
                    dev(k) = tmp
                End If
            Next
        Next

        'プールから転送
        Array.Copy(dev, USB_Device, hitCnt)

        ' Only hitCnt entries were copied; slots past them keep what clr_USB_Device_WinUSB left.
        ' With no hits the call fails with currentDevIndex still -1.
        If hitCnt < 1 Then
            OpenAnyHandles_WinUSB = 3
            Exit Function
        End If

        found_device = hitCnt
        number_of_ISP310 = found_device

        OpenAnyHandles_WinUSB = 0


        ' The unit with the lowest serial becomes current.
        currentDevIndex = 0

        Exit Function

ErrOut:
        MsgBox("OpenAnyHandles_WinUSB " & _
               "ErrNo:" & Err.Number & ", " & Err.Description)

        OpenAnyHandles_WinUSB = 10

    End Function

    ''' <summary>
    ''' Reopens the unit whose serial equals device.SerialNo. It closes all handles and enumerates
    ''' paths. It then opens, initializes, queries and closes the first path once, ignoring every
    ''' result. The search opens each path with the given timeout and keeps the first whose serial
    ''' matches, storing its info in device. Returns 0 with number_of_ISP310 set to 1, or 2 when no
    ''' path exists or none matches. There is no error handler, so run-time errors reach the caller.
    ''' </summary>
    Public Function OpenHandle_WinUSB(ByRef device As Device, ByVal timeout As UInteger) As Integer

        Dim dev_handle As New Microsoft.Win32.SafeHandles.SafeFileHandle(Nothing, Nothing)
        Dim dev_info As New devInfo
        Dim PathNames(127) As String

        Dim PathCnt As Integer = 0

        'Close the handles if they are currently open
        Call CloseHandles_WinUSB()

        PathCnt = GUID2DevicePath(PathNames)

        '1台も見つからなかった
        If PathCnt < 1 Then
            Return 2
        End If

        Path2DevHandle(PathNames(0), dev_handle)

        dev_info.devicepathname = PathNames(0)
        dev_info.deviceHandle = dev_handle

        InitializeWinUSBDevice(dev_info)
        TxRxGetSN(dev_info)
        CloseHandle_WinUSB(dev_info)

        '探す
        Dim i As Integer = 0
        Dim hitCnt As Integer = 0

        For i = 0 To PathCnt - 1
            If Path2DevHandle(PathNames(i), dev_handle) = 0 Then
                dev_info.devicepathname = PathNames(i)
                dev_info.deviceHandle = dev_handle

                Dim ret As Integer = InitializeWinUSBDevice(dev_info, timeout)

                If ret <> 0 Then
                    CloseHandle_WinUSB(dev_info)
                    Continue For
                End If

                Dim sno As String = TxRxGetSN(dev_info)

                ' SerialNo was stored from TxRxGetSN, so both sides of the comparison have the
                ' same 9-character form.
                If sno <> device.SerialNo Then
                    CloseHandle_WinUSB(dev_info)
                    Continue For
                End If

                device.USB_DevInfo = dev_info
                hitCnt += 1
                Exit For

            End If
        Next

        If hitCnt < 1 Then '1台も見つからなかった
            Return 2
        End If

        number_of_ISP310 = 1
        Return 0

    End Function

    '-------------------------------------------------------
    '
    'WinUSB Command functions
    '
    '-------------------------------------------------------

    Public Function USB_cmd_WinUSB(ByVal dev_info As devInfo, ByVal cmd As Byte) As Integer

        ' Acts only on &HC0: sends it from usb_TxBufCmd and reads 8 reply bytes into usb_RxBufCmd.
        ' Returns 1 when sending fails and 2 when reading fails, closing every handle first when
        ' the read code is 1. Any other cmd does nothing and returns 0.
        Dim bytes_transferred As Integer

        Select Case cmd

            Case &HC0
                'Seq Command - Get SeriarNo

                'Send the usb command
                usb_TxBufCmd(0) = cmd
                usb_TxBufCmd(1) = 0
                usb_TxBufCmd(1) = 0
                usb_TxBufCmd(1) = 0


                If Usb_tx_cmd_WinUSB(dev_info, usb_TxBufCmd, 4) > 0 Then
                    USB_cmd_WinUSB = 1
                    Exit Function
                End If

                'Read 8 bytes of data from the target
                Select Case Usb_RxBulk_WinUSB(dev_info, dev_info.cmd_InPipe, usb_RxBufCmd, 8, bytes_transferred)

                    Case 0

                    Case 1
                        CloseHandles_WinUSB()
                        MsgBox("USB rx Err")
                        USB_cmd_WinUSB = 2
                        Exit Function
                    Case Else
                        MsgBox("USB rx Err")
                        USB_cmd_WinUSB = 2
                        Exit Function

                End Select

            Case Else
                'NOP

        End Select

        USB_cmd_WinUSB = 0

    End Function

    'Initializes the array of Device structs to empty.
    Public Function clr_USB_Device_WinUSB() As Integer
        'Clear the USB_Device array return status
        Dim device_number As Byte

        ' Only USB_DevInfo is replaced; other Device fields such as SerialNo keep their values.
        ' currentDevIndex becomes -1 on both paths, so no slot is current until an open succeeds.
        ' Returns 0, or 1 with a message box on a run-time error.
        On Error GoTo ErrOut

        For device_number = 0 To 3
            USB_Device(device_number).USB_DevInfo = New devInfo
        Next

        currentDevIndex = -1

        Return 0

ErrOut:
        'Clear the array return status
        currentDevIndex = -1
        MsgBox("clr_USB_Device_64 " & _
               "ErrNo:" & Err.Number & ", " & Err.Description)

        Return 1

    End Function

    'TRANSPARENT COMMAND
    'error 0 = sucsess
    Public Function Usb_tx_cmd_WinUSB(ByRef dev_info As devInfo, ByRef buf() As Byte, ByRef cnt As Integer) As Integer


        ' Sends cnt bytes of buf on the device's command OUT pipe. Returns 0 only when
        ' SendViaBulkTransfer returns 0. Any other result falls through to the label, like a
        ' run-time error, and returns 1.
        On Error GoTo ErrUsb_tx_cmd

        If myWinUSBDevice.SendViaBulkTransfer(dev_info, dev_info.cmd_OutPipe, buf, cnt) = 0 Then
            Return 0
        End If

ErrUsb_tx_cmd:
        Return 1

    End Function

    'Sends a bulk in data request.
    Public Function Usb_RxBulk_WinUSB(ByRef dev_info As devInfo, ByVal Pipe As Byte, ByVal buf() As Byte, ByVal cnt As Integer, ByRef bytesRead As Integer) As Integer

        ' Returns ReadViaBulkTransfer's own code, which every caller here treats as success only
        ' when it is 0, or 10 on a run-time error. buf is an array reference, so the data reaches
        ' the caller's array even though it is passed ByVal.
        On Error GoTo ErrOut

        Return myWinUSBDevice.ReadViaBulkTransfer(dev_info, Pipe, cnt, buf, bytesRead)

ErrOut:

        Return 10

    End Function


    ''' <summary>
    ''' Reads a 4-byte reply from the current slot. ACK with status 0 returns 0. Status 1 and EFL
    ''' give 2, 2 gives 3, 3 gives 4, 4 gives 5, 5 gives 6, and any other status gives 4; a first
    ''' byte other than ACK also gives 4. Every path except success and a failed read (1) closes all
    ''' handles, and some also show a message.
    ''' </summary>
    Public Function RespRcvs() As Integer
        Dim resp As Short

        If Usb_RxBulk_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, USB_Device(currentDevIndex).USB_DevInfo.cmd_InPipe, gbRxbuf, 4, resp) <> 0 Then
            RespRcvs = 1
            Exit Function
        End If

        If gbRxbuf(0) = ACK Then
            If gbRxbuf(1) = 0 Then
                RespRcvs = 0
            ElseIf gbRxbuf(1) = 1 Then
                CloseHandles_WinUSB()
                ' MsgDisplay matches these literals against resource values at run time. The text
                ' shown depends on which resource entry, if any, holds the same number.
                MsgDisplay(19)
                RespRcvs = 2
                Exit Function
            ElseIf gbRxbuf(1) = EFL Then
                CloseHandles_WinUSB()
                MsgDisplay(38)
                RespRcvs = 2
                Exit Function
            ElseIf gbRxbuf(1) = 2 Then
                CloseHandles_WinUSB()
                MsgDisplay(24)
                RespRcvs = 3
                Exit Function
            ElseIf gbRxbuf(1) = 3 Then
                CloseHandles_WinUSB()
                MsgDisplay(12)
                RespRcvs = 4
                Exit Function
            ElseIf gbRxbuf(1) = 4 Then
                CloseHandles_WinUSB()
                RespRcvs = 5
                Exit Function
            ElseIf gbRxbuf(1) = 5 Then
                CloseHandles_WinUSB()
                RespRcvs = 6
                Exit Function
            Else
                CloseHandles_WinUSB()
                MsgDisplay(23)
                RespRcvs = 4
                Exit Function
            End If
        Else
            CloseHandles_WinUSB()
            MsgDisplay(12)
            RespRcvs = 4
            Exit Function
        End If
    End Function


    ''' <summary>
    ''' Sends a 4-byte frame with resp in byte 0, such as ACK (6), to the current slot. Returns 0 on
    ''' success or 1 on failure.
    ''' </summary>
    Public Function RespSend(ByVal resp As enResp) As Integer
        gbTxbuf(0) = resp
        gbTxbuf(1) = 0
        gbTxbuf(2) = 0
        gbTxbuf(3) = 0
        If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 4) <> 0 Then
            RespSend = 1
            Exit Function
        End If
        RespSend = 0
    End Function


    ''' <summary>
    ''' Tests that sFileName can be opened for reading by opening and closing it with errors
    ''' suppressed. Returns True only when FileOpen raised no error.
    ''' </summary>
    Public Function ChkFile(ByVal sFileName As String) As Boolean
        Dim fileNo As Object

        On Error Resume Next

        fileNo = FreeFile()

        Err.Clear()

        FileOpen(fileNo, sFileName, OpenMode.Input, OpenAccess.Read)

        If (Err.Number <> 0) Then
            Err.Clear()
            FileClose(fileNo)
            ChkFile = False
        Else
            FileClose(fileNo)
            ChkFile = True
        End If
        Exit Function

    End Function

    '------------------------------------------------------
    ' EXEC Path GET
    '------------------------------------------------------
    Public Function sGetMyPath() As String
        ' Directory of the running assembly, with a backslash added only when it does not already
        ' end in one, so callers can append a file name directly.
        Dim sStr As String

        sStr = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)

        If sRight(sStr, 1) <> "\" Then
            sStr = sStr & "\"
        End If

        sGetMyPath = sStr

    End Function

    ''' <summary>
    ''' Returns the last iLength characters, or the whole string when it is shorter: sRight("ABC",
    ''' 5) is "ABC".
    ''' </summary>
    Public Function sRight(ByVal stTarget As String, ByVal iLength As Integer) As String

        '文字列の長さと同じかそれより短い時
        If iLength <= stTarget.Length Then
            sRight = stTarget.Substring(stTarget.Length - iLength)
        Else
            sRight = stTarget
        End If

    End Function

    ''' <summary>
    ''' Returns the first iLength characters, or the whole string when it is shorter: sLeft("ABC",
    ''' 2) is "AB" and sLeft("AB", 3) is "AB".
    ''' </summary>
    Public Function sLeft(ByVal stTarget As String, ByVal iLength As Integer) As String

        '文字列の長さと同じかそれより短い時
        If iLength <= stTarget.Length Then
            sLeft = stTarget.Substring(0, iLength)
        Else
            sLeft = stTarget
        End If

    End Function

    ''' <summary>
    ''' Shows an open dialog that starts in sInitDir with the data-file filter selected. On OK,
    ''' sFileName gets the chosen path and sInitDir its folder, so the next call starts there. On
    ''' cancel both are left as they were and the result is False.
    ''' </summary>
    Public Function GetFileName(ByRef sFileName As String, ByRef sInitDir As String) As Boolean

        Dim ofd As New System.Windows.Forms.OpenFileDialog

        ofd.InitialDirectory = sInitDir

        ofd.Filter = "S-format(*.mot;*.s;*.srec)、Intel HEX(*.hex)、MHXFile(*.mhx)、SSCG(*.txt)|*.mot;*.s;*.srec;*.hex;*.mhx;*.txt|ALL(*.*)|*.*"

        ofd.FilterIndex = 1

        ofd.RestoreDirectory = True

        If ofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            sFileName = ofd.FileName

            sInitDir = System.IO.Path.GetDirectoryName(sFileName)

            GetFileName = True

        Else
            GetFileName = False

        End If

    End Function

    ''' <summary>
    ''' Works like GetFileName but offers only .bin files.
    ''' </summary>
    Public Function GetFileName_bin(ByRef sFileName As String, ByRef sInitDir As String) As Boolean
        Dim ofd As New System.Windows.Forms.OpenFileDialog

        ofd.InitialDirectory = sInitDir

        ofd.Filter = "bin(*.bin)|*.bin"

        ofd.FilterIndex = 1

        ofd.RestoreDirectory = True

        If ofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            sFileName = ofd.FileName

            sInitDir = System.IO.Path.GetDirectoryName(sFileName)

            GetFileName_bin = True

        Else
            GetFileName_bin = False

        End If


    End Function
#Region "Instance Variables and Routines - Common"
    Public gboolDo As Boolean                             ' Doing
    ''' <summary>
    ''' Checks the security byte gbDataBuf(1) against the security options and returns True when the
    ''' user cancels, which tells the caller to stop. Kinds FM3_NOR, FM4, FM0P, SPIFlash and
    ''' SPIFlash3 skip the check. With gSecuFlg set, a value of 1 only informs, while &amp;HFF and
    ''' any other value ask OK or Cancel. gSecuFlg882 only informs for 1 and is ignored while
    ''' gSecuFlg is set. Every other path returns False.
    ''' </summary>
    Public Function SecuProc() As Boolean
        Select Case DAT(infoCPU.IndexCPU).Ispkind
            Case CPU_KIND_FM3_NOR, CPU_KIND_FM4, CPU_KIND_FM0P, CPU_KIND_SPIFlash, CPU_KIND_SPIFlash3
                Exit Select
            Case Else
                If gSecuFlg Then
                    Select Case gbDataBuf(1)
                        Case 1
                            MsgBox("Security bit was detected in the data.")
                        Case &HFF
                            If MsgBox("The security check box is turning on. May I change data?", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                                SecuProc = True
                                Exit Function
                            End If
                        Case Else
                            If MsgBox("Normal data was detected in the security area. The security check box is turning on. " & _
                                      "May I change data?", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                                SecuProc = True
                                Exit Function
                            End If
                    End Select

                ElseIf gSecuFlg882 Then
                    Select Case gbDataBuf(1)
                        Case 1
                            MsgBox("Security bit was detected in the data.")
                        Case Else
                    End Select


                End If
        End Select
        '
        SecuProc = False

    End Function

    ''' <summary>
    ''' For CPU_SERIES_FUJITSU with kind FJT_NOR and gSecuFlg set, writes 1 into gbDataBuf(1), the
    ''' byte SecuProc inspects. Kinds 21 to 26 and all other series leave the buffer alone.
    ''' </summary>
    Public Sub overWriteSecurity()
        If CpuSeries = CPU_SERIES_FUJITSU Then
            Select Case DAT(infoCPU.IndexCPU).Ispkind
                Case CPU_KIND_FJT_NOR
                    If gSecuFlg Then
                        gbDataBuf(1) = 1
                    End If
                Case 21, 22, 23, 24, 25, 26
                Case Else
            End Select
        End If
    End Sub



    ''' <summary>
    ''' Sent in byte 33+P of the TransData_P2 block for CPU_SERIES_uPD.
    ''' </summary>
    Public gbBOT As Byte
    ''' <summary>
    ''' 16-bit values that TransData_P2 sends for CPU_SERIES_uPD.
    ''' </summary>
    Public gbFswStart As Short, gbFswEnd As Short ' FSW

    ''' <summary>
    ''' Sent in bytes 34 to 37+P for CPU_SERIES_uPD in place of start_adr.
    ''' </summary>
    Public gbResetVect As Long

    ''' <summary>
    ''' gbSecurityTS is bit 0 of byte 31+P for TX03 and byte 33+P for Lapis; gbSecurityTXZ is bit 1
    ''' of byte 31+P for TX03.
    ''' </summary>
    Public gbSecurityTS As Integer
    Public gbSecurityTXZ As Integer

    Public gbSecurityPANA As Integer

    ''' <summary>
    ''' Split into four bytes that TransData_P2 sends for CPU_SERIES_PANA.
    ''' </summary>
    Public glProtectData As Integer

    Public gHTMcode As Integer

    ''' <summary>
    ''' For CPU_SERIES_ML74xx, gProtectUse goes to byte 30+P and gProtectSet to bytes 34 to 37+P.
    ''' </summary>
    Public gProtectUse As Integer
    Public gProtectSet As Long

    ''' <summary>
    ''' When 1, the ML74xx branches load and count from offsetDATA instead of offsetROM, with
    ''' g2BankOffset as the other end; see DatCnt and file2Buffer.
    ''' </summary>
    Public g2BankMode As Integer
    Public g2BankOffset As Long

    Public gbProtectPAC As Integer


    Public SD_PAGE_NUM As Integer

    ''' <summary>
    ''' 128 option bytes filled by refleshGOptionBytes and copied to gbDataBuf(&amp;H80) for
    ''' CPU_SERIES_ST.
    ''' </summary>
    Public gOptionBytes(127) As Byte
    ''' <summary>
    ''' Runs the overload and discards the sum it returns.
    ''' </summary>
    Public Sub overWriteOptionBytes()
        Dim sum As Integer
        overWriteOptionBytes(sum)
    End Sub
    ''' <summary>
    ''' Writes the configuration area at the front of gbDataBuf for the current series and, for some
    ''' kinds, returns the block's sum through sum. bufferOffset reports &amp;H100 for these kinds,
    ''' and file2Buffer loads the file data of kinds such as nec_FlowE, RL78_ProtC, NV_M4xx, RA and
    ''' RA_M33 from gbDataBuf(256). Series not listed, and kinds not listed within a series, leave
    ''' both the buffer and sum unchanged.
    ''' </summary>
    Public Sub overWriteOptionBytes(ByRef sum As UInt32)
        Select Case CpuSeries
            Case CPU_SERIES_ST
                ' gOptionBytes is 128 bytes, so this fills gbDataBuf(&H80) to gbDataBuf(&HFF).
                Array.Copy(gOptionBytes, 0, gbDataBuf, &H80, gOptionBytes.Length)
            Case CPU_SERIES_uPD
                Select Case DAT(infoCPU.IndexCPU).Ispkind
                    Case CPU_KIND_nec_FlowE
                        ' The security ID text is read as hex pairs, in order, into gbDataBuf(0)
                        ' onward. The pair count comes from MaxLength, not from the text length,
                        ' so pairs beyond a short text become 0 through Val("&H").
                        If frmMain.txtSecuIDUP.TextLength <> 0 Then
                            Dim len As Integer = CInt(frmMain.txtSecuIDUP.MaxLength / 2)
                            Dim arr(len - 1) As Byte
                            For i As Integer = 0 To len - 1
                                Dim hex As String = Mid(frmMain.txtSecuIDUP.Text, (i * 2) + 1, 2)
                                arr(i) = CByte(Val("&H" + hex))
                            Next
                            Array.Copy(arr, 0, gbDataBuf, 0, arr.Length)
                        End If
                        ' Option bytes are read from the last hex pair backward. With MaxLength 8,
                        ' i = 0 takes characters 7 and 8 and i = 3 takes characters 1 and 2, so
                        ' the rightmost pair lands at gbDataBuf(&H80).
                        If frmMain.txtOptionBytesUP.TextLength <> 0 Then
                            Dim len As Integer = CInt(frmMain.txtOptionBytesUP.MaxLength / 2)
                            Dim arr(len - 1) As Byte
                            For i As Integer = 0 To len - 1
                                Dim hex As String = Mid(frmMain.txtOptionBytesUP.Text, ((len - i) * 2) - 1, 2)
                                arr(i) = CByte(Val("&H" + hex))
                            Next
                            Array.Copy(arr, 0, gbDataBuf, &H80, arr.Length)
                        End If
                    Case CPU_KIND_RL78_ProtC
                        ' configAddress is never assigned, so it is 0 and the 256-byte block goes
                        ' to gbDataBuf(0). sum reports 256 unused bytes: 255 * &H100 = 65280.
                        Dim configAddress As Long
                        Array.Copy((New RL78ProtCConfigClass).data, 0, gbDataBuf, configAddress, &H100)
                        sum = curtUnusedByte * &H100
                    Case Else
                End Select
            Case CPU_SERIES_RV40F
                ' The block starts at offsetDATA - offsetROM when offsetROM is set, for example
                ' &H800 for &H100800 and &H100000, and at 0 otherwise. It is prefilled with
                ' curtUnusedByte, so when chkRXv2Cfg is off for CPU_KIND_RXv2 the block stays all
                ' unused bytes.
                Dim confAdr As Long = 0
                If DAT(infoCPU.IndexCPU).offsetROM <> 0 Then
                    confAdr = DAT(infoCPU.IndexCPU).offsetDATA - DAT(infoCPU.IndexCPU).offsetROM
                Else
                    confAdr = 0
                End If
                'init 256byte by curtUnusedByte.
                ClrBuf(gbDataBuf(confAdr), &H100, curtUnusedByte)
                Try
                    If DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_RXv2 Then
                        If frmMain.MainForm.chkRXv2Cfg.Checked Then
                            Dim conf As New RXv2ConfigClass
                            Array.Copy(conf.data, 0, gbDataBuf, confAdr, &H100)
                            '
                            If confAdr = 0 Then
                                sum = curtUnusedByte * &H100
                            Else
                                sum = conf.sum
                            End If
                        Else
                            sum = curtUnusedByte * &H100
                        End If
                    Else
                        Array.Copy((New RH850ConfigClass).data, 0, gbDataBuf, confAdr, &H100)
                        sum = curtUnusedByte * &H100
                    End If
                Catch ex As Exception
                    ' Any exception from the config classes is raised again as one fixed error
                    ' number, so callers see that number and not the original exception.
                    Err.Raise(-2147220991)
                End Try
            Case CPU_SERIES_Nuvoton
                If DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_NV_M4xx Then
                    '
                    frmMain.NuvotonM4xxConfigData.MeToByteArray(gbDataBuf)
                    '
                Else

                End If
            Case CPU_SERIES_RA

                Select Case DAT(infoCPU.IndexCPU).Ispkind
                    Case CPU_KIND_RA
                        ' As for RL78_ProtC, configAddress stays 0, so the block goes to
                        ' gbDataBuf(0) and sum is 65280.
                        Dim configAddress As Long
                        Array.Copy((New RAConfigClass(DAT(infoCPU.IndexCPU).Fam_Name)).data, 0, _
                                   gbDataBuf, configAddress, _
                                   &H100)
                        sum = curtUnusedByte * &H100
                    Case CPU_KIND_RA_M33
                        Dim configAddress As Long
                        Array.Copy((New RA_M33ConfigClass).data, 0, _
                                   gbDataBuf, configAddress, _
                                   &H100)
                        sum = curtUnusedByte * &H100

                End Select

            Case CPU_SERIES_ACTIVSEMI

            Case Else

        End Select
    End Sub


#End Region

    Public gbSecurFlg As Byte                             ' Security Flag
    Public gbSecurity As Integer
    Public gbWideVoltMode As Integer

    ''' <summary>
    ''' Rebuilds gOptionBytes from the hex text in txtOptionBytes, only while the Config_ST panel is
    ''' visible. All 128 bytes are cleared, then hisuu pairs are parsed: hisuu 3 with text "A0B1C2"
    ''' gives A0h, B1h and C2h. hisuu must be 0 to 128, because CByte stops at 255 and the array has
    ''' 128 elements. Pairs beyond the text become 0.
    ''' </summary>
    Public Sub refleshGOptionBytes()
        If frmMain.Config_ST.Visible = False Then Exit Sub
        Dim tmpstr As String
        Dim i As Integer
        For i = 0 To 127
            gOptionBytes(i) = 0
        Next
        For i = 0 To CByte(DAT(infoCPU.IndexCPU).hisuu) - 1
            tmpstr = Mid$(frmMain.txtOptionBytes.Text, i * 2 + 1, 2)
            gOptionBytes(i) = CByte(Val("&H" & tmpstr))
        Next i
    End Sub

    ''' <summary>
    ''' Reads a comma-separated setup file and packs its numbers into buf(0) to buf(7), returning 0
    ''' with endadr 7. Every line is split, but only the values and field count of the last line
    ''' remain. That line must have exactly 17 fields, or a message is shown and 3 is returned. cpu,
    ''' lineno, size and offset are not used.
    ''' </summary>
    Public Function SSCG_data_make(ByVal buf As Byte(), ByVal filename As String, ByRef endadr As Integer, ByVal cpu As Short, ByRef lineno As Integer, ByVal size As Integer, ByVal offset As Integer) As Integer

        Dim fileNo As Integer
        Dim readStr As String
        Dim ssp() As String
        Dim SPBUF(64) As Integer
        Dim ret As Integer
        Dim i As Integer

        On Error Resume Next

        fileNo = FreeFile()
        FileOpen(fileNo, filename, OpenMode.Input, OpenAccess.Read)

        '
        Do While EOF(fileNo) = False

            'Read a line
            readStr = LineInput(fileNo)

            ssp = readStr.Split(",")

            ret = UBound(ssp) - LBound(ssp) + 1
            For i = 1 To ret
                ' Field k goes to SPBUF(k), so SPBUF(1) to SPBUF(17) hold the values and SPBUF(0)
                ' is unused.
                SPBUF(i) = CInt(Val(ssp(i - 1)))
            Next i

        Loop

        FileClose(fileNo)

        ' Check number of reading.
        If ret <> 17 Then  '"Data Error"
            MsgBox("""setup_data"" FILE ERROR")
            SSCG_data_make = 3
            Exit Function
        End If

        ' initialize work array
        For i = 0 To 7
            buf(i) = 0
        Next i

        ' Each field is shifted into place and masked to its bits. In buf(7), SPBUF(17) * 16 And
        ' 112 fills bits 4 to 6 and SPBUF(16) And 15 fills bits 0 to 3, so values 3 and 5 give
        ' &H35. Fields 8, 6, 5 and 3 span two bytes; for field 8, buf(4) bits 5 to 7 take its low
        ' 3 bits and buf(5) bits 0 and 1 take the next 2.
        buf(7) = buf(7) Or 0
        buf(7) = buf(7) Or (Int(SPBUF(17) * 16) And 112)
        buf(7) = buf(7) Or (Int(SPBUF(16)) And 15)

        buf(6) = buf(6) Or (Int(SPBUF(15) * 32) And 224)
        buf(6) = buf(6) Or (Int(SPBUF(14) * 2) And 30)
        buf(6) = buf(6) Or (Int(SPBUF(13)) And 1)

        buf(5) = buf(5) Or (Int(SPBUF(12) * 128) And 128)
        buf(5) = buf(5) Or (Int(SPBUF(11) * 64) And 64)
        buf(5) = buf(5) Or (Int(SPBUF(10) * 32) And 32)
        buf(5) = buf(5) Or (Int(SPBUF(9) * 4) And 28)
        buf(5) = buf(5) Or (Int(SPBUF(8) / 8) And 3)

        buf(4) = buf(4) Or (Int(SPBUF(8) * 32) And 224)
        buf(4) = buf(4) Or (Int(SPBUF(7) * 2) And 30)
        buf(4) = buf(4) Or (Int(SPBUF(6) / 4) And 1)

        buf(3) = buf(3) Or (Int(SPBUF(6) * 64) And 192)
        buf(3) = buf(3) Or (Int(SPBUF(5) / 2) And 63)

        buf(2) = buf(2) Or (Int(SPBUF(5) * 128) And 128)
        buf(2) = buf(2) Or (Int(SPBUF(3) / 16) And 127)

        buf(1) = buf(1) Or (Int(SPBUF(3) * 16) And 240)
        buf(1) = buf(1) Or (Int(SPBUF(4) / 256) And 15)

        buf(0) = buf(0) Or (Int(SPBUF(4)) And 255)

        'Return End Address
        endadr = 7
        SSCG_data_make = 0

    End Function


    ''' <summary>
    ''' Reads space-separated hex tokens from every line into buf(0) onward. It succeeds, with
    ''' endadr 15, only when exactly 16 tokens were found; any other count returns 3 without a
    ''' message. buf(0) to buf(15) are cleared first. Empty tokens from repeated spaces are skipped.
    ''' cpu, lineno, size and offset are not used.
    ''' </summary>
    Public Function SSCG_16byte_data_make(ByVal buf As Byte(), ByVal filename As String, ByRef endadr As Integer, ByVal cpu As Short, ByRef lineno As Integer, ByVal size As Integer, ByVal offset As Integer) As Integer

        Dim fileNo As Integer
        Dim readStr As String
        Dim ssp() As String
        Dim ret As Integer
        Dim ii As Integer
        Dim i As Integer

        On Error Resume Next

        For i = 0 To 15
            buf(i) = 0
        Next i

        ' read file.

        fileNo = FreeFile()
        FileOpen(fileNo, filename, OpenMode.Input, OpenAccess.Read)
        Err.Clear()

        i = 0
        Do While EOF(fileNo) = False

            'Read a line
            readStr = LineInput(fileNo)

            ssp = readStr.Split(" ")

            ret = UBound(ssp) - LBound(ssp)

            For ii = 0 To ret
                If ssp(ii) <> "" Then
                    ' CLng("&H" + token) parses hex, so "1F" stores 31. Errors are skipped, so a
                    ' token that fails to convert still advances i and is counted.
                    buf(i) = CLng("&H" + ssp(ii))
                    i = i + 1
                End If
            Next ii

        Loop

        FileClose(fileNo)

        ' Check number of values read. must be 16
        If i <> 16 Then
            Return 3
        End If

        endadr = 15
        SSCG_16byte_data_make = 0

    End Function

    ''' <summary>
    ''' Converts a table field after trimming it. A "0x" prefix is read as hex and returned as Long,
    ''' all-digit text is returned as Long, and anything else comes back as the trimmed string.
    ''' Examples: "0x1F" gives 31 and " 12 " gives 12, while "H8S" and "-5" come back as strings.
    ''' Callers test the result type to tell the cases apart.
    ''' </summary>
    Public Function Convert0x(ByVal value As String) As Object

        value = Trim(value)

        If Left(value, 2) <> "0x" Then
            Dim sOK As Short = 1
            Dim sInt As Short
            For sInt = 0 To Len(value) - 1
                If Asc(Mid(value, sInt + 1, 1)) < &H30 Or Asc(Mid(value, sInt + 1, 1)) > &H39 Then
                    sOK = 0
                End If
            Next sInt
            If sOK = 1 Then
                Convert0x = CLng(value)
            Else
                Convert0x = value
            End If
            Exit Function
        End If
        value = Right(value, Len(value) - 2)
        Convert0x = CLng("&H" + value)
    End Function

    ''' <summary>
    ''' Parses the selected CSV row into DAT(infoCPU.IndexCPU), using the V2 table when flgModeV2 is
    ''' set and V3 otherwise. readdata = 1 makes later calls skip the row. The row needs at least 33
    ''' fields because tmpnum(32) is read. Columns 0, 1 and 6 to 8 are not read here.
    ''' </summary>
    Public Sub GetPageParam()
        Dim tmp0 As Object
        Dim tmpnum() As String

        If flgModeV2 Then
            tmpnum = Split(SplitBuffV2(infoCPU.IndexCPU), ",")
        Else
            tmpnum = Split(SplitBuffV3(infoCPU.IndexCPU), ",")
        End If

        ' Stored raw on every call, even when readdata makes the parse below skip the row.
        pub_NowReadOffset_buff = tmpnum(5)

        With DAT(infoCPU.IndexCPU)
            If .readdata <> 1 Then
                .size = Convert0x(tmpnum(2))                 'Size
                .Lock_flg = Convert0x(tmpnum(3))                 ' Lock flg
                .Div_flg = Convert0x(tmpnum(4))
                tmp0 = Convert0x(tmpnum(5)) ' Offset ROM
                ' Offsets are 32-bit two's complement. "0xFFFFFF00" is 4294967040, above
                ' &H7FFFFFFF, so it becomes -(4294967296 - 4294967040) = -256.
                If tmp0 > &H7FFFFFFF Then
                    tmp0 = (&H100000000L - tmp0)
                    tmp0 = (-&H1 * tmp0)
                End If
                .offsetROM = tmp0
                .Clock = Convert0x(tmpnum(9))
                .BTEnable = Convert0x(Trim(tmpnum(10)))
                .BTDat = Convert0x(Trim(tmpnum(11)))
                .Pgmadr = Convert0x(Trim(tmpnum(12)))
                .PgmLen = Convert0x(Trim(tmpnum(13)))
                .Type = Convert0x(Trim(tmpnum(14)))
                tmp0 = Convert0x(tmpnum(15))
                ' A non-numeric column 15 is a family name mapped to a fixed Loop_Type. A name not
                ' listed leaves Loop_Type as it was.
                If System.Type.GetTypeCode(tmp0.GetType()) = TypeCode.String Then
                    Dim s As String = Trim(tmpnum(15))
                    Select Case s
                        Case "H8S"
                            .Loop_Type = 5
                        Case "SH2"
                            .Loop_Type = 5
                        Case "H85"
                            .Loop_Type = 13
                        Case "H8SX"
                            .Loop_Type = 5
                        Case "SH2A"
                            .Loop_Type = 5
                        Case "H83"
                            .Loop_Type = 8
                        Case "H83H"
                            .Loop_Type = 10
                    End Select
                Else
                    .Loop_Type = tmp0
                End If

                .Pwait_Type = Convert0x(tmpnum(16))
                .H8DF_block = Convert0x(tmpnum(17))
                .H8DF_G = Convert0x(tmpnum(18)) 'H8/DF
                .BaudRate = tmpnum(19)

                .Ispkind = Convert0x(tmpnum(20))
                .MRomPattern = Convert0x(tmpnum(21))
                .dev_code0 = tmpnum(22)
                .dev_code1 = tmpnum(23)
                .dev_code2 = tmpnum(24)
                .dev_code3 = tmpnum(25)
                .mode = Convert0x(tmpnum(26))
                .hisuu = Convert0x(tmpnum(27))
                .teibai0 = Convert0x(tmpnum(28))
                .teibai1 = Convert0x(tmpnum(29))
                .start_adr = Convert0x(Trim(tmpnum(30))) ' DataAdr
                .offsetDATA = Convert0x(Trim(tmpnum(31))) ' Data offsetADR
                .byte_type = Convert0x(tmpnum(32))
                .readdata = 1       ' Read. flg

                DoFlg = 0
            End If
        End With
    End Sub

    '----------------------------------------------------------------
    '
    '   GET BAUDRATE FOR RX REGISTERS
    '
    '----------------------------------------------------------------

    Public Function Get_baudrate() As Long

        ' Chooses a baud rate from the clock in txtClock, in MHz, times the selected ratio, using
        ' a table named by Cpudata.BaudRate. Each table holds pairs of minimum clock in Hz and
        ' rate, highest first, and the first pair whose minimum the clock reaches wins. Example:
        ' "slc008" at 12 MHz and half speed gives 6000000, which fails 8000000 and passes 4000000,
        ' so 9600. Unknown names use b0, and a clock below every minimum returns 2400.
        Dim value As Long
        Dim bx() As Long
        Dim ii As Integer

        Dim b0() As Long = {0, 2400}
        Dim b1() As Long = {4000000, 4800, 2000000, 2400, 0, 1200}
        Dim b2() As Long = {4000000, 9600, 2000000, 4800, 0, 2400}
        Dim b3() As Long = {8000000, 9600, 0, 4800}
        Dim b4() As Long = {8000000, 19200, 0, 4800}
        Dim b5() As Long = {8000000, 9600, 4000000, 4800, 0, 2400}
        Dim b6() As Long = {8000000, 19200, 0, 9600}
        Dim b7() As Long = {8000000, 19200, 4000000, 9600, 0, 4800}
        Dim b8() As Long = {8000000, 19200, 4000000, 9600, 2000000, 4800, 0, 2400}
        Dim b9() As Long = {8000000, 19200, 4000000, 9600, 3000000, 4800, 0, 2400}
        Dim b10() As Long = {8000000, 19200, 5000000, 9600, 0, 4800}
        Dim b11() As Long = {8000000, 19200, 6000000, 9600, 0, 4800}
        Dim b12() As Long = {10000000, 19200, 0, 9600}
        Dim b13() As Long = {16000000, 19200, 0, 9600}
        Dim b14() As Long = {16000000, 19200, 8000000, 9600, 0, 4800}
        Dim b15() As Long = {16000000, 19200, 8000000, 9600, 4000000, 4800, 0, 2400}
        Dim b16() As Long = {20000000, 9600, 6000000, 4800, 0, 2400}
        Dim b17() As Long = {20000000, 19200, 0, 9600}
        Dim b18() As Long = {20000000, 19200, 8000000, 9600, 0, 4800}
        Dim b19() As Long = {24000000, 19200, 8000000, 9600, 0, 4800}
        Dim b20() As Long = {32000000, 19200, 0, 9600}
        Dim b21() As Long = {3000000, 9600, 2000000, 4800, 1000000, 2400}

        Dim r As Single

        'Get the Clock ratio 0:full Speed, 1:half Speed, 2: Quad Speed, 3:1/8 Speed
        r = 1 ' Reset value

        If frmMain._Option2_0.Checked Then
            r = 1
        ElseIf frmMain._Option2_1.Checked Then
            r = 0.5
        ElseIf frmMain._Option2_2.Checked Then
            r = 0.25
        ElseIf frmMain._Option2_3.Checked Then
            r = 0.125
        End If

        ' Val reads the leading number of the text, so "12" and "12MHz" both give 12000000 Hz at
        ' full speed.
        value = Val(frmMain.txtClock.Text) * 1000000 * r

        Select Case DAT(infoCPU.IndexCPU).BaudRate
            Case "slc001"
                bx = b1
            Case "slc002"
                bx = b2
            Case "slc003"
                bx = b3
            Case "slc004"
                bx = b4
            Case "slc005"
                bx = b5
            Case "slc006"
                bx = b6
            Case "slc007"
                bx = b7
            Case "slc008"
                bx = b8
            Case "slc009"
                bx = b9
            Case "slc010"
                bx = b10
            Case "slc011"
                bx = b11
            Case "slc012"
                bx = b12
            Case "slc013"
                bx = b13
            Case "slc014"
                bx = b14
            Case "slc015"
                bx = b15
            Case "slc016"
                bx = b16
            Case "slc017"
                bx = b17
            Case "slc018"
                bx = b18
            Case "slc019"
                bx = b19
            Case "slc020"
                bx = b20
            Case "slc021"
                bx = b21
            Case Else
                bx = b0
        End Select


        ' Step 2 walks the minimum entries, and bx(ii + 1) is the rate paired with each.
        For ii = 0 To UBound(bx) Step 2
            If value >= bx(ii) Then
                Return bx(ii + 1)
            End If
        Next

        Return b0(1)

    End Function

    '----------------------------------------------------------------
    '
    '   COUNT NUMBER OF DATA BLOCK
    '
    '----------------------------------------------------------------

    Public Function DatCnt() As Long
        ' Returns offsetDATA - offsetROM for the series listed. TransData_P1 subtracts the result
        ' from endblk to get the program transfer size. For the first group a zero offsetROM gives
        ' 0; Lapis, uPD and any unhandled series give 0. Example: offsetDATA &H100800 and
        ' offsetROM &H100000 give &H800.
        If CpuSeries = CPU_SERIES_H8_SH_SX Or _
        CpuSeries = CPU_SERIES_M16_R8C Or _
        CpuSeries = CPU_SERIES_RX Or _
        CpuSeries = CPU_SERIES_RV40F Or _
        CpuSeries = CPU_SERIES_PANA Or _
        CpuSeries = CPU_SERIES_RenesasGenericBOOT Or _
        CpuSeries = CPU_SERIES_RA _
        Then
            If DAT(infoCPU.IndexCPU).offsetROM <> 0 Then
                DatCnt = DAT(infoCPU.IndexCPU).offsetDATA - DAT(infoCPU.IndexCPU).offsetROM
            Else
                DatCnt = 0
            End If
        ElseIf CpuSeries = CPU_SERIES_Lapis Or CpuSeries = CPU_SERIES_uPD Then
            DatCnt = 0
        ElseIf CpuSeries = CPU_SERIES_SPIFlash Then
            DatCnt = DAT(infoCPU.IndexCPU).offsetDATA - DAT(infoCPU.IndexCPU).offsetROM
        ElseIf CpuSeries = CPU_SERIES_IICFlash Then
            DatCnt = DAT(infoCPU.IndexCPU).offsetDATA - DAT(infoCPU.IndexCPU).offsetROM
        ElseIf CpuSeries = CPU_SERIES_ML74xx Then
            ' For ML74xx the count runs from offsetDATA or offsetROM up to g2BankOffset, the same
            ' bank choice file2Buffer makes.
            If g2BankMode = 1 Then
                DatCnt = g2BankOffset - DAT(infoCPU.IndexCPU).offsetDATA
            Else
                DatCnt = g2BankOffset - DAT(infoCPU.IndexCPU).offsetROM
            End If
        ElseIf CpuSeries = CPU_SERIES_Nuvoton Then
            Dim nuv As New FunctionsNuvoton
            Dim s As String
            Select Case DAT(infoCPU.IndexCPU).Ispkind
                Case CPU_KIND_Nuvoton
                    DatCnt = nuv.DFBAToDatCnt(DAT(infoCPU.IndexCPU), 0)
                Case CPU_KIND_NV_M4xx
                    gNuvDFBA = frmMain.NuvotonM4xxConfigData.DFBA
                    DatCnt = nuv.DFBAToDatCnt(DAT(infoCPU.IndexCPU), 0)
                ' Names beginning with "L" count from start_adr - gN8051LDSIZE, the same start
                ' file2Buffer loads those names from.
                Case CPU_KIND_N8051
                    ' Correct nuvoton start address
                    s = sLeft(DAT(infoCPU.IndexCPU).Name_A, 1)
                    Select Case s
                        Case "L"
                            DatCnt = DAT(infoCPU.IndexCPU).offsetDATA - (DAT(infoCPU.IndexCPU).start_adr - gN8051LDSIZE)
                        Case Else
                            DatCnt = DAT(infoCPU.IndexCPU).offsetDATA - DAT(infoCPU.IndexCPU).offsetROM
                    End Select
                ' Other kinds in this series leave the return value at 0.
                Case Else
            End Select
        Else
            DatCnt = 0
        End If
    End Function

    ''' <summary>
    ''' Builds bytes 0 to 63 of the page header in gbTxbuf and always returns 0; nothing is sent
    ''' here. Fields in order: command, gbIFSelect, page number, &amp;H40, freq_l in 4 big-endian
    ''' bytes, 16 bytes of strb, 16 ID bytes, a divider byte, the transfer size endblk - DatCnt() in
    ''' 4 bytes, 2 bytes of Name_A, a 14-byte family name, BTEnable, BTDat and the page format. strb
    ''' needs at least 16 elements. P is not used.
    ''' </summary>
    Public Function TransData_P1(ByVal Command As Byte, ByVal strb() As Byte, ByVal iPageNo As Integer, ByVal freq_l As Integer, ByVal endblk As Integer, ByVal P As Integer) As Integer
        Dim i As Short
        Dim str As String
        Dim ans As Integer
        Dim ID_flg As Boolean
        Dim transferSize As Integer

        gbTxbuf(0) = Command
        gbTxbuf(1) = gbIFSelect
        gbTxbuf(2) = iPageNo
        gbTxbuf(3) = &H40
        ' Big-endian split: 20000000 (&H1312D00) gives 01h, 31h, 2Dh, 00h. freq_l is a ByVal copy
        ' reduced in place.
        gbTxbuf(4) = freq_l \ (256 * 256 * 256)
        freq_l = freq_l Mod (256 * 256 * 256)
        gbTxbuf(5) = freq_l \ (256 * 256)
        freq_l = freq_l Mod (256 * 256)
        gbTxbuf(6) = freq_l \ 256
        gbTxbuf(7) = freq_l Mod 256

        For i = 0 To 15
            gbTxbuf(i + 8) = strb(i)
        Next

        'ID VALUE
        ID_flg = False
        ' For CPU_SERIES_RenesasGenericBOOT with the key-code box unchecked, all 16 ID bytes are
        ' sent as &HFF in place of gbID.
        If CpuSeries = CPU_SERIES_RenesasGenericBOOT Then
            ID_flg = Not frmMain.chkKeyCodeEnable.Checked
        End If


        For i = 0 To 15
            If ID_flg Then
                gbTxbuf(24 + i) = &HFF
            Else
                gbTxbuf(24 + i) = gbID(i)
            End If
        Next

        Select Case CpuSeries
            Case CPU_SERIES_FUJITSU
                gbTxbuf(40) = 1
            Case Else
                gbTxbuf(40) = infoCPU.Pdiv
        End Select

        transferSize = endblk - DatCnt()   ' program transfer size
        ' Example: endblk &H1FFFF with DatCnt 0 gives 00h, 01h, FFh, FFh.
        gbTxbuf(41) = transferSize \ &H1000000
        transferSize = transferSize Mod &H1000000
        gbTxbuf(42) = transferSize \ &H10000
        transferSize = transferSize Mod &H10000
        gbTxbuf(43) = transferSize \ &H100
        gbTxbuf(44) = transferSize Mod &H100

        ' A non-empty Name_A must encode to at least 2 bytes, and only the first 2 are sent. The
        ' family name is padded with spaces and cut to 14 characters, so a short name is sent
        ' space-filled.
        If DAT(infoCPU.IndexCPU).Name_A <> "" Then
            strb = System.Text.Encoding.GetEncoding(932).GetBytes(DAT(infoCPU.IndexCPU).Name_A)
            For i = 0 To 1
                gbTxbuf(45 + i) = strb(i)
            Next
        End If
        '
        str = sLeft(DAT(infoCPU.IndexCPU).Fam_Name & "              ", 14)
        strb = System.Text.Encoding.GetEncoding(932).GetBytes(str)
        For i = 0 To 13
            gbTxbuf(47 + i) = strb(i)
        Next

        gbTxbuf(61) = DAT(infoCPU.IndexCPU).BTEnable
        gbTxbuf(62) = DAT(infoCPU.IndexCPU).BTDat
        If CpuSeries = CPU_SERIES_RenesasGenericBOOT Then
            gbTxbuf(61) = gbEne
            gbTxbuf(62) = gbOut
        End If


        ' This sends PageFormat_V5, not PageFormat_Version, so changing PageFormat_Version does
        ' not change this byte.
        gbTxbuf(63) = PageFormat_V5
        TransData_P1 = 0
    End Function

    ''' <summary>
    ''' Builds the second header block in gbTxbuf from index P, bytes P to 42+P, and always returns
    ''' 0; nothing is sent here. Most fields are 4-byte big-endian values from
    ''' DAT(infoCPU.IndexCPU), replaced per series by globals and form settings. For
    ''' CPU_SERIES_SPIFlash this method writes no byte from 14+P on, and for CPU_SERIES_RV40F none
    ''' from 30+P on; it only constructs SPIFlashPageClass or RV40FPageClass with that index.
    ''' </summary>
    Public Function TransData_P2(ByVal Command As Byte, ByVal strb() As Byte, ByVal iPageNo As Integer, ByVal freq_l As Integer, ByVal endblk As Integer, ByVal P As Integer) As Integer

        Dim SizeCan As Long
        Dim bufx As Long
        Dim bytx As Byte
        Dim flg As Byte
        Dim protectBytes(4) As Integer
        Dim x As Object
        ' Commands 128 and 48 are sent as 129 and 49 in this block; any other command is copied
        ' unchanged.
        If Command = 128 Then
            gbTxbuf(0 + P) = 129
        ElseIf Command = 48 Then
            gbTxbuf(0 + P) = 49
        Else
            gbTxbuf(0 + P) = Command
        End If
        gbTxbuf(1 + P) = &H2B


        ' Size field: the table size, except in CPU_SERIES_Nuvoton, where it comes from
        ' FunctionsNuvoton or gN8051LDSIZE; a kind not listed there sends 0. Example: size &H40000
        ' gives 00h, 04h, 00h, 00h.
        Select Case CpuSeries
            Case CPU_SERIES_Nuvoton
                Dim nuv As New FunctionsNuvoton
                Select Case DAT(infoCPU.IndexCPU).Ispkind
                    Case CPU_KIND_Nuvoton
                        SizeCan = nuv.DFBAToDatNum(DAT(infoCPU.IndexCPU))
                    Case CPU_KIND_NV_M4xx
                        gNuvDFBA = frmMain.NuvotonM4xxConfigData.DFBA
                        SizeCan = nuv.DFBAToDatNum(DAT(infoCPU.IndexCPU))
                    Case CPU_KIND_N8051
                        Dim s As String = sLeft(DAT(infoCPU.IndexCPU).Name_A, 1)
                        Select Case s
                            Case "L"
                                SizeCan = gN8051LDSIZE
                            Case Else
                                SizeCan = DAT(infoCPU.IndexCPU).size - gN8051LDSIZE
                        End Select
                    Case Else
                End Select

            Case Else
                SizeCan = DAT(infoCPU.IndexCPU).size
        End Select
        gbTxbuf(2 + P) = SizeCan \ &H1000000
        SizeCan = SizeCan Mod &H1000000
        gbTxbuf(3 + P) = SizeCan \ &H10000
        SizeCan = SizeCan Mod &H10000
        gbTxbuf(4 + P) = SizeCan \ &H100
        gbTxbuf(5 + P) = SizeCan Mod &H100

        '
        'pgm start_adr
        Select Case CpuSeries
            ' RX sends two 16-bit values here in place of the 32-bit program address.
            Case CPU_SERIES_RX
                gbTxbuf(6 + P) = gbRXFswAdrStart \ &H100
                gbTxbuf(7 + P) = gbRXFswAdrStart Mod &H100
                gbTxbuf(8 + P) = gbRXFswAdrEnd \ &H100
                gbTxbuf(9 + P) = gbRXFswAdrEnd Mod &H100
            Case CPU_SERIES_Nuvoton
                Dim nuv As New FunctionsNuvoton
                Select Case DAT(infoCPU.IndexCPU).Ispkind
                    Case CPU_KIND_Nuvoton
                        bufx = nuv.DFBAToStartAdr(DAT(infoCPU.IndexCPU))
                    Case CPU_KIND_NV_M4xx
                        gNuvDFBA = frmMain.NuvotonM4xxConfigData.DFBA
                        bufx = nuv.DFBAToStartAdr(DAT(infoCPU.IndexCPU))
                    Case CPU_KIND_N8051
                        Dim s As String = sLeft(DAT(infoCPU.IndexCPU).Name_A, 1)
                        Select Case s
                            Case "L"
                                bufx = DAT(infoCPU.IndexCPU).start_adr - gN8051LDSIZE
                            Case Else
                                bufx = DAT(infoCPU.IndexCPU).Pgmadr
                        End Select
                    Case Else
                        'for other series
                End Select

                gbTxbuf(6 + P) = bufx \ &H1000000
                bufx = bufx Mod &H1000000
                gbTxbuf(7 + P) = bufx \ &H10000
                bufx = bufx Mod &H10000
                gbTxbuf(8 + P) = bufx \ &H100
                gbTxbuf(9 + P) = bufx Mod &H100
            Case Else
                'for other series
                bufx = DAT(infoCPU.IndexCPU).Pgmadr
                gbTxbuf(6 + P) = bufx \ &H1000000
                bufx = bufx Mod &H1000000
                gbTxbuf(7 + P) = bufx \ &H10000
                bufx = bufx Mod &H10000
                gbTxbuf(8 + P) = bufx \ &H100
                gbTxbuf(9 + P) = bufx Mod &H100
        End Select

        'sfr to 10-13byte
        Select Case CpuSeries
            Case CPU_SERIES_Lapis
                gbTxbuf(10 + P) = gbID(16)
                gbTxbuf(11 + P) = gbID(17)
                gbTxbuf(12 + P) = gbID(18)
                gbTxbuf(13 + P) = gbID(19)
            Case CPU_SERIES_uPD
                bufx = DAT(infoCPU.IndexCPU).PgmLen
                ' For nec_FlowE, PgmLen is raised by &H40000 when the security ID is enabled and
                ' by &H80000 when option bytes are, so with both on &HC0000 is added.
                If DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_nec_FlowE Then
                    '
                    If gEnSecuIDFlowE Then
                        bufx = bufx + &H40000
                    End If
                    '
                    If gEnOptionBytesFlowE Then
                        bufx = bufx + &H80000
                    End If
                    '
                End If
                gbTxbuf(10 + P) = bufx \ &H1000000
                bufx = bufx Mod &H1000000
                gbTxbuf(11 + P) = bufx \ &H10000
                bufx = bufx Mod &H10000
                gbTxbuf(12 + P) = bufx \ &H100
                gbTxbuf(13 + P) = bufx Mod &H100

            Case Else
                'SProg_pgmDAT_Len
                bufx = DAT(infoCPU.IndexCPU).PgmLen
                gbTxbuf(10 + P) = bufx \ &H1000000
                bufx = bufx Mod &H1000000
                gbTxbuf(11 + P) = bufx \ &H10000
                bufx = bufx Mod &H10000
                gbTxbuf(12 + P) = bufx \ &H100
                gbTxbuf(13 + P) = bufx Mod &H100

        End Select
        '
        If CpuSeries = CPU_SERIES_SPIFlash Then
            Dim sp As New SPIFlashPageClass(14 + P)
        Else
            Select Case CpuSeries
                Case CPU_SERIES_RX
                    gbTxbuf(14 + P) = frmMain.getRXSecuritySetting()
                Case Else
                    gbTxbuf(14 + P) = DAT(infoCPU.IndexCPU).Type
            End Select

            gbTxbuf(15 + P) = DAT(infoCPU.IndexCPU).Loop_Type

            ' Byte 16+P carries the IIC slave address, the SPIFlash NVLB setting, RA or MSP flag
            ' bits, or Pwait_Type for all other series.
            Select Case CpuSeries
                Case CPU_SERIES_IICFlash
                    bytx = frmMain.getSlaveAddress()
                Case CPU_SERIES_SPIFlash
                    bytx = frmMain.MainForm.SPIFlashConfig.ASP.NVLB
                Case CPU_SERIES_RA
                    If DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_RA Then
                        bytx = RAConfig.Flags()
                    Else
                        bytx = RA_M33Config.Flags()
                    End If

                Case CPU_SERIES_MSP
                    bytx = MSPConfig.Flags()
                Case Else
                    bytx = DAT(infoCPU.IndexCPU).Pwait_Type
            End Select


            '
            gbTxbuf(16 + P) = bytx
            '
            Select Case CpuSeries
                Case CPU_SERIES_ST
                    flg = 0
                    If gEnOptionBytes Then
                        flg = flg & 1
                    End If
                Case CPU_SERIES_Nuvoton
                    Select Case DAT(infoCPU.IndexCPU).Ispkind
                        ' Flag bits are chip erase 1, config 2 and XOM settings 4, so all three
                        ' give 7. Other kinds in this series leave flg at its initial 0.
                        Case CPU_KIND_NV_M4xx
                            flg = 0
                            If gEnChipErase Then
                                flg = flg Or 1
                            End If
                            If gEnConfig Then
                                flg = flg Or 2
                            End If
                            If gEnXOMSettings Then
                                flg = flg Or 4
                            End If
                        Case Else
                            'for only NuvotonM4xx
                    End Select
                    '
                Case Else
                    flg = DAT(infoCPU.IndexCPU).H8DF_block
            End Select

            '
            gbTxbuf(17 + P) = flg

            ' Bytes 18 to 21+P carry H8DF_G, cut to its low byte for uPD and raised by offsetDATA
            ' - offsetROM for PANA.
            Select Case CpuSeries
                Case CPU_SERIES_uPD
                    bufx = DAT(infoCPU.IndexCPU).H8DF_G And &HFF
                Case CPU_SERIES_PANA
                    bufx = DAT(infoCPU.IndexCPU).H8DF_G + (DAT(infoCPU.IndexCPU).offsetDATA - DAT(infoCPU.IndexCPU).offsetROM)
                Case Else
                    bufx = DAT(infoCPU.IndexCPU).H8DF_G
            End Select
            gbTxbuf(18 + P) = bufx \ &H1000000
            bufx = bufx Mod &H1000000
            gbTxbuf(19 + P) = bufx \ &H10000
            bufx = bufx Mod &H10000
            gbTxbuf(20 + P) = bufx \ &H100
            gbTxbuf(21 + P) = bufx Mod &H100
            '
            If sLeft(DAT(infoCPU.IndexCPU).BaudRate, 3) = "slc" Then
                bufx = Get_baudrate()  ' get baud rate..
            Else
                bufx = Convert0x(DAT(infoCPU.IndexCPU).BaudRate)
                '16bits max
                If bufx > &HFFFF& Then
                    bufx = &HFFFF&
                End If
            End If
            '
            gbTxbuf(22 + P) = bufx \ &H100
            gbTxbuf(23 + P) = bufx Mod &H100
            ' Ispkind and MRomPattern are single bytes, sent as read from the table.
            gbTxbuf(24 + P) = DAT(infoCPU.IndexCPU).Ispkind
            gbTxbuf(25 + P) = DAT(infoCPU.IndexCPU).MRomPattern

            'H8SX DATA FLASH
            bufx = glProtectData
            ' glProtectData is split high byte first into protectBytes(0) to protectBytes(3). CByte
            ' needs each part in 0 to 255, so a negative glProtectData throws here.
            protectBytes(0) = CByte(bufx \ &H1000000)
            bufx = bufx Mod &H1000000
            protectBytes(1) = CByte(bufx \ &H10000)
            bufx = bufx Mod &H10000
            protectBytes(2) = CByte(bufx \ &H100)
            protectBytes(3) = CByte(bufx Mod &H100)
            ' uPD sends gbFswStart in bytes 26-27 and gbFswEnd in bytes 28-29, high byte first.
            ' PANA fills these four bytes from the glProtectData parts in protectBytes.
            Select Case CpuSeries
                Case CPU_SERIES_uPD
                    gbTxbuf(26 + P) = gbFswStart \ &H100S
                Case CPU_SERIES_PANA
                    gbTxbuf(26 + P) = protectBytes(0)
                Case Else
                    ' dev_code text that is not a number is sent as the character code of its
                    ' first character. A plain decimal number also goes through Asc, which takes
                    ' its first digit's code, so "5" is sent as 53. Only a "0x" value is sent as
                    ' its numeric value, so "0x1A" is sent as 26.
                    x = Convert0x(DAT(infoCPU.IndexCPU).dev_code0)
                    If System.Type.GetTypeCode(x.GetType()) = TypeCode.String Then
                        gbTxbuf(26 + P) = Asc(Trim(x))
                    Else
                        If sLeft(DAT(infoCPU.IndexCPU).dev_code0, 2) <> "0x" Then
                            gbTxbuf(26 + P) = Asc(x)
                        Else
                            gbTxbuf(26 + P) = x
                        End If
                    End If
            End Select

            Select Case CpuSeries
                Case CPU_SERIES_uPD
                    gbTxbuf(27 + P) = gbFswStart Mod &H100S
                Case CPU_SERIES_PANA
                    gbTxbuf(27 + P) = protectBytes(1)
                Case Else
                    x = Convert0x(DAT(infoCPU.IndexCPU).dev_code1)
                    If System.Type.GetTypeCode(x.GetType()) = TypeCode.String Then
                        gbTxbuf(27 + P) = Asc(Trim(x))
                    Else
                        If sLeft(DAT(infoCPU.IndexCPU).dev_code1, 2) <> "0x" Then
                            gbTxbuf(27 + P) = Asc(x)
                        Else
                            gbTxbuf(27 + P) = x
                        End If
                    End If
            End Select
            Select Case CpuSeries
                Case CPU_SERIES_uPD
                    gbTxbuf(28 + P) = gbFswEnd \ &H100S
                Case CPU_SERIES_PANA
                    gbTxbuf(28 + P) = protectBytes(2)
                Case Else
                    x = Convert0x(DAT(infoCPU.IndexCPU).dev_code2)
                    If System.Type.GetTypeCode(x.GetType()) = TypeCode.String Then
                        gbTxbuf(28 + P) = Asc(Trim(x))
                    Else
                        If sLeft(DAT(infoCPU.IndexCPU).dev_code2, 2) <> "0x" Then
                            gbTxbuf(28 + P) = Asc(x)
                        Else
                            gbTxbuf(28 + P) = x
                        End If
                    End If
            End Select

            Select Case CpuSeries
                Case CPU_SERIES_uPD
                    gbTxbuf(29 + P) = gbFswEnd Mod &H100S
                Case CPU_SERIES_PANA
                    gbTxbuf(29 + P) = protectBytes(3)
                Case Else
                    x = Convert0x(DAT(infoCPU.IndexCPU).dev_code3)
                    If System.Type.GetTypeCode(x.GetType()) = TypeCode.String Then
                        gbTxbuf(29 + P) = Asc(Trim(x))
                    Else
                        If sLeft(DAT(infoCPU.IndexCPU).dev_code3, 2) <> "0x" Then
                            gbTxbuf(29 + P) = Asc(x)
                        Else
                            gbTxbuf(29 + P) = x
                        End If
                    End If
            End Select
            '
            If CpuSeries = CPU_SERIES_RX AndAlso (gbEndian And &H80) AndAlso gbEndian = &H81 Then
                Dim bfstr() As String
                ' If big endian, load the data offset address into device code lines
                bfstr = Split(SplitBuff(infoCPU.IndexCPU), ",")
                bufx = Convert0x(Trim(bfstr(31)))
                gbTxbuf(26 + P) = bufx \ &H1000000
                bufx = bufx Mod &H1000000
                gbTxbuf(27 + P) = bufx \ &H10000
                bufx = bufx Mod &H10000
                gbTxbuf(28 + P) = bufx \ &H100
                gbTxbuf(29 + P) = bufx Mod &H100
            End If

            If CpuSeries = CPU_SERIES_RV40F Then
                Dim rv As New RV40FPageClass(30 + P)
            Else
                '
                ' Voltage Mode
                '
                Select Case CpuSeries
                    Case CPU_SERIES_uPD
                        ' uPD sends mode with bit 7 added when gbWideVoltMode is 1, so mode 2
                        ' becomes &H82.
                        gbTxbuf(30 + P) = DAT(infoCPU.IndexCPU).mode
                        If gbWideVoltMode = 1 Then
                            gbTxbuf(30 + P) += &H80
                        End If
                    Case CPU_SERIES_PANA ' Mode, Closing
                        gbTxbuf(30 + P) = gbSecurityPANA
                    Case CPU_SERIES_SPIFlash ' Mode, Closing
                        gbTxbuf(30 + P) = 0
                        If gSecuFlg Then
                            gbTxbuf(30 + P) = 1
                        End If
                    Case CPU_SERIES_ML74xx
                        gbTxbuf(30 + P) = gProtectUse  ' Mode, Closing
                    Case Else
                        gbTxbuf(30 + P) = DAT(infoCPU.IndexCPU).mode ' Mode, Closing
                End Select
                '
                ' Type, Division
                Select Case CpuSeries
                    Case CPU_SERIES_uPD
                        flg = gbSecurFlg
                    Case CPU_SERIES_TX03
                        ' Bit 0 is gbSecurityTS and bit 1 is gbSecurityTXZ. Values other than 0 or
                        ' 1 make the two fields overlap.
                        flg = gbSecurityTS Or (gbSecurityTXZ << 1)
                    Case CPU_SERIES_ACTIVSEMI
                        flg = gbProtectPAC
                    Case CPU_SERIES_FUJITSU
                        If DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_FM4 Then
                            ' For CPU_KIND_FM4, bit 4 of hisuu is replaced by gHTMcode: And &HEF
                            ' clears it, and it is set again only when gHTMcode is 1.
                            flg = DAT(infoCPU.IndexCPU).hisuu And &HEF
                            If gHTMcode = 1 Then
                                flg = flg Or &H10
                            End If
                        Else
                            flg = DAT(infoCPU.IndexCPU).hisuu
                        End If

                    Case Else
                        flg = DAT(infoCPU.IndexCPU).hisuu
                End Select
                gbTxbuf(31 + P) = flg ' hisuu
                '
                Select Case CpuSeries
                    Case CPU_SERIES_uPD
                        gbTxbuf(32 + P) = gbSecurity
                        gbTxbuf(33 + P) = gbBOT

                    Case CPU_SERIES_FUJITSU
                        gbTxbuf(32 + P) = DAT(infoCPU.IndexCPU).teibai0
                        ' For these kinds teibai1 is sent only while gSecuFlg is set, otherwise 0.
                        ' Other FUJITSU kinds always send it.
                        If DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_FM3_NOR Or DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_FM4 Or DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_New8FX Or _
                           DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_FM0P Then
                            If gSecuFlg Then
                                gbTxbuf(33 + P) = DAT(infoCPU.IndexCPU).teibai1
                            Else
                                gbTxbuf(33 + P) = 0
                            End If
                        Else
                            gbTxbuf(33 + P) = DAT(infoCPU.IndexCPU).teibai1
                        End If
                    Case CPU_SERIES_Lapis
                        gbTxbuf(32 + P) = DAT(infoCPU.IndexCPU).teibai0
                        gbTxbuf(33 + P) = gbSecurityTS
                    Case Else
                        gbTxbuf(32 + P) = DAT(infoCPU.IndexCPU).teibai0
                        gbTxbuf(33 + P) = DAT(infoCPU.IndexCPU).teibai1
                End Select
                ' Bytes 34 to 37+P carry gbResetVect for uPD, gProtectSet for ML74xx and start_adr
                ' otherwise.
                Select Case CpuSeries
                    Case CPU_SERIES_uPD
                        bufx = gbResetVect
                    Case CPU_SERIES_ML74xx
                        bufx = gProtectSet
                    Case Else
                        bufx = DAT(infoCPU.IndexCPU).start_adr
                End Select

                '
                gbTxbuf(34 + P) = bufx \ &H1000000
                bufx = bufx Mod &H1000000
                gbTxbuf(35 + P) = bufx \ &H10000
                bufx = bufx Mod &H10000
                gbTxbuf(36 + P) = bufx \ &H100
                gbTxbuf(37 + P) = bufx Mod &H100
                ' Start Adr
                ' Data Adr -----------------------------------------------------
                Select Case CpuSeries
                    Case CPU_SERIES_ML74xx
                        ' offsetROM plus the same bank count DatCnt returns for ML74xx.
                        If g2BankMode = 1 Then
                            bufx = DAT(infoCPU.IndexCPU).offsetROM + (g2BankOffset - DAT(infoCPU.IndexCPU).offsetDATA)
                        Else
                            bufx = DAT(infoCPU.IndexCPU).offsetROM + (g2BankOffset - DAT(infoCPU.IndexCPU).offsetROM)
                        End If
                    Case Else
                        bufx = DAT(infoCPU.IndexCPU).offsetDATA
                        ' A negative offsetDATA is turned back into its unsigned 32-bit form: -256
                        ' becomes &HFFFFFF00, sent as FFh, FFh, FFh, 00h.
                        If bufx < 0 Then
                            bufx = bufx + &H100000000L
                        End If
                End Select
                gbTxbuf(38 + P) = bufx \ &H1000000
                bufx = bufx Mod &H1000000
                gbTxbuf(39 + P) = bufx \ &H10000
                bufx = bufx Mod &H10000
                gbTxbuf(40 + P) = bufx \ &H100
                gbTxbuf(41 + P) = bufx Mod &H100
                gbTxbuf(42 + P) = 0   'Lock Flag
            End If
        End If

        TransData_P2 = 0
    End Function

    ''' <summary>
    ''' Erase unit in bytes for byte_type: 0, 1 and 8 give &amp;H100; 7 gives &amp;H200; 2
    ''' &amp;H400; 3 &amp;H800; 4 &amp;H1000; 5 &amp;H2000; 9 &amp;H4000; 10 &amp;H8000; any other
    ''' value 128. CPU_KIND_STM8 always uses 128, and the three SPIFlash kinds use 128 when
    ''' byte_type is 0.
    ''' </summary>
    Public Function byteType2Unit() As Integer
        'convert to unit eraseing... 
        byteType2Unit = 128
        Select Case DAT(infoCPU.IndexCPU).byte_type
            Case 0, 1, 8
                byteType2Unit = &H100
            Case 2
                byteType2Unit = &H400
            Case 3
                byteType2Unit = &H800
            Case 4
                byteType2Unit = &H1000
            Case 5
                byteType2Unit = &H2000
            Case 7
                byteType2Unit = &H200
            Case 9
                byteType2Unit = &H4000
            Case 10
                byteType2Unit = &H8000
        End Select

        Select Case DAT(infoCPU.IndexCPU).Ispkind
            Case CPU_KIND_STM8
                byteType2Unit = 128
            Case CPU_KIND_SPIFlash, CPU_KIND_SPIFlash2, CPU_KIND_SPIFlash3
                If DAT(infoCPU.IndexCPU).byte_type = 0 Then
                    byteType2Unit = 128
                End If
            Case Else
        End Select
    End Function

    ''' <summary>
    ''' Rounds endadr up to the last byte of the unit that holds it. With unit &amp;H100, endadr
    ''' &amp;H1234 gives &amp;H12FF, while &amp;H12FF already ends a unit and is returned as is.
    ''' byte_type 8 returns size - 1, byte_type 6 uses the fixed regions below, and any other
    ''' byte_type returns 0.
    ''' </summary>
    Public Function unit2Endblk(ByVal unit As Integer, ByVal endadr As Integer) As Integer
        unit2Endblk = 0
        Select Case DAT(infoCPU.IndexCPU).byte_type
            Case 0, 1, 2, 3, 4, 5, 7, 9, 10
                ' Mod gives a nonzero remainder, which If treats as True, when endadr + 1 is not a
                ' multiple of unit.
                If (endadr + 1) Mod unit Then
                    unit2Endblk = Int((endadr + 1) / unit) * unit
                    'So, end adress is within unit.  All data inside unit are erased.
                    unit2Endblk = unit2Endblk + unit - 1

                Else
                    unit2Endblk = endadr
                End If
                '
            Case 8 ' MB96632
                unit2Endblk = (DAT(infoCPU.IndexCPU).size - 1)
                '
            Case 6
                ' byte_type 6 ignores the unit argument and uses three regions: &H7000 blocks
                ' below &H1C000, &H1000 blocks from &H1C000 and &H10000 blocks from &H20000, each
                ' measured from its region start. Example: &H1D234 lies in the middle region;
                ' &H1235 Mod &H1000 is nonzero, so the result is &H1C000 + &H1000 + &HFFF =
                ' &H1DFFF.
                Select Case endadr
                    Case Is < &H1C000
                        unit = &H7000
                        '
                        If (endadr + 1) Mod unit Then
                            unit2Endblk = Int((endadr + 1) / unit) * unit
                            '
                            unit2Endblk = unit2Endblk + (unit - 1)
                        Else
                            unit2Endblk = endadr
                        End If
                        '

                    Case Is < &H20000

                        unit = &H1000
                        '
                        If (endadr - &H1C000 + 1) Mod unit Then
                            unit2Endblk = Int((endadr - &H1C000 + 1) / unit) * unit
                            '
                            unit2Endblk = unit2Endblk + (&H1C000 + unit - 1)
                        Else
                            unit2Endblk = endadr
                        End If
                        '

                    Case Else
                        unit = &H10000
                        '
                        If (endadr - &H20000 + 1) Mod unit Then
                            unit2Endblk = Int((endadr - &H20000 + 1) / unit) * unit

                            unit2Endblk = unit2Endblk + (&H20000 + unit - 1)
                        Else
                            unit2Endblk = endadr
                        End If
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Returns &amp;H100 for CPU_SERIES_ST and CPU_SERIES_RV40F, for kinds nec_FlowE and RL78_ProtC
    ''' in uPD, for NV_M4xx in CPU_SERIES_Nuvoton, and for RA and RA_M33 in RA. Every other pair
    ''' returns 0. These are the series whose configuration block overWriteOptionBytes places at the
    ''' front of gbDataBuf.
    ''' </summary>
    Public Function bufferOffset(ByVal series As Integer, ByVal kind As Byte) As Long
        bufferOffset = 0
        Select Case series
            Case CPU_SERIES_ST
                bufferOffset = &H100
            Case CPU_SERIES_RV40F
                bufferOffset = &H100
            Case CPU_SERIES_uPD
                Select Case kind
                    Case CPU_KIND_nec_FlowE
                        bufferOffset = &H100
                    Case CPU_KIND_RL78_ProtC
                        bufferOffset = &H100

                End Select
            Case CPU_SERIES_Nuvoton
                Select Case kind
                    Case CPU_KIND_NV_M4xx
                        bufferOffset = &H100 'For Protect.
                End Select
            Case CPU_SERIES_RA
                Select Case kind
                    Case CPU_KIND_RA
                        bufferOffset = &H100 ' for Prot..
                    Case CPU_KIND_RA_M33
                        bufferOffset = &H100 ' for Prot..
                End Select
            Case CPU_SERIES_ACTIVSEMI
            Case Else
        End Select
    End Function

    ''' <summary>
    ''' Loads sfilename into gbDataBuf through MakeBuf, or through the SSCG readers for
    ''' CPU_KIND_SCG_NOR, choosing start index, size, offset and page format by Ispkind. It works on
    ''' a copy of DAT(infoCPU.IndexCPU) and writes the copy back at the end, so offsetDATA changes
    ''' made here persist. resp receives the loader's result and endadr its end address. Run-time
    ''' errors are skipped, except that error trapping is switched off around the SSCG readers.
    ''' </summary>
    Public Sub file2Buffer(ByRef resp As Short, ByVal sfilename As String, ByRef endadr As Integer)
        Dim cpuDat As Cpudata = DAT(infoCPU.IndexCPU)

        On Error Resume Next

        With cpuDat

            Select Case .Ispkind
                Case CPU_KIND_FJT_NOR, CPU_KIND_FM3_NOR, CPU_KIND_FM4, CPU_KIND_FM0P
                    ' The FJT_NOR and FM kinds keep offsetDATA as it is and pass a start address
                    ' of 0.
                    resp = MakeBuf(gbDataBuf(0), sfilename, endadr, .byte_type, giLineNo, giSize, giOffset, 0, 1)
                Case CPU_KIND_SCG_NOR 'SSCG
                    On Error GoTo 0
                    ' A name starting "SS" packs 8 bytes and "S2" reads 16. Any other name leaves
                    ' resp as the caller passed it.
                    If Left(.Name_A, 2) = "SS" Then
                        resp = SSCG_data_make(gbDataBuf, sfilename, endadr, infoCPU.IndexCPU, giLineNo, giSize, giOffset)
                    ElseIf Left(.Name_A, 2) = "S2" Then
                        resp = SSCG_16byte_data_make(gbDataBuf, sfilename, endadr, infoCPU.IndexCPU, giLineNo, giSize, giOffset)
                    End If
                    On Error Resume Next
                Case CPU_KIND_RXv2, CPU_KIND_RH850, CPU_KIND_nec_FlowE, CPU_KIND_RL78_ProtC, CPU_KIND_STM8, CPU_KIND_STM_SWD
                    ' offsetDATA is set to offsetROM and handed to MakeBuf ByRef. If it comes back
                    ' below offsetROM, it moves to the last 256 bytes of the area: offsetROM
                    ' &H100000 with size &H40000 gives &H13FF00. The file lands from
                    ' gbDataBuf(256), leaving indices 0 to 255 for the configuration block.
                    .offsetDATA = .offsetROM
                    resp = MakeBuf(gbDataBuf(256), sfilename, endadr, .byte_type, giLineNo, giSize, giOffset, .offsetDATA, 1)
                    If .offsetDATA < .offsetROM Then
                        .offsetDATA = .offsetROM + .size - &H100
                    End If

                ' RA passes a literal 0 as start address, so offsetDATA stays equal to offsetROM
                ' and the check below never moves it.
                Case CPU_KIND_RA, CPU_KIND_RA_M33
                    '
                    .offsetDATA = .offsetROM
                    '
                    resp = MakeBuf(gbDataBuf(256), sfilename, endadr, .byte_type, giLineNo, giSize, giOffset, 0, 1)

                    If .offsetDATA < .offsetROM Then
                        .offsetDATA = .offsetROM + .size - &H100
                    End If

                Case CPU_KIND_Lps_ML74xx

                    ' Bank mode 1 offsets the load by offsetDATA, otherwise by offsetROM, with
                    ' g2BankOffset as start address in both, the same choice DatCnt makes.
                    If g2BankMode = 1 Then
                        'DataBank for series with non-contiguous data
                        resp = MakeBuf(gbDataBuf(0), sfilename, endadr, .byte_type, giLineNo, _
                                       giSize, .offsetDATA, g2BankOffset, 1)
                    Else
                        'non-Bank
                        resp = MakeBuf(gbDataBuf(0), sfilename, endadr, .byte_type, giLineNo, _
                                       giSize, .offsetROM, g2BankOffset, 1)
                    End If

                Case CPU_KIND_SPIFlash2
                    .offsetDATA = .offsetROM
                    ' If the file is less than 128 bytes, fill the unused area with FFh.
                    If .PgmLen < &H80 Then
                        ClrBuf(gbDataBuf(0), &H80, &HFF)
                    End If
                    resp = MakeBuf(gbDataBuf(0), sfilename, endadr, .byte_type, giLineNo, giSize, giOffset, .offsetDATA, 1)
                    If .offsetDATA < .offsetROM Then
                        .offsetDATA = .offsetROM + .size - &H100
                    End If

                Case CPU_KIND_SPIFlash
                    .offsetDATA = .offsetROM
                    ' SPIFlash always loads with page format 1 whatever byte_type says. The RL78,
                    ' TXZ, ML610Q and SPIFlash3 kinds below also use format 1, with start address
                    ' 0.
                    resp = MakeBuf(gbDataBuf(0), sfilename, endadr, 1, giLineNo, giSize, giOffset, .offsetDATA, 1)

                Case CPU_KIND_RL78, CPU_KIND_TXZSWD, CPU_KIND_TXZpSWD, CPU_KIND_Lps_ML610Q, CPU_KIND_SPIFlash3
                    .offsetDATA = .offsetROM
                    resp = MakeBuf(gbDataBuf(0), sfilename, endadr, 1, _
                               giLineNo, giSize, giOffset, 0, 1)

                Case CPU_KIND_Nuvoton
                    ' The first character of Name_A picks the range. "#" loads size - gNuvDFBA
                    ' bytes at offset gNuvDFBA, a space loads gNuvDFBA bytes at giOffset, and any
                    ' other character uses giSize and giOffset. Example: size &H20000 and gNuvDFBA
                    ' &H1F000 give &H1000 bytes from &H1F000 for "#".
                    Select Case Left(.Name_A, 1)
                        Case "#" ' from DFBA
                            resp = MakeBuf(gbDataBuf(0), sfilename, endadr, .byte_type, _
                                           giLineNo, .size - gNuvDFBA, gNuvDFBA, .offsetDATA, 1)
                        Case " "
                            resp = MakeBuf(gbDataBuf(0), sfilename, endadr, .byte_type, _
                                           giLineNo, gNuvDFBA, giOffset, .offsetDATA, 1)
                        Case Else
                            resp = MakeBuf(gbDataBuf(0), sfilename, endadr, .byte_type, _
                                           giLineNo, giSize, giOffset, .offsetDATA, 1)
                    End Select

                Case CPU_KIND_NV_M4xx
                    ' NV_M4xx loads from gbDataBuf(256) and takes gNuvDFBA fresh from the form,
                    ' then picks the range by the same first-character rule as CPU_KIND_Nuvoton. A
                    ' start address that comes back below offsetROM moves to offsetROM + size -
                    ' 256.
                    Dim offset As Integer = 0
                    .offsetDATA = .offsetROM
                    offset = 256
                    gNuvDFBA = frmMain.NuvotonM4xxConfigData.DFBA
                    Select Case Left(.Name_A, 1)
                        Case "#" ' from DFBA
                            resp = MakeBuf(gbDataBuf(offset), sfilename, endadr, .byte_type, _
                                           giLineNo, .size - gNuvDFBA, gNuvDFBA, .offsetDATA, 1)
                        Case " "
                            resp = MakeBuf(gbDataBuf(offset), sfilename, endadr, .byte_type, _
                                           giLineNo, gNuvDFBA, giOffset, .offsetDATA, 1)
                        Case Else
                            resp = MakeBuf(gbDataBuf(offset), sfilename, endadr, .byte_type, _
                                           giLineNo, giSize, giOffset, .offsetDATA, 1)
                    End Select


                    If offset <> 0 Then
                        '
                        If .offsetDATA < .offsetROM Then
                            .offsetDATA = .offsetROM + .size - offset
                        End If
                    End If


                Case CPU_KIND_N8051
                    Select Case Left(.Name_A, 1)
                        Case "L"
                            ' Names starting "L" load gN8051LDSIZE bytes at offset start_adr -
                            ' gN8051LDSIZE. Other names load size - gN8051LDSIZE bytes from
                            ' giOffset.
                            resp = MakeBuf(gbDataBuf(0), sfilename, endadr, .byte_type, _
                                           giLineNo, gN8051LDSIZE, _
                                           .start_adr - gN8051LDSIZE, _
                                           .offsetDATA, 1)

                        Case Else
                            resp = MakeBuf(gbDataBuf(0), sfilename, endadr, .byte_type, _
                                           giLineNo, .size - gN8051LDSIZE, giOffset, .offsetDATA, 1)
                    End Select

                    '
                Case Else ' Other Series / -----------------------------------------------------
                    ' Page format 8 is handed to MakeBuf as 1, while the table entry keeps
                    ' byte_type 8 for the erase helpers.
                    Dim pageFormat As Byte = .byte_type

                    If .byte_type = 8 Then
                        pageFormat = 1
                    End If

                    .offsetDATA = .offsetROM

                    ' A nonzero offsetROM is passed as start address and moved to the last 256
                    ' bytes if MakeBuf returns it lower. A zero offsetROM passes 0.
                    If .offsetROM Then

                        resp = MakeBuf(gbDataBuf(0), sfilename, endadr, pageFormat, giLineNo, _
                        giSize, giOffset, .offsetDATA, 1)

                        If .offsetDATA < .offsetROM Then
                            .offsetDATA = .offsetROM + .size - &H100
                        End If

                    Else
                        resp = MakeBuf(gbDataBuf(0), sfilename, endadr, pageFormat, giLineNo, _
                        giSize, giOffset, 0, 1)

                    End If
            End Select
        End With

        ' Writes the edited copy back; without this the offsetDATA changes above would be lost.
        DAT(infoCPU.IndexCPU) = cpuDat
    End Sub

End Module
