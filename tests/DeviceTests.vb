' The device jobs of the IDE (ADbasic5) on the device stand-in: initialise, cyclic update, start/stop, delay, parameters,
' bootloader and load bin, each through the IDE's own classes (FHauptform's actions, ClassTiCo, ClassADwinTimer and
' the tool windows it feeds).
Public Class DeviceTests
    Implements IDisposable

    ''' <summary>The poller stops after each test, so no later test meets it.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The poller is switched off only when the main form is visible, that is, after a test has
        ' shown it.
        If MF.FHauptform.Visible Then MF.FHauptform.clADwinTimer.Timer_ist_an = False
    End Sub

    ''' <summary>
    ''' These are the default form instances the IDE itself uses, so options changed here are the
    ''' ones its code reads.
    ''' </summary>
    Private Shared ReadOnly MF As Global.ADbasic5.My.MyProject.MyForms = Global.ADbasic5.My.MyProject.Forms

    Private Shared Function Hauptform() As Global.ADbasic5.FHauptform
        Return IdeStartTests.Hauptform()
    End Function

    ''' <summary>Pumps the message loop (the poller's timer) until Bis holds, at most 5 s.</summary>
    Private Shared Function Warten(ByVal Bis As Func(Of Boolean)) As Boolean
        ' Messages are pumped between checks so that the timer-driven poll can run on this thread.
        Dim Ende = Now.AddSeconds(5)
        While Not Bis() AndAlso Now < Ende
            Application.DoEvents() : Threading.Thread.Sleep(20)
        End While
        ' Bis is evaluated once more after the loop, so a timeout returns the final state and
        ' callers can simply assert the result.
        Return Bis()
    End Function

    Private Shared Sub Aufrufen(ByVal Ziel As Object, ByVal Name As String, ParamArray Argumente() As Object)
        Ziel.GetType().GetMethod(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).Invoke(Ziel, Argumente)
    End Sub

    ''' <summary>
    ''' Boots the device and starts the TiCo driver from the file shipped next to ADbasic5.exe (the test runner's start
    ''' folder, where Boot_Tico looks, is another one), then initialises through Build › Initialize; the poller runs.
    ''' </summary>
    Private Shared Function Initialisiert(Optional ByVal Neu As Boolean = False) As Global.ADbasic5.FHauptform
        Dim F = Hauptform()
        ' the options as they start without saved settings: the co-processor's module address 1, the device used
        MF.FCompilerOptions.intModulAddress = 1
        MF.FCompilerOptions.blnDoNotUseDevice = False
        Dim A = F.clADwinTimer.ADwin
        ' Exceptions are off only around Test_Version, so a device that is not booted gives back a
        ' code instead of throwing. The code takes 0 as booted.
        A.RaiseException = False
        Dim Gebootet As Boolean = A.Test_Version = 0
        A.RaiseException = True
        ' The device is booted again only when a test asks for it (Neu), when it is not booted, or
        ' when process 14 does not report 1. Otherwise the running driver is reused.
        If Neu OrElse Not Gebootet OrElse A.Process_Status(14) <> 1 Then
            A.Boot("adwin11.btl", 0)
            ' Load_Process returns 1 on success, which is checked before process 13 is started.
            Assert.Equal(1, A.Load_Process(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(DeviceTests).Assembly.Location), "TicoBasicDrvP.TBC")))
            A.Start_Process(13)
        End If
        ' The Boot action runs only when the poller is off. A busy label ending in "%" then shows
        ' that at least one poll has filled the status bar.
        If Not F.clADwinTimer.Timer_ist_an Then F.ExAktionen(Global.ADbasic5.FHauptform.eExAction.Boot)
        Assert.True(Warten(Function() F.ToolStripStatusLabelBusy.Text.EndsWith("%")))
        Return F
    End Function

    ''' <summary>A .TI1 file of one process block, as the compiler stand-in writes it.</summary>
    Private Shared Function TI1(ByVal Name As String, ByVal Nr As Integer, ByVal Prioritaet As Integer, ByVal Delay As Integer, ByVal Code As Integer) As String
        ' The block is four Int32 words (number, priority, delay, count Code), 20 space-padded
        ' ASCII name bytes, then the words 1 to Code. TI1("Blink.bas", 1, 0, 2000, 40) writes 16 +
        ' 20 + 160 = 196 bytes to Blink.TI1 in the temp folder.
        Dim Datei = IO.Path.Combine(IO.Path.GetTempPath(), Name.Replace(".bas", ".TI1"))
        Using W As New IO.BinaryWriter(IO.File.Create(Datei))
            W.Write(Nr) : W.Write(Prioritaet) : W.Write(Delay) : W.Write(Code)
            W.Write(Text.Encoding.ASCII.GetBytes(Name.PadRight(20)))
            For i As Integer = 1 To Code : W.Write(i) : Next
        End Using
        Return Datei
    End Function

    Private Shared Function TiCo(ByVal F As Global.ADbasic5.FHauptform) As Global.ADbasic5.ClassTiCo
        ' A new ClassTiCo on the poller's own device connection, at the module address from the
        ' compiler options.
        Return New Global.ADbasic5.ClassTiCo(F.clADwinTimer.ADwin) With {.ModulNr = MF.FCompilerOptions.intModulAddress}
    End Function

    <Fact>
    Public Sub InitializeBootsStartsDriverAndChecksSystem()
        Dim F = Initialisiert(Neu:=True)
        ' With the poller off, Boot must initialise again and start the poller once more.
        F.clADwinTimer.Timer_ist_an = False
        F.ExAktionen(Global.ADbasic5.FHauptform.eExAction.Boot)
        Assert.Equal("ADwin is initialized", F.ToolStripStatusLabel.Text)
        Assert.True(F.clADwinTimer.Timer_ist_an)
        ' Gold II chosen in Compiler options, the hardware is Pro
        Dim Feld = GetType(Global.ADbasic5.FCompilerOptions).GetField("intADwinSystem", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim Alt = Feld.GetValue(MF.FCompilerOptions)
        Feld.SetValue(MF.FCompilerOptions, CInt(Global.ADbasic5.FCompilerOptions.eADwinSystem.GoldII))
        Dim Meldungen As List(Of String)
        Try
            Meldungen = IdeStartTests.MitDialogen(Sub() F.ExAktionen(Global.ADbasic5.FHauptform.eExAction.Boot))
        Finally
            Feld.SetValue(MF.FCompilerOptions, Alt)
        End Try
        Assert.Equal("ADwin is not initialized", F.ToolStripStatusLabel.Text)
        Assert.Contains("The ADwin-System is not an ADwin-Gold II-System!", Meldungen)
        ' the driver stopped and not in the start folder: nothing is started, and the user is told so
        F.clADwinTimer.ADwin.Stop_Process(13)
        ' The status is "not initialized" again, now with the message that the driver is not
        ' there.
        Meldungen = IdeStartTests.MitDialogen(Sub() F.ExAktionen(Global.ADbasic5.FHauptform.eExAction.Boot))
        Assert.Equal("ADwin is not initialized", F.ToolStripStatusLabel.Text)
        Assert.Contains("The ADwin-System is not initialized to communicate with the TiCo!", Meldungen)
    End Sub

    <Fact>
    Public Sub CyclicUpdateFillsStatusBarAndToolWindowsUntilDeviceIsNotUsed()
        Dim F = Initialisiert(Neu:=True)
        ' The PM label is parsed with thousands separators and must lie between 1 and 131072. The
        ' DX label must read exactly "16,777,216".
        Assert.InRange(Integer.Parse(F.ToolStripStatusLabelPM.Text, Globalization.NumberStyles.AllowThousands), 1, 131072)
        Assert.Equal("16,777,216", F.ToolStripStatusLabelDX.Text)
        ' Both tool windows are enabled and the timer is nonzero only after a poll has filled
        ' them. Row 0, Par_1, is still 0 after the fresh boot.
        Assert.True(Warten(Function() MF.FRegister.isEnabled AndAlso MF.FPar.Datagrid_enabled AndAlso MF.FRegister.TBTimer.Text <> "0"))
        Assert.Equal("0", CStr(MF.FPar.DgvParameter.Item(0, 0).Value))
        Dim T1 = CLng(MF.FRegister.TBTimer.Text)
        ' A later, larger timer value shows that the cycle keeps repeating.
        Assert.True(Warten(Function() CLng(MF.FRegister.TBTimer.Text) > T1))
        ' Compiler options › Do Not Access The Device
        MF.FCompilerOptions.blnDoNotUseDevice = True
        Try
            ' Update_HeadStatus is called once with the device switched off, and the Finally turns
            ' the device back on for the tests that follow.
            Aufrufen(F, "Update_HeadStatus")
        Finally
            MF.FCompilerOptions.blnDoNotUseDevice = False
        End Try
        ' Not using the device switches the poller off, clears the busy label and disables the
        ' register window.
        Assert.False(F.clADwinTimer.Timer_ist_an)
        Assert.Equal("", F.ToolStripStatusLabelBusy.Text)
        Assert.False(MF.FRegister.isEnabled)
    End Sub

    <Fact>
    Public Sub StartAndStopFromBuildMenuAndProcessRow()
        Dim F = Initialisiert()
        F.ActionFileNew.Execute() ' the active file: a new one, of process 1
        ' Process 1 is loaded with priority 0, delay 2000 and 40 code words. Its row reads
        ' "stopped" once the poller has seen it.
        Assert.Equal(Global.ADbasic5.ClassTiCo.retTyp.OK, TiCo(F).LoadProcess_TiCo(TI1("Blink.bas", 1, 0, 2000, 40)))
        Dim Zeile = MF.FProcess.UCProcesses.First(Function(z) z.ProzessNr = 1)
        Assert.True(Warten(Function() Zeile.ToolStripLabel2.Text = "stopped"))
        ' the active file's process, Build › Start
        F.BuildAktionen(Global.ADbasic5.FHauptform.eBuildAction.Start)
        Assert.True(Warten(Function() Zeile.ToolStripLabel2.Text = "running"))
        Assert.True(Zeile.ToolStripButtonStop.Enabled)
        Assert.NotEqual("0%", F.ToolStripStatusLabelBusy.Text)
        ' the row's Stop button
        Aufrufen(Zeile, "ToolStripButtonStop_Click", Nothing, EventArgs.Empty)
        Assert.True(Warten(Function() Zeile.ToolStripLabel2.Text = "stopped"))
    End Sub

    <Fact>
    Public Sub DelayFromToolbarAndProcessRowIsReadBack()
        Dim F = Initialisiert()
        F.ActionFileNew.Execute() ' the active file: a new one, of process 1
        Assert.Equal(Global.ADbasic5.ClassTiCo.retTyp.OK, TiCo(F).LoadProcess_TiCo(TI1("Blink.bas", 1, 0, 2000, 40)))
        Dim Zeile = MF.FProcess.UCProcesses.First(Function(z) z.ProzessNr = 1)
        ' the toolbar box, Enter
        F.ToolStripTextBoxProcessDelay.Text = "2500"
        ' Enter in the toolbar box sends the delay, and the row's box shows 2500 only after the
        ' poller reads it back.
        Aufrufen(F, "ToolStripTextBoxProcessDelay_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        Assert.True(Warten(Function() Zeile.tstbDelay.Text = "2500"))
        ' the row's box: entered, typed, Enter, left
        Aufrufen(Zeile, "tstbDelay_Enter", Nothing, EventArgs.Empty)
        Zeile.tstbDelay.Text = "3000"
        Aufrufen(Zeile, "tstbDelay_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        Aufrufen(Zeile, "tstbDelay_Leave", Nothing, EventArgs.Empty)
        Warten(Function() F.ToolStripTextBoxProcessDelay.Text = "3000")
        Assert.Equal("3000", F.ToolStripTextBoxProcessDelay.Text)
        Assert.Equal(3000, F.clADwinTimer.ADwinDaten.Globaldelay(1))
    End Sub

    <Fact>
    Public Sub ParValueTypedInParametersWindowComesBackRefusedInputStays()
        Dim F = Initialisiert()
        Dim Grid = MF.FPar.DgvParameter
        Assert.True(Warten(Function() MF.FPar.Datagrid_enabled))
        ' Row 4 of column 0 is Par_5, which is Parameter(5) in the poller's data. Eingabe_Pruefen
        ' checks the current cell's input and sends it.
        Grid.CurrentCell = Grid.Item(0, 4)
        Assert.True(MF.FPar.Eingabe_Pruefen("123"))
        Assert.True(Warten(Function() F.clADwinTimer.ADwinDaten.Parameter(5) = 123 AndAlso CStr(Grid.Item(0, 4).Value) = "123"))
        Dim Ergebnis As Boolean = True
        ' "12x" is refused with a dialog and False.
        Dim Meldungen = IdeStartTests.MitDialogen(Sub() Ergebnis = MF.FPar.Eingabe_Pruefen("12x"))
        Assert.False(Ergebnis)
        Assert.Contains("Not a valid integer value", Meldungen)
        ' After one more poll tick, Parameter(5) is still 123, so the refused text never reached
        ' the device.
        Dim Tick = CLng(MF.FRegister.TBTimer.Text)
        Assert.True(Warten(Function() CLng(MF.FRegister.TBTimer.Text) > Tick))
        Assert.Equal(123, F.clADwinTimer.ADwinDaten.Parameter(5))
    End Sub

    <Fact>
    Public Sub BootloaderEnableDisableAndFlashShowFileAndDate()
        Dim F = Initialisiert()
        Dim B = MF.FBootloader
        ' Enable shows "enabled" and turns the Disable button on.
        Aufrufen(B, "BEnable_Click", Nothing, EventArgs.Empty)
        Assert.Equal("enabled", B.LEnabled.Text)
        Assert.True(B.BDisable.Enabled)
        ' Flashing a process 3 file and then refreshing the status shows its name and a date in
        ' the current year.
        Assert.Equal(Global.ADbasic5.ClassTiCo.retTyp.OK, TiCo(F).FlashProcess_TiCo(TI1("Boot3.bas", 3, 1, 100, 8)))
        Aufrufen(B, "Status_Anzeigen")
        Assert.StartsWith("File: Boot3.bas", B.LFile.Text)
        Assert.Contains(Now.Year.ToString, B.LFile.Text)
        Aufrufen(B, "BDisable_Click", Nothing, EventArgs.Empty)
        Assert.Equal("disabled", B.LEnabled.Text)
        Assert.True(B.BEnable.Enabled)
    End Sub

    <Fact>
    Public Sub LoadBinFileFromToolsMenuShowsItsProcessLoaded()
        Dim F = Initialisiert()
        Dim Datei = TI1("Low2.bas", 2, 1, 500, 300)
        ' The second argument picks Datei in the file dialog. The menu shows two dialogs in all.
        Dim Gesehen = IdeStartTests.MitDialogen(Sub() F.LoadBinFileToolStripMenuItem.PerformClick(), Function(D) FileProjectEditTests.Waehlen(D, Datei))
        Assert.Equal(2, Gesehen.Count)
        Dim Zeile = MF.FProcess.UCProcesses.First(Function(z) z.ProzessNr = 2)
        ' Process 2's row reads "stopped" with the file's delay 500, is enabled and draws its
        ' number in blue.
        Assert.True(Warten(Function() Zeile.ToolStripLabel2.Text = "stopped" AndAlso Zeile.tstbDelay.Text = "500"))
        Assert.True(Zeile.Enabled)
        Assert.Equal(Drawing.Color.Blue, Zeile.ToolStripLabelNr.ForeColor)
    End Sub

    <Fact>
    Public Sub LoadAtModuleWithoutTiCoOrOfWrongProcessIsRefused()
        Dim F = Initialisiert()
        Dim Leer = TiCo(F)
        ' At module address 2 no driver answers, so loading returns TiCoFehlercode with "No TiCo
        ' found at this module address !".
        Leer.ModulNr = 2
        Dim Ergebnis As Global.ADbasic5.ClassTiCo.retTyp
        Dim Meldungen = IdeStartTests.MitDialogen(Sub() Ergebnis = Leer.LoadProcess_TiCo(TI1("Blink.bas", 1, 0, 2000, 40)))
        Assert.Equal(Global.ADbasic5.ClassTiCo.retTyp.TiCoFehlercode, Ergebnis)
        ' At the right module a process 5 file is refused as well. The messages are exactly these
        ' two, in this order.
        Meldungen.AddRange(IdeStartTests.MitDialogen(Sub() Ergebnis = TiCo(F).LoadProcess_TiCo(TI1("Five.bas", 5, 0, 1000, 4))))
        Assert.Equal(Global.ADbasic5.ClassTiCo.retTyp.TiCoFehlercode, Ergebnis)
        Assert.Equal({"No TiCo found at this module address !", "Invalid processor number !"}, Meldungen.ToArray())
    End Sub

End Class
