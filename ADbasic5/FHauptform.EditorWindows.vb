' Connects the MDI editor windows to the main window. It enables and disables toolbar and
' edit-menu actions from the active child and the focused control, and sends clipboard commands to
' either a SyntaxEdit or a TextBox. It opens, saves and closes editor windows, matching file paths
' without regard to case. neues_Editorfenster is the central path: it closes a hidden window for
' the same file, stops if the file is already open, creates the child, applies settings, attaches
' handlers, loads the file, shows the window and registers it with FProject. The editor calls
' doOpenInclude, which loads includes into hidden windows through neues_Editorfenster and follows
' their own includes, using a shared list so that no path is processed twice. Load wires the tool
' windows and the device timer events together.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports SoldeVia.Syntax
Imports QWhale.Syntax
Imports QWhale.Common
Imports SoldeVia.AlreVia
Imports QWhale.Editor

Imports System.ComponentModel

Partial Public Class FHauptform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Called from Activated. With no active child, every editor action is disabled and the method
    ''' returns early. Otherwise undo and redo follow the active source's CanUndo and CanRedo, and
    ''' the remaining actions are enabled.
    ''' </summary>
    Public Sub Editor_Toolbar_einstellen()

        If ActiveMdiChild Is Nothing Then
            Me.ActionToggleBookMark.Enabled = False
            Me.ActionPrevBookMark.Enabled = False
            Me.ActionNextBookMark.Enabled = False
            Me.ActionDeleteAllBookMarks.Enabled = False
            Me.ActionComment.Enabled = False
            Me.ActionUnComment.Enabled = False
            Me.ActionDeclarationInfo.Enabled = False
            Me.ActionCodeSnippets.Enabled = False
            Me.ActionUndo.Enabled = False
            Me.ActionRedo.Enabled = False
            Me.ActionMarkControlblock.Enabled = False
            Me.ActionUnmarkControlBlock.Enabled = False
            Me.ActionOutdent.Enabled = False
            Me.ActionIndent.Enabled = False
            Me.ActionShowAllDeclarations.Enabled = False
            Me.ActionOutline.Enabled = False
            Me.ActionJumpToDeclaration.Enabled = False
            Exit Sub
        End If


        Dim SE As SyntaxEdit
        ' The cast assumes every MDI child is an FEditorFenster; any other child type would throw
        ' InvalidCastException here.
        SE = CType(ActiveMdiChild, FEditorFenster).SyntaxEdit
        Me.ActionToggleBookMark.Enabled = True
        Me.ActionPrevBookMark.Enabled = True
        Me.ActionNextBookMark.Enabled = True
        Me.ActionDeleteAllBookMarks.Enabled = True
        Me.ActionComment.Enabled = True
        Me.ActionUnComment.Enabled = True
        Me.ActionDeclarationInfo.Enabled = True
        Me.ActionCodeSnippets.Enabled = True
        Me.ActionUndo.Enabled = SE.Source.CanUndo
        Me.ActionRedo.Enabled = SE.Source.CanRedo
        Me.ActionMarkControlblock.Enabled = True
        Me.ActionUnmarkControlBlock.Enabled = True
        ' Manual indent and outdent are offered only while FSettings.AutoIndent is off, so the two
        ' settings never work on the same lines.
        Me.ActionOutdent.Enabled = Not FSettings.AutoIndent
        Me.ActionIndent.Enabled = Not FSettings.AutoIndent
        Me.ActionShowAllDeclarations.Enabled = True
        Me.ActionOutline.Enabled = True
        Me.ActionJumpToDeclaration.Enabled = True

    End Sub

    ''' <summary>
    ''' Recomputes the edit actions each time the menu opens, based on the control returned by
    ''' getActiveControl. A SyntaxEdit gets find, replace and goto, plus cut, copy and paste driven
    ''' by its selection. A TextBox gets only clipboard and select-all, with paste always on. Any
    ''' other control disables all of them.
    ''' </summary>
    Private Sub EditMenu_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditMenu.DropDownOpened

        Dim control As Object = getActiveControl(Me)

        If TypeOf control Is SyntaxEdit Then

            Dim AktivesEditorControl As SyntaxEdit
            AktivesEditorControl = CType(control, SyntaxEdit)
            ActionFind.Enabled = True
            ActionFindNext.Enabled = True
            ActionReplace.Enabled = True
            ActionGotoLine.Enabled = True
            ActionCut.Enabled = AktivesEditorControl.Selection.CanCut
            ActionCopy.Enabled = AktivesEditorControl.Selection.CanCopy
            ActionSelectAll.Enabled = AktivesEditorControl.Text <> ""
            ActionPaste.Enabled = AktivesEditorControl.Selection.CanPaste

        ElseIf TypeOf control Is TextBox Then

            Dim AktivesEditorControl As TextBox
            AktivesEditorControl = CType(control, TextBox)
            ActionSelectAll.Enabled = AktivesEditorControl.Text <> ""
            ActionFind.Enabled = False
            ActionFindNext.Enabled = False
            ActionReplace.Enabled = False
            ActionGotoLine.Enabled = False
            ActionCut.Enabled = AktivesEditorControl.SelectedText <> ""
            ActionCopy.Enabled = AktivesEditorControl.SelectedText <> ""
            ActionPaste.Enabled = True
        Else
            ActionCut.Enabled = False
            ActionCopy.Enabled = False
            ActionPaste.Enabled = False
            ActionSelectAll.Enabled = False
            ActionFind.Enabled = False
            ActionFindNext.Enabled = False
            ActionReplace.Enabled = False
            ActionGotoLine.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Every edit action is switched back on once the menu closes, so the menu state never outlives
    ''' the menu. Whether an action actually does anything is decided later in CutCopyPasteAktion,
    ''' from the control that has focus at that moment.
    ''' </summary>
    Private Sub EditMenu_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditMenu.DropDownClosed

        Me.ActionCut.Enabled = True
        Me.ActionCopy.Enabled = True
        Me.ActionPaste.Enabled = True
        Me.ActionSelectAll.Enabled = True
        Me.ActionFind.Enabled = True
        Me.ActionFindNext.Enabled = True
        Me.ActionReplace.Enabled = True
        Me.ActionGotoLine.Enabled = True
    End Sub

    ''' <summary>
    ''' Shared handler for the clipboard actions; the sender's Daten carries the eAction value that
    ''' chooses copy, cut, paste or select all.
    ''' </summary>
    Private Sub doActionCutCopyPaste(ByVal sender As ClassAction, ByVal e As System.EventArgs)

        CutCopyPasteAktion(sender.Daten)
    End Sub

    ''' <summary>
    ''' Sends the action to the focused control. With no focused control, or a control that is
    ''' neither a SyntaxEdit nor a TextBox, nothing happens. For a SyntaxEdit, copy, cut and paste
    ''' run only while the matching ActionEditor action is enabled, and select-all always runs. A
    ''' TextBox gets no such check.
    ''' </summary>
    Private Sub CutCopyPasteAktion(ByVal Aktion As eAction)

        Dim control As Object
        control = getActiveControl(Me)
        If control Is Nothing Then
            Exit Sub
        End If

        If TypeOf control Is SyntaxEdit Then

            Dim AktivesEditorControl As SyntaxEdit
            AktivesEditorControl = CType(control, SyntaxEdit)

            Select Case Aktion

                Case eAction.copy
                    If ActionEditorCopy.Enabled Then
                        AktivesEditorControl.Selection.Copy()
                    End If

                Case eAction.cut
                    If ActionEditorCut.Enabled Then
                        AktivesEditorControl.Selection.Cut()
                    End If

                Case eAction.paste
                    If ActionEditorPaste.Enabled Then
                        AktivesEditorControl.Selection.Paste()
                    End If
                    ' The refresh runs after every paste request, even when the paste itself was
                    ' skipped.
                    AktivesEditorControl.Refresh()

                Case eAction.selectAll
                    AktivesEditorControl.Selection.SelectAll()


            End Select


        ElseIf TypeOf control Is TextBox Then

            Dim AktivesEditorControl As TextBox
            AktivesEditorControl = CType(control, TextBox)

            Select Case Aktion

                Case eAction.copy
                    AktivesEditorControl.Copy()

                Case eAction.cut
                    AktivesEditorControl.Cut()

                Case eAction.paste
                    AktivesEditorControl.Paste()

                Case eAction.selectAll
                    AktivesEditorControl.SelectAll()

            End Select
        End If
    End Sub

    Private Sub doExitAktion(ByVal sender As ClassAction, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns the editor window for Dateiname, or Nothing when that file is already open in a
    ''' window that stays open. An empty name creates a new untitled document. ShowWindow controls
    ''' showing the window, the recent-files entry and the "already open" dialog. BleibtUnsichtbar
    ''' is passed inverted to the window constructor and the editor settings, and is used for
    ''' windows that only supply include structures.
    ''' </summary>
    Public Function neues_Editorfenster(ByVal Dateiname As String, ByVal ShowWindow As Boolean, Optional ByVal BleibtUnsichtbar As Boolean = False) As FEditorFenster
        Dim Child As FEditorFenster

        Dim ZurueckgeberForm As FEditorFenster = Nothing
        Console.WriteLine(Dateiname)

        ' wenn die Datei schon offen, nur anzeigen, als Fehlermeldung wird es wohl gestorben ->
        ' das gleich frühzeitig abfangen
        ' sonst als ChildForm neue Instanz erzeugen

        For Each A As FEditorFenster In Me.MdiChildren
            ' Only hidden windows are checked here, compared without regard to case. The first
            ' hidden window for the same file is closed, so that the file can then open as a
            ' normal window instead of being reported as already open.
            If Not A.Visible Then
                If String.Compare(A.DateiInfo.DateiNameMitPfad, Dateiname, True) = 0 Then
                    A.Close()
                    Exit For
                End If
            End If
        Next

        ' A window for this file that is still open is activated by IstDieDateiBereitsOffen, and
        ' the function then returns Nothing, so callers must expect a Nothing result.
        If IstDieDateiBereitsOffen(Dateiname) Then
            If ShowWindow Then
                Call InfoDialog(ModulGlobal.eInfo.Die_Datei_ist_bereits_offen)
            End If
            Exit Function
        End If

        Child = New FEditorFenster(Not BleibtUnsichtbar)

        ' The hint is shown only for a real file and is closed again in the Finally block.
        If Dateiname <> "" Then
            FHinweis.Anzeigen("opening " & Path.GetFileName(Dateiname) & " ...")
        End If

        Try

            ' settings des KS einbinden
            FSettings.setzeEditoreinstellungen(Child.SyntaxEdit, Not BleibtUnsichtbar)
            FCompilerOptions.setzeProzessoreinstellung(Child.SyntaxEdit)
            Child.MdiParent = Me
            Child.SyntaxEdit.ContextMenuStrip = ContextMenuEditor
            ' The child's state changes, its right-click line tracking and drag-and-drop on both
            ' the form and the editor all go to main-form handlers. A double-click on the status
            ' strip opens the process options, and include requests go to doOpenInclude.
            AddHandler Child.SyntaxEdit.SourceStateChanged, AddressOf SyntaxEdit_SourceStateChanged
            AddHandler Child.SyntaxEdit.MouseDown, AddressOf SyntaxEdit_MouseDown

            AddHandler Child.DragOver, AddressOf FHauptform_DragOver
            AddHandler Child.DragDrop, AddressOf FHauptform_DragDrop

            AddHandler Child.SyntaxEdit.DragOver, AddressOf FHauptform_DragOver
            AddHandler Child.SyntaxEdit.DragDrop, AddressOf FHauptform_DragDrop

            AddHandler Child.StatusStrip.DoubleClick, AddressOf EditFensterStatusStrip_DoubleClick
            AddHandler Child.eventOpenInclude, AddressOf doOpenInclude

            If Dateiname = "" Then
                ' neuer Dateiname
                Me.m_ChildFormNumber = Me.m_ChildFormNumber + 1
                Child.Infos_Setzen("TiCoBasic" & Me.m_ChildFormNumber)

            Else
                ToolStripStatusLabel.Text = "opening " & System.IO.Path.GetFileName(Dateiname)
                ' DoEvents lets the status label repaint before a load that may take a while.
                System.Windows.Forms.Application.DoEvents()
                Try
                    ' ist eine Datei gewünscht, dann dieses prüfen, den die GUI
                    ' gibt diese sonst ab am Server mit Linux nicht
                    Dim dirInfo As New DirectoryInfo(System.IO.Path.GetDirectoryName(Dateiname))
                    ' The file name is used as a search pattern in its own directory. Exactly one
                    ' match replaces Dateiname with that match's FullName, so the stored path
                    ' takes the casing found on disk. Any exception, such as a path with no
                    ' directory part, is caught and the name is used as given.
                    Dim filInfo As IO.FileInfo() = dirInfo.GetFiles(System.IO.Path.GetFileName(Dateiname))
                    If filInfo IsNot Nothing Then
                        If filInfo.GetLength(0) = 1 Then
                            ' ist es sicher eine Datei, hier noch die Gross/Kleinschreibung
                            ' feststellen
                            Dateiname = filInfo(0).FullName
                        End If
                    End If
                Catch Ex As Exception
                    ' wenn irgendetwas nicht funktioniert, sofort die gewünschte Datei laden
                    ' die evtl. ebenso nicht um exitstiert, das wird dann weiter unten entsprechend
                    ' als Exeption angemeckert
                End Try
                ' Load errors are not caught here; they pass through the Finally block to the
                ' caller, and no form is returned.
                Child.Datei_Laden(Dateiname, False)
                If ShowWindow Then
                    ' Only windows that are shown enter the recent-files list, so loads made only
                    ' for includes leave it unchanged.
                    AddRecentFilesEntry(Dateiname)
                End If
            End If

      AddHandler Child.FormClosing, AddressOf FEditorFenster_FormClosing
      AddHandler Child.FormClosed, AddressOf FEditorFenster_FormClosed


            ' New windows take the system default location; hidden include windows are never
            ' shown.
            If ShowWindow Then
                Child.StartPosition = FormStartPosition.WindowsDefaultLocation
                Child.Show()
            End If
            ' The result is set only after loading and showing have succeeded. The parser display
            ' is then refreshed and the window is registered with FProject, hidden windows
            ' included.
            ZurueckgeberForm = Child
            Child.Parser.Anzeige_Aktualisieren()
            ToolStripStatusLabel.Text = ""
            FProject.Fenster_eintragen(Child)

        Finally
            ' Runs whether loading succeeded or threw, so the hint window does not stay open after
            ' a failure.
            If FHinweis.Visible Then
                FHinweis.Close()
            End If
        End Try


        Return ZurueckgeberForm

    End Function

    Private Sub EditFensterStatusStrip_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A double-click on an editor window's status strip runs the process options action.
        ActionOptionsProcess.Execute()

    End Sub


    'wird vom editor aufgerufen
    Private Sub doOpenInclude(ByVal Editorfenster As FEditorFenster, ByVal Datei As String, ByVal Includeliste As List(Of String), ByVal IncludeStrukturListe As List(Of ClassStruktur), ByVal Prozessor As String)
        ' Resolves an include name requested by an editor's lexer, appends its structure to the
        ' shared lists and follows that file's own includes. Includeliste holds the resolved paths
        ' already processed, which stops repeats and cycles. IncludeStrukturListe grows in step
        ' with it, one lexer Struktur per path.
        Dim InitPfad As String
        Dim DateiMitPfad As String
        Dim lokaleDateiVerwenden As Boolean

        Try
            ' GetDirectoryName throws on invalid path characters; in that case the include is
            ' ignored.
            InitPfad = Path.GetDirectoryName(Datei)
        Catch ex As Exception
            Exit Sub
        End Try
        lokaleDateiVerwenden = True
        ' A name with no directory part counts as local and is looked up in the configured
        ' directories; a name with a directory part is resolved against the including window's
        ' path.
        If Not InitPfad Is Nothing AndAlso InitPfad <> "" Then
            lokaleDateiVerwenden = False
        End If

        If lokaleDateiVerwenden Then
            ' Extensions starting with ".TI", in any case, are looked up in the library directory
            ' and all others in the include directory. The directory string is joined by plain
            ' concatenation, so it must end with a separator; for example, "util.inc" becomes the
            ' include directory followed by "util.inc".
            If (Path.GetExtension(Datei).ToUpper.StartsWith(".TI")) Then
                DateiMitPfad = FSettings.UCdirLIB.Directory & Datei
            Else
                DateiMitPfad = FSettings.UCdirINC.Directory & Datei
            End If
        Else
            DateiMitPfad = Path.Combine(Editorfenster.DateiInfo.Pfad, Datei)
            Try
                ' Normalizes segments such as ".."; if this fails, the combined path is kept as it
                ' is.
                DateiMitPfad = Path.GetFullPath(DateiMitPfad)
            Catch ex As Exception
            End Try
        End If

        ' An include that does not exist on disk is skipped without any message.
        If FileExists(DateiMitPfad) Then
            ' ist die Datei schon da, dann nur beim ersten mal
            For Each D As String In Includeliste
                ' This comparison is exact and case-sensitive, unlike the case-insensitive window
                ' search that follows.
                If D = DateiMitPfad Then
                    Exit Sub
                End If
            Next

            Dim tmpForm As FEditorFenster
            ' An existing window for the path, whether visible or hidden, is reused: its structure
            ' is added and its includes are followed, and no second window is created.
            For Each childform As FEditorFenster In Me.MdiChildren
                If childform.DateiInfo.DateiNameMitPfad.ToLower = DateiMitPfad.ToLower Then
                    Includeliste.Add(DateiMitPfad)
                    IncludeStrukturListe.Add(CType(childform.SyntaxEdit.Lexer, SoldeVia.AlreVia.SoldeVia).Struktur)
                    CType(childform.SyntaxEdit.Lexer, SoldeVia.AlreVia.SoldeVia).OpenIncludes(Includeliste, IncludeStrukturListe, Prozessor)
                    Exit Sub
                End If
            Next
            ' Otherwise the include is loaded into a hidden window. It passes ShowWindow False, so
            ' there is no dialog and no recent-files entry.
            tmpForm = neues_Editorfenster(DateiMitPfad, False, True)

            ' The path is added to the list before OpenIncludes runs, so a nested include that
            ' points back to this file stops at the duplicate check above.
            Includeliste.Add(DateiMitPfad)
            IncludeStrukturListe.Add(CType(tmpForm.SyntaxEdit.Lexer, SoldeVia.AlreVia.SoldeVia).Struktur)
            CType(tmpForm.SyntaxEdit.Lexer, SoldeVia.AlreVia.SoldeVia).OpenIncludes(Includeliste, IncludeStrukturListe, Prozessor)

            'Unterinclude nicht vergessen
        End If

    End Sub


    Private Sub SyntaxEdit_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' das rechte mause down (für das konekte menü) wird beim abskippen der anderen nullen durchgeführt
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right click records the display line under the mouse in SyntaxEditAktuelleZeile,
            ' for use by the context-menu actions.
            Me.SyntaxEditAktuelleZeile = CType(sender, SyntaxEdit).ScreenToDisplay(e.X, e.Y).Y
        End If
    End Sub

    ''' <summary>
    ''' Builds each child's path from Pfad and Dateiname and compares it to the given name in upper
    ''' case, so "C:\A\x.bas" matches "c:\a\X.BAS". The first match is activated and the method
    ''' returns True. Hidden windows count too. A child whose comparison throws is treated as not
    ''' matching.
    ''' </summary>
    Private Function IstDieDateiBereitsOffen(ByVal Dateiname As String) As Boolean
        Dim tmpDateiname As String
        For Each Child As FEditorFenster In Me.MdiChildren
            If Child Is Nothing Then
                Continue For
            End If
            Try
                tmpDateiname = Path.Combine(Child.DateiInfo.Pfad, Child.DateiInfo.Dateiname)
                If tmpDateiname.ToUpper = Dateiname.ToUpper Then
                    ' es ist das Fesnter gefunden
                    Child.Activate()
                    Return True
                End If
            Catch ex As Exception
                ' Fehlermeldung sollte der aufrufer geben, dies macht manchmal
                ' keinen Sinn
            End Try
        Next
        Return False
    End Function
    ''' <summary>
    ''' Same search as IstDieDateiBereitsOffen, but it skips invisible windows and trims both names
    ''' before comparing. It has no Try block, so an exception from a child reaches the caller.
    ''' </summary>
    Private Function IstDieDateiBereitsOffenUndSIchtbar(ByVal Dateiname As String) As Boolean
        Dim tmpDateiname As String
        For Each Child As FEditorFenster In Me.MdiChildren
            If Child Is Nothing Then
                Continue For

            End If
            If Not Child.Visible Then
                Continue For
            End If

            tmpDateiname = Path.Combine(Child.DateiInfo.Pfad, Child.DateiInfo.Dateiname)
            If tmpDateiname.ToUpper.Trim = Dateiname.ToUpper.Trim Then
                ' es ist das Fesnter gefunden
                Child.Activate()
                Return True
            End If

        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the first matching window through the ByRef parameter without activating it; hidden
    ''' windows are included. With no match, GefundeneEditorForm keeps the value it came in with.
    ''' </summary>
    Private Function IstDieDateiBereitsOffen(ByVal Dateiname As String, ByRef GefundeneEditorForm As FEditorFenster) As Boolean
        Dim tmpDateiname As String
        For Each Child As FEditorFenster In Me.MdiChildren
            If Child Is Nothing Then
                Continue For
            End If

            tmpDateiname = Path.Combine(Child.DateiInfo.Pfad, Child.DateiInfo.Dateiname)
            If tmpDateiname.ToUpper = Dateiname.ToUpper Then
                ' es ist das Fesnter gefunden
                GefundeneEditorForm = Child
                Return True
            End If

        Next
        Return False
    End Function

    ''' <summary>
    ''' The save prompt appears only for visible, modified windows, so hidden include windows close
    ''' silently. Yes saves, and a failed save cancels the close. Cancel cancels the close. No
    ''' closes without saving.
    ''' </summary>
    Private Sub FEditorFenster_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Dim Child As FEditorFenster

        Child = CType(sender, FEditorFenster)
        With Child
            If .Visible Then
                If .DateiInfo.Geaendert Then
                    Select Case ModulGlobal.FrageDialog(ModulGlobal.eFrage.Speichere_Aenderungen_unter_YNC, .DateiInfo.Dateiname)
                        Case System.Windows.Forms.DialogResult.Yes
                            If Not Speichern(Child) Then
                                ' wenn Speichern nicht OK geht Schließen
                                e.Cancel = True
                            End If
                        Case System.Windows.Forms.DialogResult.Cancel
                            ' halt nur Cancel
                            e.Cancel = True
                    End Select
                End If
            End If
        End With

        ' Workarround, dass die Form nicht meckern kann, das die Form
        ' mit parent nicht gescchlossen werden kann, wenn die Parent nicht
        ' geschlossen wird. Alles funktioniert, nur der Fehler wird gemacht
        ' deshalb hier das Close verhindern und den Fehler aus
        ' der closereason löschen.
        If e.Cancel Then
            ' When the close is cancelled, Form's private closeReason field is reset to
            ' CloseReason.None through reflection. If the field cannot be found or set, the
            ' exception is caught and ignored.
            Try
                Dim fi As FieldInfo = GetType(Form).GetField( _
                "closeReason", BindingFlags.NonPublic Or BindingFlags.Instance)
                fi.SetValue(sender, CloseReason.None)
            Catch Ex As Exception
                ' irgendein Fehler
                ' keine Ahnung was er bedeutet,
                ' normalerweise gibt es  CloseReason.None
            End Try
        End If
    End Sub

    Private Sub FEditorFenster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Dim Child As FEditorFenster
        Child = CType(sender, FEditorFenster)
        ' The handler is removed and the tab is disposed before the next MDI activation update, so
        ' a closed window leaves no tab and no project entry behind.
        RemoveHandler Child.Reiter.MouseUp, AddressOf Child_Wechsel_Click
        FProject.Fenster_austragen(Child)
        Child.Reiter.Dispose()
        ' Mono raises no MdiChildActivate when the last window has closed
        If ActiveMdiChild Is Nothing Then FHauptform_MdiChildActivate(Me, EventArgs.Empty)
    End Sub

    Public Function istDatei_Fuer_diesen_Compiler(ByVal Datei As String) As Boolean
        ' Returns True only for an existing file whose type is TiCoBasic. A missing file also
        ' shows a not-found error; a file of another type returns False with no message.
        If FileExists(Datei) Then
            If ModulGlobal.Bestimme_Dateityp(Datei) <> ModulGlobal.eDateityp.TiCoBasic Then Return False
        Else
            ModulGlobal.Fehlermeldung(eFehlermelung.Datei_nicht_gefunden, Datei)
            Return False
        End If
        Return True
    End Function

    Public Sub OpenRecentFile(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Dateiname As String
        ' The menu item's Tag holds the full path. FDatei chooses how to open it by file type, the
        ' same path used for recent projects below.
        Dateiname = CStr(CType(sender, ToolStripMenuItem).Tag)
        FDatei.Datei_Typabhaengig_Oeffnen(Dateiname)
    End Sub

    Public Sub OpenRecentProject(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Dateiname As String

        Dateiname = CStr(CType(sender, ToolStripMenuItem).Tag)
        FDatei.Datei_Typabhaengig_Oeffnen(Dateiname)
    End Sub

    ''' <summary>
    ''' Makes the file extension follow the chosen filter. Filter parts alternate description and
    ''' pattern, so the pattern for the 1-based FilterIndex i sits at (i-1)*2+1, and its leading "*"
    ''' is removed. For example, index 2 gives element 3, "*.inc", which becomes ".inc", so
    ''' "foo.bas" turns into "foo.inc".
    ''' </summary>
    Private Sub SaveDialog_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim Endung As String
        Dim FilterTeile As String()
        Dim dlg As SaveFileDialog = CType(sender, SaveFileDialog)
        FilterTeile = dlg.Filter.Split("|"c)
        Endung = FilterTeile((dlg.FilterIndex - 1) * 2 + 1)
        Endung = Endung.Remove(0, 1)
        dlg.FileName = Path.ChangeExtension(dlg.FileName, Endung)
        ' OverwritePrompt is off in SpeichernAls, so this question replaces the dialog's own
        ' overwrite prompt; answering No keeps the dialog open.
        If FileExists(dlg.FileName) AndAlso ModulGlobal.FrageDialog(ModulGlobal.eFrage.Existierende_Datei_Ueberschreiben, dlg.FileName) = System.Windows.Forms.DialogResult.No Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Returns True only after a successful save. Cancelling the dialog or passing Nothing returns
    ''' False. A failed save, or an exception reported through Fehlermeldung, reaches the end of the
    ''' function, which returns the default False.
    ''' </summary>
    Private Function SpeichernAls(ByRef Child As FEditorFenster) As Boolean

        If Child Is Nothing Then Return False

        Try
            Dim saveFileDialog1 As SaveFileDialog = New SaveFileDialog()
            AddHandler saveFileDialog1.FileOk, AddressOf SaveDialog_FileOk
            saveFileDialog1.OverwritePrompt = False

            'dirty trick für die chinesische sicherung des letzten pfades
            saveFileDialog1.InitialDirectory = LetzterPfad
            ' ChangeExtension with "." leaves a trailing dot, which the next step removes, so
            ' "test.bas" becomes "test." and then "test" before the filter adds the extension.
            saveFileDialog1.FileName = Path.ChangeExtension(Child.DateiInfo.Dateiname, ".")
            'hier noch hinten den punkt raus
            If saveFileDialog1.FileName.Length > 0 Then
                saveFileDialog1.FileName = saveFileDialog1.FileName.Remove(saveFileDialog1.FileName.Length - 1, 1)
            End If

            saveFileDialog1.Filter = "Bas-File (*.bas)|*.bas|Inc-File (*.inc)|*.inc|Lib-File (*.bas)|*.bas"
            If Child.DateiInfo.Pfad = "" Then
                ' A window without a path gets a suggested name made of its name, "_Pr" and its
                ' process number.
                saveFileDialog1.FileName = Child.DateiInfo.Dateiname & "_Pr" & Child.DateiInfo.Processnumber.ToString
            End If


            ' Preselects the filter that matches the file type; the same mapping is applied in
            ' reverse once the dialog returns.
            Select Case Child.DateiInfo.DateiTyp
                Case ClassDateiInfo.eDateityp.BAS
                    saveFileDialog1.FilterIndex = 1
                Case ClassDateiInfo.eDateityp.INC
                    saveFileDialog1.FilterIndex = 2
                Case ClassDateiInfo.eDateityp.LIB
                    saveFileDialog1.FilterIndex = 3
            End Select

            Dim DateinameMitPfad As String
            Dim dateityp As ClassDateiInfo.eDateityp
            If saveFileDialog1.ShowDialog(oberstes_Fenster) = Windows.Forms.DialogResult.OK Then
                DateinameMitPfad = saveFileDialog1.FileName
                Select Case saveFileDialog1.FilterIndex
                    Case 1
                        dateityp = ClassDateiInfo.eDateityp.BAS
                    Case 2
                        dateityp = ClassDateiInfo.eDateityp.INC
                    Case 3
                        dateityp = ClassDateiInfo.eDateityp.LIB
                End Select
                ' After a successful save, the file is added to the recent list, the file tabs are
                ' rebuilt, the directory is remembered for the next dialog and the MDI state is
                ' updated.
                If Child.Datei_SpeichernAls(saveFileDialog1.FileName, dateityp, True) Then
                    AddRecentFilesEntry(saveFileDialog1.FileName)
                    DateiReiter_Erzeugen()

                    'dirty trick für die chinesische sicherung des letzten pfades
                    LetzterPfad = Path.GetDirectoryName(saveFileDialog1.FileName)
                    MDIHatGewechselt()
                    Return True
                End If
            Else
                Return False
            End If

        Catch Ex As Exception
            Fehlermeldung(Ex)
        End Try
    End Function

    ''' <summary>
    ''' A window without a path goes through Save As; any other window is saved in place. An
    ''' exception is reported and the function returns False.
    ''' </summary>
    Private Function Speichern(ByRef Child As FEditorFenster) As Boolean
        Try
            If Child Is Nothing Then Return False
            If Child.DateiInfo.Pfad = "" Then
                Return SpeichernAls(Child)
            Else
                Return Child.Datei_Speichern()
            End If
        Catch ex As Exception
            Fehlermeldung(ex)
        End Try
    End Function


    ''' <summary>
    ''' Handles the project tool window's context menu. Adding open files covers visible windows
    ''' only. Unsaved ones are first saved through Save As, and a cancel skips that window. Open
    ''' loads the selected file only when no visible window already shows it; a visible match is
    ''' activated instead.
    ''' </summary>
    Private Sub FProjectContextClick(ByVal Action As FProject.ContextAction)
        Select Case Action
            Case FProject.ContextAction.AddOpenFilesToProject
                For Each Child As FEditorFenster In MdiChildren
                    If Not Child.Visible Then
                        Continue For
                    End If
                    If Child.DateiInfo.Pfad = "" Then
                        If Not SpeichernAls(Child) Then Continue For 'in naechste runde bei Cancel
                    End If
                    FProject.Addentry(Child)
                Next
            Case FProject.ContextAction.SaveAllFilesOfProject
                Me.ActionFileSaveAllFilesOfProject.Execute()

            Case FProject.ContextAction.Open
                Dim tmpDateiname As String
                tmpDateiname = FProject.SelectedDateiname

                If Not IstDieDateiBereitsOffenUndSIchtbar(tmpDateiname) Then
                    FDatei.Datei_Typabhaengig_Oeffnen(tmpDateiname)
                End If
            Case FProject.ContextAction.SaveProject
                Me.ActionFileSaveProject.Execute()
        End Select
    End Sub


    ''' <summary>
    ''' Only PAR parameters are written; every other type is ignored. A ClassTiCo is created on the
    ''' shared device with the module address from the compiler options, and CInt(Wert) is written
    ''' at Index. Conversion or device errors appear in a message box.
    ''' </summary>
    Private Sub Parameter_setzen(ByVal Wert As Object, ByVal Index As Short, ByVal typ As FPar.eParameterTyp)
        'Par oder FPar
        Try

            If typ = FPar.eParameterTyp.PAR Then
                Dim tico As New ClassTiCo(clADwinTimer.ADwin)
                tico.ModulNr = FCompilerOptions.intModulAddress
                tico.Set_Par_TiCo(Index, CInt(Wert))
            End If
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try

    End Sub

    Private Sub FHauptform_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Each activation of the main form refreshes the editor toolbar for the current MDI child.
        Editor_Toolbar_einstellen()
    End Sub

    Private Sub FHauptform_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Actions_anlegen()
        ' The F1 message filter is installed only when the type "Mono.Runtime" exists, which means
        ' the program is running on Mono.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then Application.AddMessageFilter(New F1Hilfe())
        MenuStrip.Renderer = New cADwinRendererMenu()
        ContextMenuEditor.Renderer = New cADwinRendererMenu()
        ClassExToolSTripButton.imageEnabled = ILReiter.Images(0)
        ClassExToolSTripButton.imageDisabled = ILReiter.Images(1)
        cADwinRendererKopf.OverFlowButton = ILReiter.Images(2)
        Toolboxfenster_erzeugen()

        ' Docking
        If Not Me.classUcDockManager.LoadLayoutFromRegistry Then
            ' When no saved layout can be loaded from the registry, the default layout is restored
            ' through the menu handler.
            Me.RestoreDefaultLayoutToolStripMenuItem_Click(Nothing, New System.EventArgs)
        End If
        ' Kopf
        ToolStripDateien.Renderer = New cADwinRendererKopf()
        ' SubMenus
        FProject.ContextMenuProject.Renderer = New cADwinRendererMenu

        ' zuletzt verwendete datein abholen
        GetRecentFiles()
        GetRecentProjects()

        'kopf setzen zu beginn
        Update_HeadStatus()

        'ADwin einstellen
        clADwinTimer.ADwin.DeviceNo = FCompilerOptions.shtDeviceNo
        clADwinTimer.ADwin.ShowMessages = False
        AddHandler clADwinTimer.Timer_hat_sich_abgeschaltet, AddressOf Timer_hat_sich_abgeschaltet
        AddHandler clADwinTimer.Neue_Daten, AddressOf Neue_ADwin_Daten
        AddHandler OutputFenster.MarkErrorLine, AddressOf JumpToErrorLine
        HilfeMenues_einstellen()

        SetzeEditorADwinSystem()
        ToolsMenusEinstellen()
        ExActionsEinstellen()

    End Sub

    'Toolfenster anlegen und mit dem Hauptfenster und dem ADwin-Timer verbinden.
    ' Angedockt werden sie danach von LoadLayoutFromRegistry oder RestoreDefaultLayout.
    Private Sub Toolboxfenster_erzeugen()
        ' Timer events fan out to the parameter, process and register windows. Every UCProcess
        ' gets start, stop and delay handlers. AddHandler does not check for duplicates, so
        ' calling this method again would deliver each event twice.
        AddHandler FProject.ProjectContextClick, AddressOf FProjectContextClick
        AddHandler FPar.Parameter_setzen, AddressOf Parameter_setzen
        AddHandler FPar.eventScan, AddressOf Parameter_Scannen
        FPar.StatusLabel = ToolStripStatusLabel
        AddHandler clADwinTimer.Neue_Daten, AddressOf FPar.Neue_Daten
        AddHandler clADwinTimer.Neue_Daten, AddressOf FProcess.Neue_ADwin_Daten
        AddHandler clADwinTimer.Neue_Daten, AddressOf FRegister.Neue_Daten
        AddHandler clADwinTimer.Timer_hat_sich_abgeschaltet, AddressOf FPar.Timer_hat_sich_abgeschaltet
        AddHandler clADwinTimer.Timer_hat_sich_abgeschaltet, AddressOf FProcess.Timer_hat_sich_abgeschaltet
        AddHandler clADwinTimer.Timer_hat_sich_abgeschaltet, AddressOf FRegister.Timer_hat_sich_abgeschaltet
        For Each Prozess As UCProcess In FProcess.UCProcesses
            AddHandler Prozess.StartPressed, AddressOf StartADwinProcess
            AddHandler Prozess.StopPressed, AddressOf StopADwinProcess
            AddHandler Prozess.SetProcessDelay, AddressOf SetADwinProcessDelay
        Next
    End Sub


End Class
