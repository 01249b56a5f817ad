' The Process and Lib options (kept, shown in the editor's status bar, saved in the file header) and
' the Settings dialog (applied to the open editors, kept in the registry), run through FHauptform.OptionsAktionen.
Public Class OptionsSettingsTests

    ''' <summary>A new editor, its header written to a temporary file and read back.</summary>
    Private Shared Function Header(ByVal E As Global.ADbasic5.FEditorFenster, ByVal Typ As Global.ADbasic5.ClassDateiInfo.eDateityp) As String
        ' A GUID in its N format (32 hex digits, no dashes) gives each call its own file in the
        ' temp folder, so a header written by an earlier call or test is never the one read back.
        Dim Datei = IO.Path.Combine(IO.Path.GetTempPath(), "opt-" & Guid.NewGuid().ToString("N") & ".bas")
        E.DateiInfo.Datei_SpeichernAls(Datei, Typ)
        ' ISO-8859-1 maps every byte to one character, so the Matches patterns below see the
        ' header exactly as written, whatever bytes it holds.
        Return IO.File.ReadAllText(Datei, Text.Encoding.GetEncoding("iso8859-1"))
    End Function

    <Fact>
    Public Sub ProcessOptionsShownInTheStatusBarAndSavedInTheHeader()
        ' Hauptform shows the shared main form only once, so each test opens its own new editor
        ' and checks that one rather than the start editor.
        Dim F = IdeStartTests.Hauptform()
        Dim PO = Global.ADbasic5.My.MyProject.Forms.FProcessOptions
        F.ActionFileNew.Execute()
        Dim E = CType(F.ActiveMdiChild, Global.ADbasic5.FEditorFenster)
        ' The answer fills the Process Options dialog and clicks OK itself, then returns None so
        ' MitDialogen leaves the DialogResult alone; the editor's status bar then shows 3, 2000,
        ' Low and Off for Process 3, low priority, no optimisation and delay 2000.
        IdeStartTests.MitDialogen(Sub() F.OptionsAktionen(Global.ADbasic5.FHauptform.eOptionsAction.Process),
                  Function(d)
                      PO.RBProcess3.Checked = True
                      PO.RBPrioLo.Checked = True
                      PO.RBOptimizeNo.Checked = True
                      PO.TBInitialDelay.Text = "2000"
                      PO.BOK.PerformClick()
                      Return DialogResult.None
                  End Function)
        Assert.Equal("3", E.TSLProcess.Text)
        Assert.Equal("2000", E.TSLInitialDelay.Text)
        Assert.Equal("Low", E.TSLPrioritaet.Text)
        Assert.Equal("Off", E.TSLOptimize.Text)
        ' an address that is no number: OK shows the dialog again with the text kept, until it is mended
        Dim Adressen As New List(Of String)
        ' This dialog is handed on twice: the first answer records the kept address 100H and
        ' enters zz, OK shows the dialog again, the VisibleChanged handler takes it out of
        ' Erledigt, and the second answer records zz and enters 10H, which OK accepts.
        IdeStartTests.MitDialogen(Sub() F.OptionsAktionen(Global.ADbasic5.FHauptform.eOptionsAction.Process),
                  Function(d)
                      Adressen.Add(PO.TBSource.Text)
                      PO.RBEventSourceExternal.Checked = True
                      PO.TBSource.Text = If(Adressen.Count = 1, "zz", "10H")
                      PO.BOK.PerformClick()
                      Return DialogResult.None
                  End Function)
        ' The patterns use " +" so any run of spaces between a header key and its value matches.
        Dim Text = Header(E, Global.ADbasic5.ClassDateiInfo.eDateityp.BAS)
        Assert.Matches("Process_Number += 3", Text)
        Assert.Matches("Initial_Processdelay += 2000", Text)
        Assert.Equal({"100H", "zz"}, Adressen)
        Assert.Equal("External", E.TSLEvent.Text)
    End Sub

    <Fact>
    Public Sub LibOptionsNoOptimisationKeptShownAndSaved()
        Dim F = IdeStartTests.Hauptform()
        Dim LO = Global.ADbasic5.My.MyProject.Forms.FLibOptions
        F.ActionFileNew.Execute()
        Dim E = CType(F.ActiveMdiChild, Global.ADbasic5.FEditorFenster)
        ' With the type set to LIB, the same Process action shows FLibOptions instead, which the
        ' Assert.Same in the answer checks.
        E.DateiInfo.DateiTyp = Global.ADbasic5.ClassDateiInfo.eDateityp.LIB
        IdeStartTests.MitDialogen(Sub() F.OptionsAktionen(Global.ADbasic5.FHauptform.eOptionsAction.Process),
                  Function(d)
                      Assert.Same(LO, d)
                      LO.RBOptimizeNo.Checked = True
                      LO.BOK.PerformClick()
                      Return DialogResult.None
                  End Function)
        Assert.Equal("Off", E.TSLOptimize.Text)
        Assert.False(E.TSLProcess.Visible)
        Assert.Matches("Optimize += No", Header(E, Global.ADbasic5.ClassDateiInfo.eDateityp.LIB))
    End Sub

    <Fact>
    Public Sub SettingsAppliedToTheOpenEditorsAndKept()
        Dim F = IdeStartTests.Hauptform()
        Dim S = Global.ADbasic5.My.MyProject.Forms.FSettings
        F.ActionFileNew.Execute()
        Dim E = CType(F.ActiveMdiChild, Global.ADbasic5.FEditorFenster)
        Dim Pfad = "Software\Contoso Instruments\ADwin\TiCo"
        Dim Schluessel = {"Settings\General", "Settings\Syntax", "Settings\Print", "Directory", "Option", "Settings\ADtools"}
        ' Each key is mapped to its values as they were before the test, or to Nothing when the
        ' key did not exist, so the Finally block can put the registry back as it found it.
        Dim Vorher = Schluessel.ToDictionary(Function(k) k, Function(k)
                                                               Using R = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Pfad & "\" & k)
                                                                   Return If(R Is Nothing, Nothing, R.GetValueNames().ToDictionary(Function(n) n, Function(n) R.GetValue(n)))
                                                               End Using
                                                           End Function)
        Dim SyntaxSichtbar As Boolean
        Try
            IdeStartTests.MitDialogen(Sub() F.OptionsAktionen(Global.ADbasic5.FHauptform.eOptionsAction.Settings),
                      Function(d)
                          ' from Syntax Colors back to its parent node: only the parent's panel shows
                          S.TV.SelectedNode = S.TV.Nodes.Find("KEditorSyntax", True)(0)
                          S.TV.SelectedNode = S.TV.Nodes.Find("KEditor", True)(0)
                          SyntaxSichtbar = S.PEditorSyntax.Visible
                          S.cbShowLineNo.Checked = False
                          ' The colour picked for node K4 is read back below from the Comments
                          ' style, in the parser scheme and as the Comments value under
                          ' Settings\Syntax.
                          S.TVSyntax.SelectedNode = S.TVSyntax.Nodes.Find("K4", True)(0)
                          S.CBParserStyleColor.Text = "Red"
                          S.BOK.PerformClick()
                          Return DialogResult.None
                      End Function)
            Assert.False(SyntaxSichtbar)
            ' With line numbers switched off the editor's gutter is 20 wide.
            Assert.Equal(20, E.SyntaxEdit.Gutter.Width)
            Assert.Equal(Color.Red.ToArgb(), CType(E.Parser.Scheme.LexStyles.FindLexStyle("Comments"), QWhale.Syntax.LexStyle).ForeColor.ToArgb())
            Using R = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Pfad & "\Settings\Syntax")
                Assert.Equal("Red", R.GetValue("Comments"))
            End Using
            Using R = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Pfad & "\Settings\General")
                Assert.False(CBool(R.GetValue("ShowLineNumbers")))
            End Using
        Finally
            ' Each key is deleted (False: no error when it is missing) and recreated only if it
            ' existed before, with its old values; a key the test created stays deleted.
            For Each k In Schluessel
                Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(Pfad & "\" & k, False)
                If Vorher(k) IsNot Nothing Then
                    Using R = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Pfad & "\" & k)
                        For Each W In Vorher(k) : R.SetValue(W.Key, W.Value) : Next
                    End Using
                End If
            Next
            ' Cancel reloads the dialog from the registry; the editors get those settings back
            IdeStartTests.MitDialogen(Sub() F.OptionsAktionen(Global.ADbasic5.FHauptform.eOptionsAction.Settings),
                                      Function(d)
                                          S.BAbbruch.PerformClick()
                                          Return DialogResult.None
                                      End Function)
            ' Every open editor is set again from the restored settings, with whether its window
            ' is visible, so later tests that share this main form see the editors as before; each
            ' MDI child must be an FEditorFenster or the cast in this loop throws.
            For Each Kind As Global.ADbasic5.FEditorFenster In F.MdiChildren
                S.setzeEditoreinstellungen(Kind.SyntaxEdit, Kind.FensterIstSichtbar)
            Next
        End Try
    End Sub
End Class
