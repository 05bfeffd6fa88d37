''' <summary>
''' Edits four XOM regions, each with an enable flag, a start address, a page count and a debug-mode
''' flag, through four parallel arrays of controls indexed 0 to 3. The constructor builds those
''' arrays and takes a clone of the passed parameters as Param, and Load then copies Param into the
''' controls. After that, control events write edits back into Param by an index taken from the
''' control's name. A separate NuvotonM4xxClass instance, tmpConfig, is exchanged with the controls
''' through MyConfigToDisp and DispToMyConfig and is handed out by CloneConfig.
''' </summary>
Friend Class frmNuvotonM4xxConfig

    ''' <summary>
    ''' Declared WithEvents, so ChangeConfigM4xx runs whenever Param raises ChangeConfigurationM4xx,
    ''' and assigning a new instance moves that subscription to it.
    ''' </summary>
    Friend WithEvents Param As New NuvotonM4xxConfigParameterClass
    ''' <summary>
    ''' The four control arrays are parallel, so element i of each belongs to region i. They stay
    ''' Nothing until InitializeArray runs, and every indexed property fails before then.
    ''' </summary>
    Private CheckBoxXOMEnables As CheckBox()
    Private NumericUpdownStartAddrs As NumericUpDown()
    Private NumericUpdownPageNums As NumericUpDown()
    Private CheckBoxDebugModes As CheckBox()
    ''' <summary>
    ''' Only MyConfigToDisp, DispToMyConfig and CloneConfig touch it, so Load and the control events
    ''' never change it.
    ''' </summary>
    Private tmpConfig As New NuvotonM4xxClass

    ''' <summary>
    ''' Because this property is Default, form(i) reads or writes region i's enable box. Setting a
    ''' new value raises CheckedChanged, which also writes Param.XOMEnables(i).
    ''' </summary>
    Default Property XOMEnables(ByVal index As Integer) As Boolean
        Get
            Return GetXOMEnable(index)
        End Get
        Set(ByVal value As Boolean)
            SetXOMEnable(index, value)
        End Set
    End Property
    Private Function GetXOMEnable(ByVal index As Integer) As Boolean
        Return CheckBoxXOMEnables(index).Checked
    End Function
    Private Sub SetXOMEnable(ByVal index As Integer, ByVal value As Boolean)
        CheckBoxXOMEnables(index).Checked = value
    End Sub

    ''' <summary>
    ''' Writes go through SetXOMStartAddr, so the stored value is clamped and aligned to &amp;H1000.
    ''' Reads return the control value unchanged.
    ''' </summary>
    Property XOMStartAddr(ByVal index As Integer) As UInt32
        Get
            Return GetXOMStartAddr(index)
        End Get
        Set(ByVal value As UInt32)
            SetXOMStartAddr(index, value)
        End Set
    End Property
    Private Function GetXOMStartAddr(ByVal index As Integer) As UInt32
        Return CType(NumericUpdownStartAddrs(index).Value, UInt32)
    End Function
    Private Sub SetXOMStartAddr(ByVal index As Integer, ByVal value As UInt32)
        Try
            Dim addr As UInt32 = value
            ' Clamping comes before aligning. &H50000 becomes &H3F000, &H800 becomes &H1000, and
            ' &H12345 becomes &H12000. Both bounds are multiples of &H1000, so aligning cannot
            ' move the result out of range.
            addr = ValidRange(&H3F000, &H1000, addr)
            addr = ValidBaseAddr(addr)
            ' NumericUpDown.Value throws ArgumentOutOfRangeException outside the control's Minimum
            ' and Maximum, and the Catch passes that on to the caller.
            NumericUpdownStartAddrs(index).Value = addr
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The arguments come as max, then min. A source above max returns max, a source below min
    ''' returns min, and any other value comes back unchanged.
    ''' </summary>
    Private Function ValidRange(max As UInt32, min As UInt32, src As UInt32) As UInt32
        Dim rtn As UInt32 = src
        If (max < rtn) Then
            rtn = max
        End If
        If (min > rtn) Then
            rtn = min
        End If
        Return rtn
    End Function
    Private Function ValidBaseAddr(src As UInt32) As UInt32
        ' The division is floating-point, and Floor drops the fraction. For example, &H1FFF /
        ' &H1000 is about 1.99, which floors to 1 and gives &H1000.
        Return Math.Floor(src / &H1000) * &H1000
    End Function

    ''' <summary>
    ''' Unlike start addresses, page counts reach the control without clamping, so only the
    ''' NumericUpDown's own range limits them.
    ''' </summary>
    Property XOMPageNum(ByVal index As Integer) As UInt32
        Get
            Return GetXOMPageNum(index)
        End Get
        Set(ByVal value As UInt32)
            SetXOMPageNum(index, value)
        End Set
    End Property
    Private Function GetXOMPageNum(ByVal index As Integer) As UInt32
        Return CType(NumericUpdownPageNums(index).Value, UInt32)
    End Function
    Private Sub SetXOMPageNum(ByVal index As Integer, ByVal value As UInt32)
        NumericUpdownPageNums(index).Value = value
    End Sub

    Property XOMDebugMode(ByVal index As Integer) As Boolean
        Get
            Return GetXOMDebugMode(index)
        End Get
        Set(ByVal value As Boolean)
            SetXOMDebugMode(index, value)
        End Set
    End Property
    Private Function GetXOMDebugMode(ByVal index As Integer) As Boolean
        Return CheckBoxDebugModes(index).Checked
    End Function
    Private Sub SetXOMDebugMode(ByVal index As Integer, ByVal value As Boolean)
        CheckBoxDebugModes(index).Checked = value
    End Sub

    Private Sub MyConfigToDisp()

        ' This is fixed to four regions, so the tmpConfig.Disp arrays need at least four entries.
        ' Setting the check boxes here fires their handlers, which copies the flags into Param as
        ' well. Addresses and page counts reach Param only on Leave.
        For i As Integer = 0 To 3
            Me.XOMEnables(i) = Me.tmpConfig.Disp.XOMEnables(i)
            Me.XOMStartAddr(i) = Me.tmpConfig.Disp.XOMBase(i)
            Me.XOMPageNum(i) = Me.tmpConfig.Disp.XOMSize(i)
            Me.XOMDebugMode(i) = Me.tmpConfig.Disp.XOMDBGM(i)
        Next

    End Sub

    Private Sub DispToMyConfig()

        ' This is the reverse of MyConfigToDisp, and it copies values exactly as the controls show
        ' them, with no clamping.
        For i As Integer = 0 To 3
            Me.tmpConfig.Disp.XOMEnables(i) = Me.XOMEnables(i)
            Me.tmpConfig.Disp.XOMBase(i) = Me.XOMStartAddr(i)
            Me.tmpConfig.Disp.XOMSize(i) = Me.XOMPageNum(i)
            Me.tmpConfig.Disp.XOMDBGM(i) = Me.XOMDebugMode(i)
        Next

    End Sub

    ''' <summary>
    ''' InitializeArray must follow InitializeComponent, which creates the controls the arrays refer
    ''' to.
    ''' </summary>
    Sub New(value As NuvotonM4xxConfigParameterClass)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.InitializeArray()
        ' The form works on value.Clone, and assigning the WithEvents field here subscribes
        ' ChangeConfigM4xx to that object.
        Me.Param = value.Clone

    End Sub

    Private Sub InitializeArray()

        Me.CheckBoxXOMEnables = New CheckBox() {Me.CheckBoxXOM0, Me.CheckBoxXOM1, Me.CheckBoxXOM2, Me.CheckBoxXOM3}
        Me.NumericUpdownStartAddrs = New NumericUpDown() {Me.NumericUpDownStartAddr0, Me.NumericUpDownStartAddr1, Me.NumericUpDownStartAddr2, Me.NumericUpDownStartAddr3}
        Me.NumericUpdownPageNums = New NumericUpDown() {Me.NumericUpDownPage0, Me.NumericUpDownPage1, Me.NumericUpDownPage2, Me.NumericUpDownPage3}
        Me.CheckBoxDebugModes = New CheckBox() {Me.CheckBoxDebugMode0, Me.CheckBoxDebugMode1, Me.CheckBoxDebugMode2, Me.CheckBoxDebugMode3}

    End Sub

    ''' <summary>
    ''' Returns the tmpConfig instance itself, not a copy, so later writes by DispToMyConfig are
    ''' visible to the caller.
    ''' </summary>
    Function CloneConfig() As NuvotonM4xxClass

        Return Me.tmpConfig

    End Function

    Private Sub frmNuvotonM4xxConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' ChangeConfigM4xx runs first. Then SetInit fills the controls, and any check box that
        ' changes writes its value straight back into Param.
        Me.ChangeConfigM4xx()   ' Update
        Me.SetInit()            ' Initial Param Set
        Return

    End Sub

    Private Sub SetInit()
        ' This bypasses the XOMStartAddr setter, so Param.XOMBase is shown without clamping or
        ' alignment. A value outside a NumericUpDown's range throws during Load.
        For i As Integer = 0 To UBound(Me.CheckBoxXOMEnables)
            Me.CheckBoxXOMEnables(i).Checked = Me.Param.XOMEnables(i)
        Next
        For i As Integer = 0 To UBound(Me.NumericUpdownStartAddrs)
            Me.NumericUpdownStartAddrs(i).Value = Me.Param.XOMBase(i)
        Next
        For i As Integer = 0 To UBound(Me.NumericUpdownPageNums)
            Me.NumericUpdownPageNums(i).Value = Me.Param.XOMSize(i)
        Next
        For i As Integer = 0 To UBound(Me.CheckBoxDebugModes)
            Me.CheckBoxDebugModes(i).Checked = Me.Param.XOMDBGM(i)
        Next
        Return

    End Sub

    Private Sub TextBoxBaseAddr_KeyPress(sender As Object, e As KeyPressEventArgs)

        ' Key filtering is left to frmMain.HexTextBox_KeyPress.
        frmMain.HexTextBox_KeyPress(sender, e)
        Return

    End Sub

    Private Sub TextBoxBaseAddr_Leave(sender As Object, e As EventArgs)

        ' TryCast yields Nothing for a sender that is not a TextBox, and TextFormatter then does
        ' nothing.
        Dim tb As TextBox = TryCast(sender, TextBox)
        TextFormatter(tb)
        Return

    End Sub

    Private Sub TextFormatter(textbox As TextBox, Optional ByRef len As Integer = 8)

        If ((textbox Is Nothing) = False) Then
            If (TypeOf (textbox) Is TextBox) Then
                ' The text is uppercased, 32 zeros are put in front, and the result goes to sRight
                ' with len. With the default len of 8, input "ab" is passed as 32 zeros followed
                ' by "AB".
                textbox.Text = sRight("00000000000000000000000000000000" & UCase(textbox.Text), len)
            End If
        End If
        Return

    End Sub

    ''' <summary>
    ''' Runs on Load and whenever Param raises ChangeConfigurationM4xx. ChangeConfigForm returns
    ''' without changing anything.
    ''' </summary>
    Private Sub ChangeConfigM4xx() Handles Param.ChangeConfigurationM4xx

        Me.ChangeConfigForm()

        Return

    End Sub

    Private Sub ChangeConfigForm()

        Return

    End Sub

    Private Sub SecuKeyReflector(tbox As TextBox)

        Dim n As Integer

        ' Any name not listed leaves n at its default of 0, so that box writes key 0.
        Select Case tbox.Name
            Case "TextBoxKey0" : n = 0
            Case "TextBoxKey1" : n = 1
            Case "TextBoxKey2" : n = 2
        End Select

        SecuKeyReflectorSub(n, tbox.Text)
        Return

    End Sub

    Private Sub SecuKeyReflectorSub(ByVal number As Integer, str As String)

        ' Only text of exactly eight characters is parsed, as hex, so "0000001F" stores 31. Other
        ' lengths are ignored silently. Eight non-hex characters show the message and leave the
        ' key unassigned.
        If (str.Length = 8) Then
            Try
                Me.Param.SecurityKeys(number) = Convert.ToUInt32(str, 16)
            Catch ex As Exception
                MessageBox.Show("Input string is invalid.")
            End Try
        End If

        Return

    End Sub

    ''' <summary>
    ''' One handler serves all four enable boxes. It fires on every Checked change, including those
    ''' made by SetInit and MyConfigToDisp.
    ''' </summary>
    Private Sub CheckBoxXOM_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxXOM0.CheckedChanged, CheckBoxXOM1.CheckedChanged, CheckBoxXOM2.CheckedChanged, CheckBoxXOM3.CheckedChanged

        XOMEnabledReflector(TryCast(sender, CheckBox))

    End Sub
    Private Sub XOMEnabledReflector(chk As CheckBox)

        Dim n As Integer

        ' An unlisted name leaves n at 0.
        Select Case chk.Name
            Case "CheckBoxXOM0" : n = 0
            Case "CheckBoxXOM1" : n = 1
            Case "CheckBoxXOM2" : n = 2
            Case "CheckBoxXOM3" : n = 3
        End Select

        XOMEnabledReflectorSub(n, chk.Checked)
        Return

    End Sub

    Private Sub XOMEnabledReflectorSub(ByVal number As Integer, val As Boolean)

        Me.Param.XOMEnables(number) = val
        Return

    End Sub

    ''' <summary>
    ''' Addresses are committed on Leave rather than on each value change. They go straight to
    ''' Param.XOMBase without the clamping done in SetXOMStartAddr.
    ''' </summary>
    Private Sub NumericUpDownStartAddr_Leave(sender As Object, e As EventArgs) Handles NumericUpDownStartAddr0.Leave, NumericUpDownStartAddr1.Leave, NumericUpDownStartAddr2.Leave, NumericUpDownStartAddr3.Leave

        StartAddrReflector(TryCast(sender, NumericUpDown))

    End Sub
    Private Sub StartAddrReflector(nu As NumericUpDown)

        Dim n As Integer

        Select Case nu.Name
            Case "NumericUpDownStartAddr0" : n = 0
            Case "NumericUpDownStartAddr1" : n = 1
            Case "NumericUpDownStartAddr2" : n = 2
            Case "NumericUpDownStartAddr3" : n = 3
        End Select

        StartAddrReflectorSub(n, CUInt(nu.Value))
        Return

    End Sub

    Private Sub StartAddrReflectorSub(ByVal number As Integer, val As UInt32)

        Try
            ' If the Param setter throws, a message is shown and the control keeps the entered
            ' value, so the screen and Param can differ.
            Me.Param.XOMBase(number) = val

        Catch ex As Exception
            MessageBox.Show("Input value is invalid.")
        End Try

        Return

    End Sub

    ''' <summary>
    ''' Page counts are committed on Leave, the same way as start addresses.
    ''' </summary>
    Private Sub NumericUpDownPage_Leave(sender As Object, e As EventArgs) Handles NumericUpDownPage0.Leave, NumericUpDownPage1.Leave, NumericUpDownPage2.Leave, NumericUpDownPage3.Leave

        SizeReflector(TryCast(sender, NumericUpDown))

    End Sub

    Private Sub SizeReflector(nu As NumericUpDown)

        Dim n As Integer

        Select Case nu.Name
            Case "NumericUpDownPage0" : n = 0
            Case "NumericUpDownPage1" : n = 1
            Case "NumericUpDownPage2" : n = 2
            Case "NumericUpDownPage3" : n = 3
        End Select

        SizeReflectorSub(n, CUInt(nu.Value))
        Return

    End Sub

    Private Sub SizeReflectorSub(ByVal number As Integer, val As UInt32)

        Try
            ' If this assignment throws, the message appears and the control keeps the value that
            ' was typed.
            Me.Param.XOMSize(number) = val
        Catch ex As Exception
            MessageBox.Show("Input value is invalid.")
        End Try

        Return

    End Sub

    ''' <summary>
    ''' Debug-mode boxes update Param.XOMDBGM at once on each Checked change, including changes made
    ''' by SetInit.
    ''' </summary>
    Private Sub CheckBoxDebugMode_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxDebugMode0.CheckedChanged, CheckBoxDebugMode1.CheckedChanged, CheckBoxDebugMode2.CheckedChanged, CheckBoxDebugMode3.CheckedChanged

        XOMDebugModeReflector(TryCast(sender, CheckBox))

    End Sub

    Private Sub XOMDebugModeReflector(chk As CheckBox)

        Dim n As Integer

        ' An unlisted name leaves n at 0, which updates region 0.
        Select Case chk.Name
            Case "CheckBoxDebugMode0" : n = 0
            Case "CheckBoxDebugMode1" : n = 1
            Case "CheckBoxDebugMode2" : n = 2
            Case "CheckBoxDebugMode3" : n = 3
        End Select

        XOMDebugModeReflectorSub(n, chk.Checked)
        Return

    End Sub
    Private Sub XOMDebugModeReflectorSub(ByVal number As Integer, val As Boolean)

        Me.Param.XOMDBGM(number) = val
        Return

    End Sub

End Class
