' The file, project and editing jobs of the IDE (ADbasic5) run as a user runs them: through the menu items, toolbar buttons and
' context menus FHauptform binds to its actions, on files made here; the modal dialogs they show are answered by a timer.
Public Class FileProjectEditTests

    Private Shared ReadOnly Ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), "FileProjectEditTests")
    Private Const Kopf As String = "'<TiCoBasic Header, Headerversion 001.001>" & vbCrLf & "'<Header End>" & vbCrLf

    ''' <summary>The main form as the program makes it, shown once with its start dialogs cancelled.</summary>
    Private Shared Function Hauptform() As Global.ADbasic5.FHauptform
        Return IdeStartTests.Hauptform()
    End Function

    ''' <summary>A non-public field or property of Obj (declared on Typ or Obj's own type).</summary>
    Private Shared Function Glied(ByVal Obj As Object, ByVal Name As String, Optional ByVal Typ As Type = Nothing) As Object
        Typ = If(Typ, Obj.GetType())
        Const B = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
        Dim Fi = Typ.GetField(Name, B)
        If Fi IsNot Nothing Then Return Fi.GetValue(Obj)
        Return Typ.GetProperty(Name, B).GetValue(Obj)
    End Function

    ''' <summary>Fills the file dialog D as a user does (file type by filter index, name) and presses its Open/Save button.</summary>
    Friend Shared Function Waehlen(ByVal D As Form, ByVal Pfad As String, Optional ByVal Filter As Integer = 0) As DialogResult
        If D.GetType().Name <> "DialogForm" Then Return DialogResult.Yes
        Dim FD = Glied(D, "owner")
        If Filter > 0 Then CType(Glied(FD, "fileTypeComboBox", GetType(FileDialog)), ComboBox).SelectedIndex = Filter - 1
        CType(Glied(FD, "fileNameComboBox", GetType(FileDialog)), ComboBox).Text = Pfad
        Dim Knopf = CType(Glied(FD, "openSaveButton", GetType(FileDialog)), Button)
        D.BeginInvoke(New Action(AddressOf Knopf.PerformClick))
        Return DialogResult.None
    End Function

    ''' <summary>Clicks the button named Name in dialog D.</summary>
    Private Shared Function Druecken(ByVal D As Form, ByVal Name As String) As DialogResult
        Dim Knopf = CType(D.Controls.Find(Name, True)(0), Button)
        D.BeginInvoke(New Action(AddressOf Knopf.PerformClick))
        Return DialogResult.None
    End Function

    Private Shared Function Datei(ByVal Name As String, ByVal Text As String) As String
        Dim P = IO.Path.Combine(Ordner, Name)
        IO.File.WriteAllText(P, Text, System.Text.Encoding.GetEncoding("iso8859-1"))
        Return P
    End Function

    Private Shared Function Aktiv(ByVal F As Global.ADbasic5.FHauptform) As Global.ADbasic5.FEditorFenster
        Return CType(F.ActiveMdiChild, Global.ADbasic5.FEditorFenster)
    End Function

    Private Shared Function Offen(ByVal F As Global.ADbasic5.FHauptform, ByVal Name As String) As Global.ADbasic5.FEditorFenster
        Return F.MdiChildren.Cast(Of Global.ADbasic5.FEditorFenster)().FirstOrDefault(Function(x) x.Visible AndAlso x.DateiInfo.Dateiname = Name)
    End Function

    Private Shared Sub AlleSchliessen(ByVal F As Global.ADbasic5.FHauptform, Optional ByVal Neu As Boolean = False)
        IdeStartTests.MitDialogen(Sub()
                      For Each C In F.MdiChildren : C.Close() : Next
                  End Sub, Function(D) DialogResult.No)
        ' a test leaves an untitled editor open, as the IDE starts
        If Neu Then F.NewToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub FileNewOpenSaveSaveAsAndClose()
        Dim F = Hauptform()
        If IO.Directory.Exists(Ordner) Then IO.Directory.Delete(Ordner, True)
        IO.Directory.CreateDirectory(Ordner)
        ' New: an untitled editor
        F.NewToolStripMenuItem.PerformClick()
        Assert.Matches("^TiCoBasic\d+$", Aktiv(F).DateiInfo.Dateiname)
        ' Open through the dialog: a TiCoBasic header opens; an ADbasic header offers the FDatei dialog (cancelled: nothing opens)
        Dim A = Datei("open.bas", Kopf & "Event:" & vbCrLf & "  Par_1 = 1" & vbCrLf & "  Par_2 = 2" & vbCrLf)
        Dim B = Datei("adb.bas", "'<ADbasic Header, Headerversion 001.001>" & vbCrLf & "Event:" & vbCrLf)
        IdeStartTests.MitDialogen(Sub() F.OpenToolStripMenuItem.PerformClick(), Function(D) Waehlen(D, A))
        Assert.Equal("open.bas", Aktiv(F).DateiInfo.Dateiname)
        Assert.StartsWith("FDatei:", IdeStartTests.MitDialogen(Sub() Global.ADbasic5.My.MyProject.Forms.FDatei.Datei_Typabhaengig_Oeffnen(B), Function(D) Druecken(D, "BCancel"))(0))
        Assert.Null(Offen(F, "adb.bas"))
        ' Save: header with the process settings and the bookmark, the .BAK copy, the star gone
        Dim E = Offen(F, "open.bas")
        E.SyntaxEdit.Source.BookMarks.ToggleBookMark(New Point(0, 1), Integer.MaxValue)
        E.SyntaxEdit.Selection.ChangeBlock(Function(s) If(s = "", "  Par_3 = 3", s), True, True)
        Assert.True(E.DateiInfo.Geaendert)
        F.SaveToolStripMenuItem.PerformClick()
        Dim Inhalt = IO.File.ReadAllText(A).Replace(vbCr, "")
        Assert.StartsWith("'<TiCoBasic Header, Headerversion 001.001>", Inhalt)
        Assert.Matches("' Process_Number +\= 1", Inhalt)
        Assert.Matches("' Bookmarks +\= 1", Inhalt)
        Assert.Contains("'<Header End>" & vbLf & "Event:" & vbLf & "  Par_1 = 1", Inhalt)
        Assert.Contains("  Par_3 = 3", Inhalt)
        Assert.True(IO.File.Exists(IO.Path.ChangeExtension(A, ".BAK")))
        Assert.False(E.DateiInfo.Geaendert)
        ' changed on disk: Save offers FDateiGeaendertDialog, "load from disk" loads the other version
        IO.File.WriteAllText(A, Kopf & "Event:" & vbCrLf & "  Par_9 = 9" & vbCrLf)
        IO.File.SetLastWriteTime(A, DateTime.Now.AddMinutes(1))
        Assert.StartsWith("FDateiGeaendertDialog:", IdeStartTests.MitDialogen(Sub() F.SaveToolStripMenuItem.PerformClick(), Function(D) Druecken(D, "BLaden"))(0))
        Assert.Contains("Par_9", E.SyntaxEdit.Text)
        ' Save As with the Lib filter: type LIB by the filter, the LIB header, the tab renamed
        IdeStartTests.MitDialogen(Sub() F.SaveAsToolStripMenuItem.PerformClick(), Function(D) Waehlen(D, IO.Path.Combine(Ordner, "lib1"), 3))
        Assert.Equal(Global.ADbasic5.ClassDateiInfo.eDateityp.LIB, E.DateiInfo.DateiTyp)
        Assert.Matches("' Lib_File +\= Yes", IO.File.ReadAllText(IO.Path.Combine(Ordner, "lib1.bas")))
        Assert.Equal("lib1.bas", E.DateiInfo.Dateiname)
        ' Close with its save prompt: Cancel keeps the window, No closes it and leaves the file
        E.SyntaxEdit.Selection.ChangeBlock(Function(s) If(s = "", "  Par_4 = 4", s), True, True)
        Assert.Contains("lib1.bas", IdeStartTests.MitDialogen(Sub() F.CloseToolStripMenuItem.PerformClick(), Function(D) DialogResult.Cancel)(0))
        Assert.Same(E, Offen(F, "lib1.bas"))
        IdeStartTests.MitDialogen(Sub() F.CloseToolStripMenuItem.PerformClick(), Function(D) DialogResult.No)
        Assert.Null(Offen(F, "lib1.bas"))
        Assert.DoesNotContain("Par_4", IO.File.ReadAllText(IO.Path.Combine(Ordner, "lib1.bas")))
        AlleSchliessen(F, True)
    End Sub

    <Fact>
    Public Sub RecentFilesAndDroppedFilesOpen()
        Dim F = Hauptform()
        IO.Directory.CreateDirectory(Ordner)
        Dim A = Datei("recent.bas", Kopf & "Event:" & vbCrLf)
        Dim B = Datei("dropped.inc", Kopf & "Dim x As Long" & vbCrLf)
        Global.ADbasic5.My.MyProject.Forms.FDatei.Datei_Typabhaengig_Oeffnen(B)
        Global.ADbasic5.My.MyProject.Forms.FDatei.Datei_Typabhaengig_Oeffnen(A)
        AlleSchliessen(F)
        ' the newest file heads File > Recent Files; its item opens it again
        Dim Eintrag = CType(F.RecentFilesToolStripMenuItem.DropDownItems(0), ToolStripMenuItem)
        Assert.Equal(A, CStr(Eintrag.Tag))
        Assert.Equal(B, CStr(F.RecentFilesToolStripMenuItem.DropDownItems(1).Tag))
        Eintrag.PerformClick()
        Assert.NotNull(Offen(F, "recent.bas"))
        ' a file dropped onto the window opens
        Dim Daten As New DataObject(DataFormats.FileDrop, New String() {B})
        GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, New Object() {New DragEventArgs(Daten, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)})
        Assert.NotNull(Offen(F, "dropped.inc"))
        AlleSchliessen(F, True)
    End Sub

    <Fact>
    Public Sub ProjectNewAddSaveRemoveSaveAllCloseAndOpen()
        Dim F = Hauptform()
        Dim P = Global.ADbasic5.My.MyProject.Forms.FProject
        Dim LV = CType(Glied(P, "ListView"), ListView)
        IO.Directory.CreateDirectory(Ordner)
        AlleSchliessen(F)
        IdeStartTests.MitDialogen(Sub() F.NewProjectToolStripMenuItem.PerformClick(), Function(D) DialogResult.No)
        Assert.Equal(" ", P.AktuellesProjekt)
        Dim A = Datei("p1.bas", Kopf & "Event:" & vbCrLf)
        ' p2.inc lies in a folder beside the project's, whose name starts as the project folder's does
        IO.Directory.CreateDirectory(Ordner & "2")
        Dim B = IO.Path.GetFullPath(Datei(IO.Path.Combine("..", "FileProjectEditTests2", "p2.inc"), Kopf & "Dim y As Long" & vbCrLf))
        Global.ADbasic5.My.MyProject.Forms.FDatei.Datei_Typabhaengig_Oeffnen(A)
        F.AddToToolStripMenuItem.PerformClick()
        Global.ADbasic5.My.MyProject.Forms.FDatei.Datei_Typabhaengig_Oeffnen(B)
        F.AddToProjectToolStripMenuItem.PerformClick()
        Assert.Equal({"p1.bas", "p2.inc"}, LV.Items.Cast(Of ListViewItem)().Select(Function(x) x.Text).ToArray())
        Assert.True(P.ProjektWurdeGeaendert)
        ' Save of the untitled project asks for a name
        Dim Tbp = IO.Path.Combine(Ordner, "proj.tbp")
        IdeStartTests.MitDialogen(Sub() F.SaveProjectToolStripMenuItem.PerformClick(), Function(D) Waehlen(D, Tbp))
        Assert.StartsWith("TiCoBasic Project File 1002000", IO.File.ReadAllText(Tbp))
        Assert.Contains(Ordner & "2", IO.File.ReadAllText(Tbp))
        Assert.False(P.ProjektWurdeGeaendert)
        ' Remove the second entry from the Project window's context menu
        LV.Items(1).Selected = True
        P.ContextMenuProject.Items("RemoveFromProjectToolStripMenuItem").PerformClick()
        Assert.Equal(1, LV.Items.Count)
        ' Save As, then Save All Files of Project saves the changed file and the project
        Dim Tbp2 = IO.Path.Combine(Ordner, "proj2.tbp")
        IdeStartTests.MitDialogen(Sub() F.SaveProjectAsToolStripMenuItem.PerformClick(), Function(D) Waehlen(D, Tbp2))
        Assert.Equal(Tbp2, CStr(F.RecentProjectsToolStripMenuItem.DropDownItems(0).Tag))
        Offen(F, "p1.bas").SyntaxEdit.Selection.ChangeBlock(Function(s) If(s = "", "  Par_5 = 5", s), True, True)
        F.SaveAllFilesOfProjectToolStripMenuItem.PerformClick()
        Assert.Contains("Par_5", IO.File.ReadAllText(A))
        Assert.Equal(1, CInt(IO.File.ReadAllLines(Tbp2)(1)))
        ' Close, then Open the .tbp: its entry comes back, its file opened as it was saved
        F.CloseProjectToolStripMenuItem.PerformClick()
        Assert.Equal("", P.AktuellesProjekt)
        Assert.Null(Offen(F, "p1.bas"))
        IdeStartTests.MitDialogen(Sub() F.OpenProjectToolStripMenuItem.PerformClick(), Function(D) Waehlen(D, Tbp2))
        Assert.Equal(Tbp2, P.AktuellesProjekt)
        Assert.Equal("p1.bas", LV.Items(0).Text)
        Assert.NotNull(Offen(F, "p1.bas"))
        ' recent projects: the item opens the project
        F.CloseProjectToolStripMenuItem.PerformClick()
        F.RecentProjectsToolStripMenuItem.DropDownItems(0).PerformClick()
        Assert.Equal(Tbp2, P.AktuellesProjekt)
        IdeStartTests.MitDialogen(Sub() F.NewProjectToolStripMenuItem.PerformClick(), Function(D) DialogResult.No)
        AlleSchliessen(F, True)
    End Sub

    <Fact>
    Public Sub ProjectWindowContextMenuDoubleClickAndSaveChangedProject()
        Dim F = Hauptform()
        Dim P = Global.ADbasic5.My.MyProject.Forms.FProject
        Dim LV = CType(Glied(P, "ListView"), ListView)
        Dim Menue = P.ContextMenuProject.Items
        IO.Directory.CreateDirectory(Ordner)
        AlleSchliessen(F)
        IdeStartTests.MitDialogen(Sub() F.NewProjectToolStripMenuItem.PerformClick(), Function(D) DialogResult.No)
        Dim A = Datei("c1.bas", Kopf & "Event:" & vbCrLf)
        Dim B = Datei("c2.inc", Kopf & "Dim z As Long" & vbCrLf)
        Global.ADbasic5.My.MyProject.Forms.FDatei.Datei_Typabhaengig_Oeffnen(A)
        Global.ADbasic5.My.MyProject.Forms.FDatei.Datei_Typabhaengig_Oeffnen(B)
        ' Add Open Files to Project
        Menue("AddOpenFilesToProjectToolStripMenuItem").PerformClick()
        Assert.Equal(2, LV.Items.Count)
        ' Open on a selected entry, and a double click on it, open its closed file
        IdeStartTests.MitDialogen(Sub() Offen(F, "c1.bas").Close(), Function(D) DialogResult.No)
        LV.Items(0).Selected = True
        Menue("OpenToolStripMenuItem").PerformClick()
        Assert.NotNull(Offen(F, "c1.bas"))
        Offen(F, "c1.bas").Close()
        LV.Items(0).Selected = True
        GetType(Control).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(LV, New Object() {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
        Assert.NotNull(Offen(F, "c1.bas"))
        ' Save All Files of Project: the changed file is saved, the untitled project asks for its name
        Offen(F, "c1.bas").SyntaxEdit.Selection.ChangeBlock(Function(s) If(s = "", "  Par_6 = 6", s), True, True)
        Dim Tbp = IO.Path.Combine(Ordner, "ctx.tbp")
        IdeStartTests.MitDialogen(Sub() Menue("SaveAllFilesOfProjectToolStripMenuItem").PerformClick(), Function(D) Waehlen(D, Tbp))
        Assert.Contains("Par_6", IO.File.ReadAllText(A))
        Assert.Equal(2, CInt(IO.File.ReadAllLines(Tbp)(1)))
        ' "Save changed project?" answered Yes saves it, on New Project and on opening a project
        LV.SelectedItems.Clear()
        LV.Items(1).Selected = True
        Menue("RemoveFromProjectToolStripMenuItem").PerformClick()
        IdeStartTests.MitDialogen(Sub() F.NewProjectToolStripMenuItem.PerformClick(), Function(D) DialogResult.Yes)
        Assert.Equal(1, CInt(IO.File.ReadAllLines(Tbp)(1)))
        IdeStartTests.MitDialogen(Sub() Global.ADbasic5.My.MyProject.Forms.FDatei.Datei_Typabhaengig_Oeffnen(Tbp), Function(D) DialogResult.No)
        Global.ADbasic5.My.MyProject.Forms.FDatei.Datei_Typabhaengig_Oeffnen(B)
        F.AddToToolStripMenuItem.PerformClick()
        IdeStartTests.MitDialogen(Sub() Global.ADbasic5.My.MyProject.Forms.FDatei.Datei_Typabhaengig_Oeffnen(Tbp), Function(D) DialogResult.Yes)
        Assert.Equal(2, CInt(IO.File.ReadAllLines(Tbp)(1)))
        IdeStartTests.MitDialogen(Sub() F.NewProjectToolStripMenuItem.PerformClick(), Function(D) DialogResult.No)
        AlleSchliessen(F, True)
    End Sub

    <Fact>
    Public Sub EditingFromMenusToolbarsAndContextMenu()
        Dim F = Hauptform()
        IO.Directory.CreateDirectory(Ordner)
        AlleSchliessen(F)
        Dim A = Datei("e1.bas", Kopf & "Function F1(x) As Long" & vbCrLf & "F1 = x" & vbCrLf & "EndFunction" & vbCrLf & "Event:" & vbCrLf & "  If Par_1 > 1 Then" & vbCrLf & "    Par_2 = 2" & vbCrLf & "  EndIf" & vbCrLf)
        Dim B = Datei("e2.bas", Kopf & "Event:" & vbCrLf & "  Par_3 = 3" & vbCrLf)
        Global.ADbasic5.My.MyProject.Forms.FDatei.Datei_Typabhaengig_Oeffnen(A)
        Dim E1 = Aktiv(F), S1 = E1.SyntaxEdit
        Global.ADbasic5.My.MyProject.Forms.FDatei.Datei_Typabhaengig_Oeffnen(B)
        Dim E2 = Aktiv(F), S2 = E2.SyntaxEdit
        Dim AutoIndent = CType(Glied(Global.ADbasic5.My.MyProject.Forms.FSettings, "CBAutoindent"), CheckBox)
        Dim Abschnitte = CType(Glied(Global.ADbasic5.My.MyProject.Forms.FSettings, "CBIndentSections"), CheckBox)
        Dim Vorher = {AutoIndent.Checked, Abschnitte.Checked}
        AutoIndent.Checked = False
        ' bookmarks: toggle in both files, next and previous cross into the other file, delete all
        S2.Position = New Point(0, 1)
        F.ToolStripButtonSetResetBookmark.PerformClick()
        E1.Activate()
        S1.Position = New Point(0, 5)
        F.ToolStripButtonSetResetBookmark.PerformClick()
        Assert.Equal(1, S1.Source.BookMarks.Count)
        S1.Position = New Point(0, 6)
        F.ToolStripButtonNextBookmark.PerformClick()
        Assert.Same(E2, Aktiv(F))
        Assert.Equal(1, S2.Position.Y)
        F.ToolStripButtonPrevBookmark.PerformClick()
        Assert.Same(E1, Aktiv(F))
        Assert.Equal(5, S1.Position.Y)
        IdeStartTests.MitDialogen(Sub() F.ToolStripButtonDeleteAllBookmarks.PerformClick(), Function(D) DialogResult.Yes)
        Assert.Equal(0, S1.Source.BookMarks.Count + S2.Source.BookMarks.Count)
        ' comment (menu) the caret line, which also indents "F1 = x": undone in one step (menu), redone (toolbar); uncomment (toolbar)
        Dim Ungeaendert = S1.Text
        F.CommentBlockToolStripMenuItem.PerformClick()
        Assert.Equal("    'Par_2 = 2", S1.Lines(5))
        F.UndoToolStripMenuItem.PerformClick()
        Assert.Equal(Ungeaendert, S1.Text)
        F.ToolStripButtonRedo.PerformClick()
        Assert.Equal("    'Par_2 = 2", S1.Lines(5))
        F.ToolStripButtonUncomment.PerformClick()
        Assert.Equal("    Par_2 = 2", S1.Lines(5))
        ' indent and outdent from the editor's context menu
        S1.Selection.SelectLine()
        F.IndentToolStripMenuItem.PerformClick()
        Assert.NotEqual("    Par_2 = 2", S1.Lines(5))
        F.OutdentToolStripMenuItem.PerformClick()
        Assert.Equal("    Par_2 = 2", S1.Lines(5))
        ' mark the control block under the last right click, then unmark it
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(S1, New Object() {New MouseEventArgs(MouseButtons.Right, 1, 30, CInt(Glied(S1, "LineHeight")) * 4 + 2, 0)})
        F.MarkControlblockToolStripMenuItem.PerformClick()
        Dim Stile As New ArrayList
        S1.Source.LineStyles.GetLineStyles(6, Stile)
        Assert.NotEmpty(Stile)
        F.UnmarkControlblockToolStripMenuItem.PerformClick()
        Stile.Clear()
        S1.Source.LineStyles.GetLineStyles(6, Stile)
        Assert.Empty(Stile)
        ' select all, copy, cut and paste (Edit menu and context menu) on the focused editor
        S1.Focus()
        F.SelectAllToolStripMenuItem.PerformClick()
        Dim Text = S1.Text
        F.ToolStripMenuItemCopy.PerformClick()
        F.CutToolStripMenuItem.PerformClick()
        Assert.Equal("", S1.Text)
        F.ToolStripMenuItemPaste.PerformClick()
        Assert.Equal(Text, S1.Text)
        ' the Edit menu opened over the Project window greys Find and Go To; closed, their shortcuts work again
        F.ActiveControl = CType(Glied(Global.ADbasic5.My.MyProject.Forms.FProject, "ListView"), Control)
        F.EditMenu.ShowDropDown()
        Assert.False(F.FindToolStripMenuItem.Enabled)
        F.EditMenu.HideDropDown()
        Assert.True(F.FindToolStripMenuItem.Enabled AndAlso F.ActionGotoLine.Enabled)
        ' toggle folding collapses the Function block
        F.TSBToggleOutlining.PerformClick()
        Dim Bereiche As New ArrayList
        DirectCast(S1.Outlining, QWhale.Editor.ICollapsable).GetOutlineRanges(Bereiche)
        Assert.Contains(Bereiche.Cast(Of QWhale.Syntax.OutlineRange)(), Function(R) Not R.Visible)
        AutoIndent.Checked = Vorher(0)
        Abschnitte.Checked = Vorher(1)
        AlleSchliessen(F, True)
    End Sub

    <Fact>
    Public Sub PrintAndPrinterSetupWithoutAPrinter()
        Dim F = Hauptform()
        ' the print dialog answered OK, then the page setup: each says so
        Dim Gesehen = IdeStartTests.MitDialogen(Sub() F.PrintToolStripMenuItem.PerformClick(), Function(D) DialogResult.OK)
        Gesehen.AddRange(IdeStartTests.MitDialogen(Sub() F.PrintSetupToolStripMenuItem.PerformClick()))
        Assert.StartsWith("DialogForm: Printer", Gesehen(0))
        Assert.Equal({"No printers are installed.", "No printers are installed."}, Gesehen.Skip(1))
    End Sub

    <Fact>
    Public Sub JumpToDeclarationIntoIncludeAndDeclarationsWindow()
        Dim F = Hauptform()
        IO.Directory.CreateDirectory(Ordner)
        AlleSchliessen(F)
        Dim Inc = CType(Glied(Global.ADbasic5.My.MyProject.Forms.FSettings, "UCdirINC"), Global.ADbasic5.UCdirSelect)
        Dim IncVorher = Inc.Directory
        Inc.Directory = Ordner & IO.Path.DirectorySeparatorChar
        Datei("decl.inc", Kopf & "Function Add1(x) As Long" & vbCrLf & "  Add1 = x + 1" & vbCrLf & "EndFunction" & vbCrLf)
        Dim A = Datei("main.bas", Kopf & "#Include decl.inc" & vbCrLf & "Dim Wert As Long" & vbCrLf & "Event:" & vbCrLf & "  Wert = Add1(Wert)" & vbCrLf)
        Global.ADbasic5.My.MyProject.Forms.FDatei.Datei_Typabhaengig_Oeffnen(A)
        Dim E = Aktiv(F)
        ' the include is opened hidden for the lookup
        Assert.Contains(F.MdiChildren.Cast(Of Global.ADbasic5.FEditorFenster)(), Function(C) Not C.Visible AndAlso C.DateiInfo.Dateiname = "decl.inc")
        ' jump to declaration (menu) in the file, then (toolbar) into the include
        E.SyntaxEdit.Focus()
        E.SyntaxEdit.Position = New Point(3, 3)
        F.JumpToDeclarationToolStripMenuItem.PerformClick()
        Assert.Equal(1, E.SyntaxEdit.Position.Y)
        E.SyntaxEdit.Position = New Point(10, 3)
        F.TSBJumpToDeclaration.PerformClick()
        Assert.Equal("decl.inc", Aktiv(F).DateiInfo.Dateiname)
        Assert.Equal(0, Aktiv(F).SyntaxEdit.Position.Y)
        ' the Declarations window: a tab per file and "All", sorted by a column, in groups
        E.Activate()
        F.ShowAllDeclarationsStripMenuItem.PerformClick()
        Dim W = Global.ADbasic5.My.MyProject.Forms.FShowDeclarations
        Assert.Equal("Declarations - [main.bas]", W.Text)
        Dim TC = CType(Glied(W, "TC"), TabControl)
        Assert.Equal({"main.bas", "System", "decl.inc", "All"}, TC.TabPages.Cast(Of TabPage)().Select(Function(T) T.Text).ToArray())
        TC.SelectedIndex = 3
        Dim LV = CType(TC.TabPages(3).Controls(0), ListView)
        Dim Namen = LV.Items.Cast(Of ListViewItem)().Select(Function(I) I.SubItems(1).Text).ToList()
        Assert.Contains("Add1", Namen)
        Assert.Contains("Wert", Namen)
        GetType(ListView).GetMethod("OnColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(LV, New Object() {New ColumnClickEventArgs(4)})
        Dim Dateien = LV.Items.Cast(Of ListViewItem)().Select(Function(I) I.SubItems(4).Text).ToList()
        Assert.Equal(Dateien.OrderBy(Function(D) D, StringComparer.CurrentCulture), Dateien)
        CType(Glied(W, "CBShowGroups"), CheckBox).Checked = True
        Assert.NotEmpty(LV.Groups)
        W.Close()
        Inc.Directory = IncVorher
        AlleSchliessen(F, True)
    End Sub
End Class
