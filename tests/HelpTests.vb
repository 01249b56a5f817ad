' The help jobs of the IDE (ADbasic5): context help and F1 reach hhctrl.ocx (the stand-in libhhctrl.so, which writes each
' call to the file named by HHCTRL_LOG) with the help file, command and topic id the IDE's own code computes.
Public Class HelpTests

    ''' <summary>The compiler path as CompilerPfade_Lesen sets it for a compiler registered in /opt/TICO.</summary>
    Private Const Compiler As String = "/opt/TICO/TICOCOMPILER.EXE"
    Private Const Hilfedatei As String = "/opt/TICO/ticobasic_eng.chm"
    ''' <summary>Application.FilterMessage: hands a key to the message filters as Mono's message loop does.</summary>
    Private Shared ReadOnly Filtern As Reflection.MethodInfo = GetType(Application).GetMethod("FilterMessage", Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)

    ''' <summary>The main form as the program makes it, shown once; its modal start dialogs are cancelled.</summary>
    Private Shared Function Hauptform() As Global.ADbasic5.FHauptform
        Return IdeStartTests.Hauptform()
    End Function

    ''' <summary>Runs Aktion with the help viewer's log in a fresh file and returns the lines it got.</summary>
    Private Shared Function Hilfeaufrufe(ByVal Aktion As Action) As String()
        Dim Log As String = IO.Path.GetTempFileName()
        Dim Vorher As String = Global.ADbasic5.ModulGlobal.TiCoBasicCompilerExe
        Environment.SetEnvironmentVariable("HHCTRL_LOG", Log)
        Global.ADbasic5.ModulGlobal.TiCoBasicCompilerExe = Compiler
        Try
            Aktion()
            Return IO.File.ReadAllLines(Log)
        Finally
            Global.ADbasic5.ModulGlobal.TiCoBasicCompilerExe = Vorher
            Environment.SetEnvironmentVariable("HHCTRL_LOG", Nothing)
            IO.File.Delete(Log)
        End Try
    End Function

    <Fact>
    Public Sub ContextHelpAsksIndexForTheWordAtTheCaretThenItsTopicId()
        Dim F = Hauptform()
        Dim E = CType(F.ActiveMdiChild, Global.ADbasic5.FEditorFenster)
        E.SyntaxEdit.Text = "Par_1 = 5"
        E.SyntaxEdit.Position = New Drawing.Point(2, 0)
        E.SyntaxEdit.Focus()
        Application.DoEvents()
        Dim Zeilen = Hilfeaufrufe(Sub() F.HelpToolStripMenuItem.PerformClick())
        ' the topic id is the first four bytes of MD5("PAR_1") as a positive Int32
        Assert.Equal(New String() {
            "hhctrl: HH_DISPLAY_INDEX file=""" & Hilfedatei & """ keyword=""Par_1""",
            "hhctrl: HH_HELP_CONTEXT file=""" & Hilfedatei & """ id=1796289565"}, Zeilen)
        ' F1 in the editor: no HelpRequested on its way up, so it reaches the menu's key, with the same request
        Dim Taste = Message.Create(E.SyntaxEdit.Handle, &H100, New IntPtr(Keys.F1), IntPtr.Zero)
        Assert.Equal(Zeilen, Hilfeaufrufe(Sub() Assert.True(Not CBool(Filtern.Invoke(Nothing, {Taste})) AndAlso E.SyntaxEdit.PreProcessMessage(Taste))))
    End Sub

    <Fact>
    Public Sub ContentsIndexAndInstructionListsOpenTheirPages()
        Dim F = Hauptform()
        Dim Zeilen = Hilfeaufrufe(Sub()
                                      For Each Punkt In {F.ContentsToolStripMenuItem, F.IndexToolStripMenuItem, F.InstructionAlphabetToolStripMenuItem, F.InstructionByTopicToolStripMenuItem, F.ModulListToolStripMenuItem}
                                          Punkt.PerformClick()
                                      Next
                                  End Sub)
        Dim Seite = "hhctrl: HH_DISPLAY_TOPIC file=""" & Hilfedatei & """ page=""/TiCoBasic_Pro-{0}_eng.htm"" window=INSTLST"
        Assert.Equal(New String() {
            "hhctrl: HH_DISPLAY_TOC file=""" & Hilfedatei & """", "hhctrl: HH_DISPLAY_INDEX file=""" & Hilfedatei & """",
            String.Format(Seite, "Alpha"), String.Format(Seite, "Thema"), String.Format(Seite, "ModulUebers")}, Zeilen)
    End Sub

    <Fact>
    Public Sub F1InTheParametersWindowAsksItsTopicId()
        Hauptform()
        ' F1 in the grid, handed to the message filters as Mono's message loop hands each key
        Dim Taste = Message.Create(Global.ADbasic5.My.MyProject.Forms.FPar.DgvParameter.Handle, &H100, New IntPtr(Keys.F1), IntPtr.Zero)
        Dim Zeilen = Hilfeaufrufe(Sub() Assert.True(CBool(Filtern.Invoke(Nothing, New Object() {Taste}))))
        Assert.Equal(New String() {"hhctrl: HH_HELP_CONTEXT file=""" & Hilfedatei & """ id=20200"}, Zeilen)
    End Sub

End Class
