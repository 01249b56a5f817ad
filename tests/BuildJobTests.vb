' The build jobs through the IDE's own handlers (FHauptform.BuildAktionen, the output window's menu and list, FPar's
' buttons, the About box), with the compiler stand-in of stubs/TiCoCompiler, built beside the tests, as the compiler.
Public Class BuildJobTests

    ''' <summary>The main form as the program makes it, shown once, with the compiler path set to the stand-in.</summary>
    Private Shared Function Hauptform() As Global.ADbasic5.FHauptform
        ' IdeStartTests.Hauptform gives the shown main form. The compiler path is set after it, so
        ' each build in these tests runs TiCoCompiler.exe from the test assembly's own folder.
        Dim F = IdeStartTests.Hauptform()
        Global.ADbasic5.ModulGlobal.TiCoBasicCompilerExe = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(BuildJobTests).Assembly.Location), "TiCoCompiler.exe")
        Return F
    End Function

    ''' <summary>Writes a source file with a TiCoBasic header into a new folder and returns its path.</summary>
    Private Shared Function Quelle(ByVal Name As String, ByVal Kopf As String, ParamArray Zeilen() As String) As String
        ' A new GUID-named folder for each call keeps every source apart, and also the .ERR, .WRN
        ' and .TI1 files that the compiler writes beside it, so tests and runs cannot see each
        ' other's results.
        Dim Ordner = IO.Path.Combine(IO.Path.GetTempPath(), "buildjobs" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Ordner)
        Dim Datei = IO.Path.Combine(Ordner, Name)
        IO.File.WriteAllLines(Datei, {"'<TiCoBasic Header, Headerversion 001.001>", "' " & Kopf, "'<Header End>"}.Concat(Zeilen))
        Return Datei
    End Function

    Private Shared Function Ausgabe(ByVal F As Global.ADbasic5.FHauptform) As List(Of String)
        ' Trimmed text of each output window line, in order, so the tests can compare it with the
        ' compiler's console lines without caring about padding.
        Return F.OutputFenster.InfoListe.Zeilen.Select(Function(z) z.Originalzeile.Trim()).ToList()
    End Function

    <Fact>
    Public Sub CompileShowsErrorsJumpsToTheLineAndLoadsAGoodProgram()
        Dim F = Hauptform()
        ' The If is never closed, so the compiler's Pruefen leaves it on its stack and reports "If
        ' without EndIf" with line no. 2.
        Dim FE = F.neues_Editorfenster(Quelle("bad.bas", "Process_Number = 3", "Event:", "  If Par_1 > 3 Then", "    Par_2 = 1"), True)
        IdeStartTests.MitDialogen(Sub() F.BuildAktionen(Global.ADbasic5.FHauptform.eBuildAction.Compile))
        ' The first output line names the job and the full path of the active file.
        Assert.Equal("Compile: " & FE.DateiInfo.DateiNameMitPfad, Ausgabe(F)(0))
        Assert.Contains("Compiling " & FE.DateiInfo.DateiNameMitPfad, Ausgabe(F))
        ' Single also proves that the unclosed If is the only error. Its Zeilennummer 2 is the
        ' compiler's "line no.: 2".
        Dim Fehler = F.OutputFenster.InfoListe.Zeilen.Single(Function(z) z.ZeilenTyp = Global.ADbasic5.ClassInfoZeile.eZeilenTyp.Fehler)
        Assert.Equal(2, Fehler.Zeilennummer)
        Assert.Equal(Color.LightPink, F.OutputFenster.LV.BackColor)
        ' a double click on the error moves the editor to the line and marks it
        FE.SyntaxEdit.MoveToLine(0)
        ' Each list item's Tag is its ClassInfoZeile, and selecting it is how the double-click
        ' handler knows which line to act on.
        F.OutputFenster.LV.Items.Cast(Of ListViewItem)().Single(Function(i) i.Tag Is Fehler).Selected = True
        ' LV_DoubleClick is not public, so it is called through reflection with the list view as
        ' sender.
        F.OutputFenster.GetType().GetMethod("LV_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F.OutputFenster, {F.OutputFenster.LV, EventArgs.Empty})
        Assert.Equal(1, FE.SyntaxEdit.Position.Y)
        Assert.Equal(1, FE.SyntaxEdit.Source.LineStyles.GetLineStyles(1, New ArrayList()))
        ' with the block closed it compiles and is loaded into the co-processor, booted with its TiCo driver, as process 3
        Dim Gut = F.neues_Editorfenster(Quelle("good.bas", "Process_Number = 3", "Event:", "  If Par_1 > 3 Then", "    Par_2 = 1", "  EndIf"), True)
        Global.ADbasic5.My.MyProject.Forms.FCompilerOptions.intModulAddress = 1
        ' The device is booted, the driver file next to the test assembly is loaded and process 13
        ' is started, the same sequence DeviceTests.Initialisiert uses. The Boot action then
        ' connects the IDE to it.
        F.clADwinTimer.ADwin.Boot("adwin11.btl", 0)
        F.clADwinTimer.ADwin.Load_Process(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(BuildJobTests).Assembly.Location), "TicoBasicDrvP.TBC"))
        F.clADwinTimer.ADwin.Start_Process(13)
        IdeStartTests.MitDialogen(Sub() F.ExAktionen(Global.ADbasic5.FHauptform.eExAction.Boot))
        ' MitDialogen's result is the list of dialog texts, so Empty means a good compile shows no
        ' dialog at all.
        Assert.Empty(IdeStartTests.MitDialogen(Sub() F.BuildAktionen(Global.ADbasic5.FHauptform.eBuildAction.Compile)))
        Assert.DoesNotContain(F.OutputFenster.InfoListe.Zeilen, Function(z) z.ZeilenTyp = Global.ADbasic5.ClassInfoZeile.eZeilenTyp.Fehler)
        Dim Zeile = Global.ADbasic5.My.MyProject.Forms.FProcess.UCProcesses.Single(Function(u) u.ProzessNr = 3)
        Dim Bis = Now.AddSeconds(5)
        ' The process row is filled by the cyclic poller, so messages are pumped for up to 5 s.
        ' "stopped" shows that process 3, from the header's Process_Number, was loaded but not
        ' started.
        While Zeile.ToolStripLabel2.Text <> "stopped" AndAlso Now < Bis
            Application.DoEvents() : Threading.Thread.Sleep(50)
        End While
        Assert.Equal("stopped", Zeile.ToolStripLabel2.Text)
        FE.Close() : Gut.Close()
    End Sub

    <Fact>
    Public Sub ProjectCompileBuildsItsLibFirstWhichTheLicenceRefuses()
        Dim F = Hauptform()
        Dim Haupt = Quelle("main.bas", "Process_Number = 1", "Event:", "  Par_3 = Par_3 + 1")
        Dim Ordner = IO.Path.GetDirectoryName(Haupt)
        ' The library's Lib_Function and Lib_EndFunction pair up, so the only error its build can
        ' meet is the licence check.
        IO.File.WriteAllLines(IO.Path.Combine(Ordner, "mylib.bas"), {"'<TiCoBasic Header, Headerversion 001.001>", "' Lib_File = Yes", "'<Header End>", "Lib_Function twice(x)", "  twice = x * 2", "Lib_EndFunction"})
        Dim Projekt = IO.Path.Combine(Ordner, "p.tbp")
        IO.File.WriteAllLines(Projekt, {"TiCoBasic Project File 1", "2", "44 0 1 -1 -1 -1 -1 0 0 800 600", """.\main.bas"" 0 44 0 1 -1 -1 -1 -1 0 0 600 400", """.\mylib.bas"" 1"})
        IdeStartTests.MitDialogen(Sub() Global.ADbasic5.My.MyProject.Forms.FProject.LadeProjekt(F, Projekt))
        IdeStartTests.MitDialogen(Sub() F.BuildAktionen(Global.ADbasic5.FHauptform.eBuildAction.Compile))
        Dim Zeilen = Ausgabe(F)
        ' The library is built before the project, and the compiler's refusal, given without
        ' /OPT1, follows as the very next output line.
        Assert.StartsWith("Create Lib File: ", Zeilen(0))
        Assert.StartsWith("Error: No licence for Make Bin File / Make Lib File file: ", Zeilen(1))
        ' The refused library does not stop the project build, which still compiles main.bas.
        Assert.Contains("Create Project", Zeilen)
        Assert.Contains("Compiling " & IO.Path.Combine(Ordner, "main.bas"), Zeilen)
        ' No .TL1 exists because the compiler writes no program when its error list is not empty.
        Assert.False(IO.File.Exists(IO.Path.Combine(Ordner, "mylib.TL1")))
        ' The project and its editor windows are cleared so that later tests start from an empty
        ' IDE.
        Global.ADbasic5.My.MyProject.Forms.FProject.ClearEntries()
        For Each FE In F.MdiChildren.Cast(Of Global.ADbasic5.FEditorFenster)().Where(Function(x) x.DateiInfo.DateiNameMitPfad.StartsWith(Ordner)).ToList()
            FE.Close()
        Next
    End Sub

    <Fact>
    Public Sub MakeBinMakeLibAndScanAreRefusedInDemoModeAndClearScanClears()
        Dim F = Hauptform()
        Dim FE = F.neues_Editorfenster(Quelle("x.bas", "Process_Number = 1", "Event:", "  Par_4 = 1"), True)
        Dim Keine = "You have no License to execute this function!"
        ' Each refused job shows exactly one dialog, the licence text, and nothing else.
        Assert.Equal({Keine}, IdeStartTests.MitDialogen(Sub() F.BuildAktionen(Global.ADbasic5.FHauptform.eBuildAction.MakeBin)))
        Assert.Equal({Keine}, IdeStartTests.MitDialogen(Sub() F.BuildAktionen(Global.ADbasic5.FHauptform.eBuildAction.MakeLib)))
        Assert.Equal({Keine}, IdeStartTests.MitDialogen(Sub() Global.ADbasic5.My.MyProject.Forms.FPar.Scanbutton_doClick()))
        ' No program file appears next to the source.
        Assert.False(IO.File.Exists(IO.Path.ChangeExtension(FE.DateiInfo.DateiNameMitPfad, ".TI1")))
        ' TspOben's second item clears the scan results, so a Par flag set by hand must be reset.
        FE.Par_Benutzung(4) = True
        Global.ADbasic5.My.MyProject.Forms.FPar.TspOben.Items(1).PerformClick()
        Assert.False(FE.Par_Benutzung(4))
        FE.Close()
    End Sub

    <Fact>
    Public Sub OutputWindowCopiesALineAndAllLines()
        Dim F = Hauptform()
        ' Clearing first makes the two new lines items 0 and 1 of the list.
        F.CompilerOutput_Loeschen()
        F.OutputFenster.NeueZeile("Compile: a.bas", True)
        F.OutputFenster.NeueZeile("0 Errors, 0 Warnings", False)
        F.OutputFenster.LV.Items(1).Selected = True
        F.OutputFenster.MICopy.PerformClick()
        ' Trim allows for a line end that the copy may add.
        Assert.Equal("0 Errors, 0 Warnings", Clipboard.GetText().Trim())
        F.OutputFenster.MICopyAll.PerformClick()
        Assert.Contains("Compile: a.bas", Clipboard.GetText())
        Assert.Contains("0 Errors, 0 Warnings", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub AboutShowsTheCompilerVersion()
        ' Hauptform points the IDE at the compiler, whose /VER prints its Version constant "1.00".
        ' The About box shows that text after "Compiler Version ".
        Hauptform()
        Dim A As New Global.ADbasic5.FAboutBox()
        A.Show()
        Assert.Equal("Compiler Version 1.00", A.LabelCompilerVersion.Text)
        A.Close()
    End Sub
End Class
