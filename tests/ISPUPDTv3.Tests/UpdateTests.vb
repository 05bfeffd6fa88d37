Imports System.IO
Imports System.Reflection
Imports ISPUPDT_v3

''' <summary>
''' The update tool's jobs through frmUpDate as the program starts it: Firm files beside the exe,
''' the device stand-in as the unit (ISPSTUB_* settings), dialogs answered through WinForms.
''' </summary>
Public Class UpdateTests
    Implements IDisposable

    Private Shared ReadOnly Main As Byte() = Enumerable.Range(0, 200).Select(Function(i) CByte((i * 7 + 1) And &HFF)).ToArray()
    Private Shared ReadOnly Lib1 As Byte() = Enumerable.Range(0, 100).Select(Function(i) CByte((i * 13 + 1) And &HFF)).ToArray()
    Private Shared ReadOnly Fpga As Byte() = Enumerable.Range(0, 150).Select(Function(i) CByte((i * 3 + 1) And &HFF)).ToArray()

    Private unitDir As String = Path.Combine(Path.GetTempPath(), "isp-unit-" & Guid.NewGuid().ToString("N"))

    ''' <summary>One S3 record per 32 bytes of each area, as the firmware files hold them.</summary>
    Private Shared Sub WriteMot(ByVal file As String, ByVal main() As Byte, ByVal lib1() As Byte)
        Dim lines As New List(Of String) From {"S00600004844521B"}
        For Each area In {Tuple.Create(0, main), Tuple.Create(&H1E0000, lib1)}
            For i As Integer = 0 To area.Item2.Length - 1 Step 32
                Dim rec As New List(Of Byte) From {0}
                rec.AddRange(BitConverter.GetBytes(area.Item1 + i).Reverse())
                rec.AddRange(area.Item2.Skip(i).Take(32))
                rec(0) = CByte(rec.Count)
                rec.Add(CByte((Not rec.Sum(Function(b) CInt(b))) And &HFF))
                lines.Add("S3" & String.Concat(rec.Select(Function(b) b.ToString("X2"))))
            Next
        Next
        lines.Add("S70500000000FA")
        System.IO.File.WriteAllLines(file, lines)
    End Sub

    ''' <summary>Writes the Firm folder beside the exe (older and newer files of each kind).</summary>
    Private Shared Sub WriteFirm(ByVal fpgaFill As Byte?, ByVal ParamArray leaveOut() As String)
        Dim firm As String = Path.Combine(Path.GetDirectoryName(GetType(frmUpDate).Assembly.Location), "Firm")
        If Directory.Exists(firm) Then Directory.Delete(firm, True)
        Directory.CreateDirectory(Path.Combine(firm, "old"))
        Dim files As New Dictionary(Of String, Byte()) From {
            {"REVBB00.rpd", New Byte(9) {}}, {"REVBB01.rpd", If(fpgaFill.HasValue, Enumerable.Repeat(fpgaFill.Value, 150).ToArray(), Fpga)},
            {"REV9035.rpd", New Byte(9) {}}, {"REV8100.rpd", New Byte(9) {}}, {"REVA500.rpd", New Byte(9) {}}}
        For Each f In files
            If Not leaveOut.Contains(f.Key) Then File.WriteAllBytes(Path.Combine(firm, f.Key), f.Value)
        Next
        For Each name In {"isp5230.mot", "isp5240.mot", "isp3105.mot"}
            If Not leaveOut.Contains(name) Then WriteMot(Path.Combine(firm, If(name = "isp5230.mot", "old/", "") & name), Main, Lib1)
        Next
    End Sub

    ''' <summary>The unit the stand-in gives: Nothing leaves a setting at its default.</summary>
    Private Sub SetUnit(Optional ByVal revision As String = Nothing, Optional ByVal version As String = Nothing,
                        Optional ByVal vercode As String = Nothing, Optional ByVal dir As String = Nothing,
                        Optional ByVal fail As String = Nothing)
        Environment.SetEnvironmentVariable("ISPSTUB_FAIL", fail)
        Environment.SetEnvironmentVariable("ISPSTUB_REVISION", revision)
        Environment.SetEnvironmentVariable("ISPSTUB_VERSION", version)
        Environment.SetEnvironmentVariable("ISPSTUB_VERCODE", vercode)
        Environment.SetEnvironmentVariable("ISPSTUB_DIR", If(dir, unitDir))
    End Sub

    ''' <summary>Leaves the stand-in at its defaults for the other tests.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each name In {"ISPSTUB_REVISION", "ISPSTUB_VERSION", "ISPSTUB_VERCODE", "ISPSTUB_DIR", "ISPSTUB_FAIL"}
            Environment.SetEnvironmentVariable(name, Nothing)
        Next
        If Directory.Exists(unitDir) Then Directory.Delete(unitDir, True)
    End Sub

    Private Function Stored(ByVal name As String) As Byte()
        Dim p As String = Path.Combine(unitDir, "unit1", name)
        Return If(File.Exists(p), File.ReadAllBytes(p), Nothing)
    End Function

    ''' <summary>
    ''' Answers as a user: confirms an update, closes the version view, OKs a message, and tries a
    ''' password (OK), then gives up (Cancel). The password is typed after this answer returns, so
    ''' that the message it brings is answered in turn.
    ''' </summary>
    Private Shared Function Answer(ByVal f As Form) As DialogResult
        Dim pass = TryCast(f, frmPassWord)
        If pass IsNot Nothing Then
            pass.BeginInvoke(New Action(Sub()
                                            pass.txtPassWord.Text = "guess"
                                            pass.btnOK.PerformClick()
                                            pass.DialogResult = DialogResult.Cancel
                                        End Sub))
            Return DialogResult.None
        End If
        Dim confirm = TryCast(f, frmConfirm)
        If confirm IsNot Nothing AndAlso confirm.Mode = enMode.ShowVer Then Return DialogResult.Cancel
        Return DialogResult.OK
    End Function

    ''' <summary>Starts frmUpDate with the saved count, runs act on it and closes it (which saves).</summary>
    Private Shared Function Run(ByVal count As Integer, ByVal act As Action(Of frmUpDate), Optional ByRef label As String = Nothing) As List(Of String)
        Dim saved As New clsUPDate()
        saved.PGMcntMOT = count
        Dim lbl As String = Nothing
        Dim texts As List(Of String) = Nothing
        UiThread.Run(Sub() ISPUPDT_v3.My.MySettings.Default.UpDate = saved)
        Dim form As frmUpDate = Nothing
        UiThread.Run(Sub()
                         form = New frmUpDate()
                         form.Show()
                     End Sub)
        Try
            texts = UiThread.AnswerDialogs(Sub() act(form), AddressOf Answer)
            UiThread.Run(Sub() lbl = form.lblCount.Text)
        Finally
            UiThread.Run(Sub() form.Close())
        End Try
        label = lbl
        Return texts
    End Function

    ' U3: version read, files picked, confirmed, then the FPGA image, loader, main program and
    ' library module written and verified; "Please Restart" and the count + 1.
    <Fact>
    Public Sub Update_WritesUnitAndRaisesCount()
        WriteFirm(Nothing)
        SetUnit()
        Dim label As String = Nothing
        Dim texts = Run(4, Sub(f) f.btnStartUpdate.PerformClick(), label)

        Assert.Contains(texts, Function(t) t.StartsWith("Confirm Update") AndAlso t.Contains("isp5240.mot") AndAlso t.Contains("REVBB01.rpd"))
        Assert.Contains(texts, Function(t) t.Contains("Please Restart"))
        Assert.Equal("PGM Count:    5", label)
        Assert.Equal(Fpga, Stored("fpga"))
        Dim written = Stored("area000000"), writtenLib = Stored("area1E0000")
        Assert.Equal(Main, written.Take(200))
        Assert.Equal(Lib1, writtenLib.Take(100))
        Assert.All(written.Skip(200).Concat(writtenLib.Skip(100)), Sub(b) Assert.Equal(&HFF, b))
    End Sub

    ' U2: both versions shown (the unit's, the newest files'), and nothing written.
    <Fact>
    Public Sub CheckVersion_ShowsBothVersions_WritesNothing()
        WriteFirm(Nothing)
        SetUnit()
        Dim texts = Run(0, Sub(f) f.version_ch.PerformClick())

        Dim shown As String = Assert.Single(texts)
        Assert.Contains("STAND-IN  V2.40", shown)
        Assert.Contains("0000BB00", shown)
        Assert.Contains("isp5240.mot", shown)
        Assert.Contains("REVBB01.rpd", shown)
        Assert.False(Directory.Exists(unitDir))
    End Sub

    ' U5: with Legacy checked isp3*.mot is picked, and REV9* for an M95110 revision, REV8* else.
    <Theory>
    <InlineData("0000BB00", "REV9035.rpd")>
    <InlineData("0000A500", "REV8100.rpd")>
    Public Sub Legacy_ChoosesLegacyFiles(ByVal revision As String, ByVal rpd As String)
        WriteFirm(Nothing)
        SetUnit(revision)
        Dim texts = Run(0, Sub(f)
                               f.chkLegacy.Checked = True
                               f.version_ch.PerformClick()
                           End Sub)

        Dim shown As String = Assert.Single(texts)
        Assert.Contains("isp3105.mot", shown)
        Assert.Contains(rpd, shown)
    End Sub

    ' The unit checks that refuse an update before anything is written.
    <Theory>
    <InlineData("00007000", "2.40", "13", "I.S.P-300 is not supported")>
    <InlineData("0000BB00", "2.30", "13", "older than V2.31")>
    <InlineData("0000BB00", "2.40", "11", "Version mismatch")>
    Public Sub UnitRefused(ByVal revision As String, ByVal version As String, ByVal vercode As String, ByVal message As String)
        WriteFirm(Nothing)
        SetUnit(revision, version, vercode)
        Dim texts = Run(0, Sub(f) f.btnStartUpdate.PerformClick())

        Assert.Contains(message, Assert.Single(texts))
        Assert.False(Directory.Exists(unitDir))
    End Sub

    <Theory>
    <InlineData("REVBB00.rpd,REVBB01.rpd", "RPD file not found.")>
    <InlineData("isp5230.mot,isp5240.mot", "MOT file not found.")>
    Public Sub MissingFile_Reported(ByVal leaveOut As String, ByVal message As String)
        WriteFirm(Nothing, leaveOut.Split(","c))
        SetUnit()
        Dim texts = Run(0, Sub(f) f.btnStartUpdate.PerformClick())

        Assert.Contains(message, Assert.Single(texts))
    End Sub

    ' A unit that keeps nothing reads back &HFF: the FPGA verify fails, or (with an FPGA image of
    ' &HFF) the loader's verify (its zero padding from 100h); a unit that keeps nothing of the
    ' library module fails its verify, and one that does not echo "L" stops the update before the
    ' main program. "Write Error!" and no count.
    <Theory>
    <InlineData(1, Nothing, "Verify Error  ADR:000000h FILE=01h,ROM=FFh")>
    <InlineData(&HFF, Nothing, "Verify Error 000100h 00:FF")>
    <InlineData(1, "area1E0000", "Verify Error 1E0000h 01:FF")>
    <InlineData(1, "L", "Write Error!")>
    Public Sub WriteFault_Reported(ByVal fpgaFill As Byte, ByVal fail As String, ByVal message As String)
        WriteFirm(fpgaFill)
        SetUnit(dir:=If(fail Is Nothing, Path.Combine(unitDir, "missing", "dir"), Nothing), fail:=fail)
        Dim label As String = Nothing
        Dim texts = Run(3, Sub(f) f.btnStartUpdate.PerformClick(), label)

        Assert.Contains(texts, Function(t) t.Contains(message))
        Assert.Contains(texts, Function(t) t.Contains("Write Error!"))
        Assert.DoesNotContain(texts, Function(t) t.Contains("Please Restart"))
        Assert.Equal("PGM Count:    3", label)
    End Sub

    ' An FPGA image that another program holds can't be read: nothing is written, "Write Error!".
    <Fact>
    Public Sub UnreadableFpgaFile_Reported()
        WriteFirm(Nothing)
        SetUnit()
        Dim texts As List(Of String)
        Dim rpd As String = Path.Combine(Path.GetDirectoryName(GetType(frmUpDate).Assembly.Location), "Firm", "REVBB01.rpd")
        Using held As New FileStream(rpd, FileMode.Open, FileAccess.Read, FileShare.None)
            texts = Run(0, Sub(f) f.btnStartUpdate.PerformClick())
        End Using

        Assert.Contains(texts, Function(t) t.Contains("Write Error!"))
        Assert.DoesNotContain(texts, Function(t) t.Contains("Please Restart"))
        Assert.Null(Stored("fpga"))
    End Sub

    ' U4 and U7: Clear Count, then the count saved on close is what the next start shows.
    <Fact>
    Public Sub ClearedCount_SurvivesRestart()
        Dim label As String = Nothing
        Run(6, Sub(f)
                   ISPUPDT_v3.My.MySettings.Default.Save()
                   f.btnClrCnt.PerformClick()
               End Sub, label)
        Assert.Equal("PGM Count:    0", label)

        Dim shown As String = Nothing
        UiThread.Run(Sub()
                         ISPUPDT_v3.My.MySettings.Default.Reload()
                         Dim form As New frmUpDate()
                         form.Show()
                         shown = form.lblCount.Text
                         form.Close()
                     End Sub)
        Assert.Equal("PGM Count:    0", shown)
    End Sub

    ' U6: Ctrl+Shift+K opens the password dialog, which refuses the entry; KOnly stays off.
    <Fact>
    Public Sub PassWord_RefusesEntry()
        Dim kOnly As FieldInfo = GetType(frmUpDate).GetField("KOnly", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim result As Boolean = True
        Dim texts = Run(0, Sub(f)
                               Dim onKeyDown = GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance)
                               onKeyDown.Invoke(f, {New KeyEventArgs(Keys.K Or Keys.Control Or Keys.Shift)})
                               result = CBool(kOnly.GetValue(f))
                           End Sub)
        Assert.False(result)
        Assert.Contains(texts, Function(t) t.Contains("Password is incorrect."))
    End Sub

    ' Behind the password: KOnly skips the unit checks (an older revision and version pass) and
    ' always takes REVB*.rpd.
    <Fact>
    Public Sub KOnly_SkipsUnitChecks()
        WriteFirm(Nothing)
        SetUnit("00007000", "2.30")
        Dim texts = Run(0, Sub(f)
                               GetType(frmUpDate).GetField("KOnly", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, True)
                               f.version_ch.PerformClick()
                           End Sub)

        Dim shown As String = Assert.Single(texts)
        Assert.Contains("REVBB01.rpd", shown)
        Assert.Contains("not checked", shown)
    End Sub

End Class
