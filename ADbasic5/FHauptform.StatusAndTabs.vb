' Runs the main MDI window's startup and keeps its file tabs, status bar, search routing,
' recent-file menus and compiler output in step with the editor windows. Activating a child window
' triggers a rebuild of the tab strip, then a refresh of the header, menus, toolbars, project
' selection and search target. Timer data updates the load, memory and delay labels, and the
' search dialog asks this form which editor window to activate or search next. Compiler messages
' are read from the .ERR or .WRN file into the output window, and JumpToErrorLine moves an editor
' to a reported line. Every method that casts MDI children treats each one as an FEditorFenster.
Imports System.Globalization
Imports System.IO
Imports QWhale.Common
Imports QWhale.Editor
Imports System.Drawing.Printing

Partial Public Class FHauptform
    Inherits System.Windows.Forms.Form

    Dim ParFParScan As New ClassParFParScan
    ''' <summary>
    ''' The timer object is handed this form; Neue_ADwin_Daten and Timer_hat_sich_abgeschaltet have
    ''' the signatures of its data and switch-off notifications.
    ''' </summary>
    Friend clADwinTimer As New ClassADwinTimer(Me)
    Dim frmLizenz As New FLizenz
    Public LetzterPfad As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
    ''' <summary>
    ''' These initializers run before the body of New, so they capture the form's Location and Size
    ''' before InitializeComponent has applied the designer values.
    ''' </summary>
    Friend LastLocation As Point = Me.Location
    Friend LastSize As Size = Me.Size


    Private Sub FHauptform_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Assigning Nothing to a My.Forms entry disposes that default form instance, which closes
        ' the splash screen once the main window is on screen.
        My.Forms.FSplash = Nothing

        'Eingabeparameter verarbeiten
        For Each strDateiname As String In My.Application.CommandLineArgs
            ' Each command-line argument that names an existing file is opened according to its
            ' file type.
            If FileExists(strDateiname) Then FDatei.Datei_Typabhaengig_Oeffnen(strDateiname)
        Next
        ' If arguments were given but none of them produced an editor window or a project, the
        ' application ends instead of showing an empty main window.
        If My.Application.CommandLineArgs.Count > 0 And Me.ActiveMdiChild Is Nothing And FProject.AktuellesProjekt = "" Then
            Application.Exit()
            Exit Sub
        End If

        ' With nothing open and no project loaded, a new empty file is created so the user always
        ' starts with one editor.
        If Me.ActiveMdiChild Is Nothing And FProject.AktuellesProjekt.Trim = "" Then ActionFileNew.Execute()

        cADtools = New ClassADTools(ToolsToolStripMenuItem, ToolStripADTools, ILADtools)
        FSettings.ADTools_einstellen(ToolStripADTools, ToolsToolStripMenuItem)

        ' Compiler Pfade ermitteln (the licence dialog's help and key tool need them)
        CompilerPfade_Lesen()

        If FLizenz.Demomode Then
            FLizenz.ShowDialog()
        End If

        ' The editor strings are localized with the English culture regardless of the system
        ' culture.
        StringConsts.Localize(CultureInfo.GetCultureInfo("en"))

        ' The debug, trace, timing and make-all menu entries and the debug window are disposed,
        ' and the matching status labels are hidden, so these features are not offered in this
        ' window.
        ClearDataToolStripMenuItem.Dispose()
        ClearProcessToolStripMenuItem.Dispose()
        EnableTimingAnalyserToolStripMenuItem.Dispose()
        ShowTimingInformationToolStripMenuItem.Dispose()
        DebugModeToolStripMenuItem.Dispose()
        DebugToolStripMenuItem.Dispose()
        MakeAllBinFilesOfProjectToolStripMenuItem.Dispose()
        ToolStripMenuItemMakeAllTrenner.Dispose()
        EnableTraceToolStripMenuItem.Dispose()
        DisableTraceToolStripMenuItem.Dispose()
        ToolStripSeparator16.Dispose()
        UcDebugFenster1.Dispose()
        STDebug.Visible = False
        STTiming.Visible = False
        ToolStripStatusLabelEM.Visible = False
        TSSL_EM.Visible = False

        ToolStripStatusLabelDeviceNo.ToolTipText = "Device No."
        ToolStripStatusLabelProzessor.ToolTipText = "ADwin CPU"
        ToolStripStatusLabelSystem.ToolTipText = "System and Module Address"

        'Window menu "hide list", unused
        FensterlisteToolStripMenuItem.Dispose()


        Icon = ProgrammIcon

        SearchToolStripMenuItem.Dispose()
        FehlerToolStripMenuItem.Dispose()

        ' The search helper raises these events; FoundText brings the matching window forward and
        ' GetNextSyntaxEdit decides which editor is searched next.
        AddHandler ADbasicSearch.FoundText, AddressOf Me.FoundText
        AddHandler ADbasicSearch.GetNextSyntaxEdit, AddressOf Me.GetNextSyntaxEdit

        ' A missing code-snippets file only produces an error message; startup continues.
        If Not FileExists(CodeSnippetsDatei) Then
            Fehlermeldung(eFehlermelung.Codesnippetsdatei_nicht_gefunden, CodeSnippetsDatei)
        End If
        If FSettings.BoldFontForOnlineValues = False Then
            ToolStripStatusLabelBusy.Font = New Font(ToolStripStatusLabelBusy.Font, FontStyle.Regular)
        End If

    End Sub


    ' Activates the editor window that contains the found text -> Search
    ' Input: MySyntaxEdit -> SyntaxEdit in which the text was found
    Sub FoundText(ByVal Sender As Object, ByRef MySyntaxEdit As SyntaxEdit)
        Dim EditFenster As FEditorFenster

        ' Nothing happens when no child is active; otherwise the loop activates the first window
        ' whose editor is the one holding the match, and the typed loop variable requires every
        ' MDI child to be an FEditorFenster.
        If Me.ActiveMdiChild IsNot Nothing Then
            EditFenster = DirectCast(Me.ActiveMdiChild, FEditorFenster)
            If EditFenster.SyntaxEdit IsNot MySyntaxEdit Then
                For Each EditFenster In Me.MdiChildren
                    If EditFenster.SyntaxEdit Is MySyntaxEdit Then
                        EditFenster.Activate()
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    ' Controls focus changes on KeyShift-F7 -> Search
    ' Input:  ActualSyntaxEdit = NULL -> per default the active SyntaxEdit is used 
    '         ActualSyntaxEdit <> NULL -> subsequent Syntaxedit is returned (SearchPos excluded)
    ' Returns: NextSyntaxEdit = NULL   -> no further search needed (end of search reached)
    '          NextSyntaxEdit <> NULL  -> returns next SyntaxEdit containing the next line for search
    Sub GetNextSyntaxEdit(ByVal Sender As Object, ByRef NextSyntaxEdit As SyntaxEdit, ByVal ActualSyntaxEdit As SyntaxEdit, ByVal Target As ADbasicSearchDialog.eSearchTarget)
        Dim MyFenster As FEditorFenster

        ' The result is cleared first so that every early return reports Nothing, which the search
        ' treats as the end of the search.
        NextSyntaxEdit = Nothing
        'Get default SyntaxEdit, if ActualSyntaxEdit is NULL
        If ActualSyntaxEdit Is Nothing Then
            If Me.ActiveMdiChild IsNot Nothing Then
                NextSyntaxEdit = DirectCast(Me.ActiveMdiChild, FEditorFenster).SyntaxEdit
            End If
            Return
        End If

        'Get subsequent SyntaxEdit
        Dim n As Integer = -1  'nothing found
        Dim found As Boolean = False
        NextSyntaxEdit = Nothing
        ' Only the all-open-files target moves on to another window; for any other target a given
        ' ActualSyntaxEdit yields Nothing and the search stops.
        If Target = ADbasicSearchDialog.eSearchTarget.AllOpenFiles Then
            For z = 0 To Me.MdiChildren.Length - 1
                MyFenster = DirectCast(Me.MdiChildren(z), FEditorFenster)
                ' Search next active Syntaxedit
                If MyFenster.SyntaxEdit Is ActualSyntaxEdit Then
                    ' n points one past the current window. Example: with three windows and the
                    ' current one at index 2, n becomes 3 and is wrapped to 0 below.
                    n = z + 1 'next Fenster Form
                    found = True
                    Exit For
                End If
            Next

            ' Window found
            If found Then
                ' Search circles over all Windows
                For z = 0 To Me.MdiChildren.Length - 1
                    ' The index wraps around and hidden windows are skipped; the loop runs at most
                    ' once per window, so with no visible window the result stays Nothing, and
                    ' with only one visible window the current editor itself is returned.
                    If n >= MdiChildren.Length Then n = 0
                    MyFenster = DirectCast(Me.MdiChildren(n), FEditorFenster)
                    If MyFenster.Visible Then
                        NextSyntaxEdit = MyFenster.SyntaxEdit
                        Exit For
                    Else
                        n = n + 1
                    End If
                Next
            End If
        End If
    End Sub

    Public Sub JumpToErrorLine(ByVal Datei As String, ByVal ZeileNr As Integer)
        ' Nothing is done when the output window holds no lines or no editor is active.
        If Me.OutputFenster.InfoListe.Zeilen.Count <= 0 Then
            Return
        End If
        If Me.ActiveMdiChild Is Nothing Then Return
        'Unmark all errors in all Editor Windows
        For Each Frm As FEditorFenster In Me.MdiChildren
            ' Error marks are cleared in every window first so that only the newly chosen error
            ' stays highlighted.
            Frm.Parser.Unmark_Errors()
        Next

        Dim Editor As FEditorFenster = DirectCast(Me.ActiveMdiChild, FEditorFenster)
        ' File names are compared without regard to case; a different file that exists is opened
        ' in a new editor window unless it is already open and visible.
        If Datei.ToUpper <> Editor.DateiInfo.DateiNameMitPfad.ToUpper Then
            If Not FileExists(Datei) Then Return
            If Not IstDieDateiBereitsOffenUndSIchtbar(Datei) Then
                neues_Editorfenster(Datei, True, False)
            End If
        End If
        ' The active child is read again because opening the file may have changed which window is
        ' active.
        Editor = DirectCast(Me.ActiveMdiChild, FEditorFenster)
        Editor.SyntaxEdit.Focus()

        ' BeginUpdate and EndUpdate bracket the state change and the move, and EndUpdate sits in
        ' Finally so the update stays balanced even if the move throws.
        Editor.SyntaxEdit.Source.BeginUpdate()
        Try
            Editor.SyntaxEdit.Source.State = Editor.SyntaxEdit.Source.State Or CType(262144, NotifyState)
            ' -1 because begining line number is 0!
            If ZeileNr > 0 Then Editor.SyntaxEdit.MoveToLine(ZeileNr - 1)
        Finally
            Editor.SyntaxEdit.Source.EndUpdate()
        End Try
        If ZeileNr > 0 Then Editor.MarkError(ZeileNr)
    End Sub


    ' Update Status of Header
    Private Sub Update_HeadStatus()
        Dim EditorAktiv As Boolean = Me.ActiveMdiChild IsNot Nothing
        Dim EditFenster As FEditorFenster = Nothing
        'Aktives Editor Fenster
        If EditorAktiv Then EditFenster = DirectCast(Me.ActiveMdiChild, FEditorFenster)

        'Menüeinträge einstellen

        'Compileroptionen übernehmen
        If FCompilerOptions.blnAutostart And Not FCompilerOptions.blnDoNotUseDevice Then
            ' The compile action's caption depends on the options: autostart together with device
            ' use gives the autostart caption, any other combination the plain one.
            ActionBuildCompile.Neue_Einstellungen("Compile and Autostart", "Compile and Autostart", 33)
        Else
            ActionBuildCompile.Neue_Einstellungen("Compile", "Compile", 23)
        End If

        If FCompilerOptions.blnDoNotUseDevice Then
            ToolStripStatusLabelDeviceNo.Text = ""
            ' Without a device the timer flag is switched off, which below also hides the delay
            ' display and unchecks the timer action.
            clADwinTimer.Timer_ist_an = False
        Else
            ' The device number is shown in hexadecimal, e.g. 336 becomes "150 Hex"; the processor
            ' label is "T" plus the number, so 11 gives "T11".
            ToolStripStatusLabelDeviceNo.Text = Hex(FCompilerOptions.shtDeviceNo) & " Hex"
        End If
        ToolStripStatusLabelProzessor.Text = "T" & FCompilerOptions.intProcessor.ToString
        ToolStripStatusLabelSystem.Text = FCompilerOptions.ComboBoxSystem.Text
        ' Only the ProII system appends the module selection to the system label.
        If FCompilerOptions.ADwinSystem = FCompilerOptions.eADwinSystem.ProII Then
            ToolStripStatusLabelSystem.Text &= "  " & FCompilerOptions.ComboBoxModul.Text
        End If


        If clADwinTimer.Timer_ist_an = False Then Disable_Delayanzeige()

        ' Printing and print preview are enabled only while an editor window is active.
        PrintToolStripButton.Enabled = EditorAktiv
        PrintPreviewToolStripButton.Enabled = EditorAktiv

        'Setzt Timer ON
        ActionEnableTimer.Checked = clADwinTimer.Timer_ist_an
    End Sub

    'Hier kommen die neuen Werte zum Statusbar, DelayTime, Auslastung....
    Private Sub Neue_ADwin_Daten(ByVal Sender As ClassADwinTimer, ByVal Daten As ClassADwinTimer.ClassADwinDaten)
        If Me.ActiveMdiChild IsNot Nothing Then
            Dim EditFenster As FEditorFenster = DirectCast(Me.ActiveMdiChild, FEditorFenster)
            ' A load of -1 is shown as "-"; any other value is shown as a percentage.
            If Daten.Auslastung = -1 Then
                ToolStripStatusLabelBusy.Text = "-"
            Else
                ToolStripStatusLabelBusy.Text = Daten.Auslastung.ToString & "%"
            End If

            ' Processors above 8 show the PM, EM, DM and DX memory values; the format groups
            ' thousands and its final 0 keeps a zero value as "0", so 1234567 becomes 1,234,567
            ' under an English culture.
            If FCompilerOptions.intProcessor > 8 Then
                'neue Transputer
                ToolStripStatusLabelPM.Text = Daten.Mem_PM.ToString("#,###,###,##0")
                ToolStripStatusLabelEM.Text = Daten.Mem_EM.ToString("#,###,###,##0")
                ToolStripStatusLabelDM.Text = Daten.Mem_DM.ToString("#,###,###,##0")

                ToolStripStatusLabelDX.Text = Daten.Mem_DX.ToString("#,###,###,##0")
            Else
                'Transputer
                ToolStripStatusLabelPM.Text = ""
                ' Older processors report a single memory value, which is placed in the DX label
                ' while the other three are cleared.
                ToolStripStatusLabelEM.Text = ""
                ToolStripStatusLabelDM.Text = ""
                ToolStripStatusLabelDX.Text = Daten.Mem_Transputer.ToString("#,###,###,##0")
            End If
            ' While the delay text box is selected the delay display is left alone, so incoming
            ' data does not overwrite what the user is typing.
            If ToolStripTextBoxProcessDelay.Selected = False Then
                ' The delay is shown only for a BAS file whose process number is currently loaded
                ' on the device; every other case hides the delay display.
                If EditFenster.DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.BAS Then
                    Dim n As Integer = EditFenster.DateiInfo.Processnumber
                    If clADwinTimer.ADwinDaten.ProcessLoaded(n) = True Then
                        Enable_Delayanzeige(n, Daten.Globaldelay(n))
                    Else
                        Disable_Delayanzeige()
                    End If
                Else
                    Disable_Delayanzeige()
                End If
            End If
        Else
            Disable_Delayanzeige()
        End If
    End Sub


    Private Sub Timer_hat_sich_abgeschaltet(ByVal Sender As ClassADwinTimer)
        ' All load and memory labels are emptied, then the header is refreshed, which hides the
        ' delay display and unchecks the timer action whenever the timer flag reads off.
        ToolStripStatusLabelBusy.Text = ""
        ToolStripStatusLabelPM.Text = ""
        ToolStripStatusLabelEM.Text = ""
        ToolStripStatusLabelDM.Text = ""
        ToolStripStatusLabelDX.Text = ""
        Update_HeadStatus()
    End Sub

    ''' <summary> 
    ''' Liest die Datei mit den zulezt geöffneten Dateien aus und trägt 
    ''' diese in die Liste ein. 
    ''' </summary> 
    Private Sub GetRecentFiles()

        ' A new ClassRecentFiles instance is built over the menu on each call; afterwards every
        ' dropdown item gets the Click handler, and the typed loop variable requires every item to
        ' be a ToolStripMenuItem.
        Dim MRU As New ClassRecentFiles(RecentFilesToolStripMenuItem, "File")

        Dim TSMenuItem As ToolStripMenuItem

        MRU.ReadValues()

        For Each TSMenuItem In RecentFilesToolStripMenuItem.DropDownItems
            AddHandler TSMenuItem.Click, AddressOf OpenRecentFile
        Next

    End Sub

    ''' <summary> 
    ''' Fügt den übergebenen Dateinamen in die Liste OHNE Dupletten 
    ''' vom Anfang der Liste ein. 
    ''' </summary> 
    ''' <param name="Dateiname">Datei. die Datei, die der Liste 
    ''' hinzugefügt werden soll.</param> 
    Public Sub AddRecentFilesEntry(ByVal Dateiname As String)

        Dim MRU As New ClassRecentFiles(RecentFilesToolStripMenuItem, "File")
        Dim TSMenuItem As ToolStripMenuItem

        ' WriteValues receives the new name; the Click handler is then attached to each item in
        ' the menu's dropdown.
        MRU.WriteValues(Dateiname)

        For Each TSMenuItem In RecentFilesToolStripMenuItem.DropDownItems
            AddHandler TSMenuItem.Click, AddressOf OpenRecentFile
        Next
    End Sub


    ''' <summary> 
    ''' Liest die Datei mit den zulezt geöffneten Projekten aus und trägt 
    ''' diese in die Liste ein. 
    ''' </summary> 
    Private Sub GetRecentProjects()

        ' Same pattern as the recent-files list, but with the project section and
        ' OpenRecentProject as the Click handler.
        Dim MRU As New ClassRecentFiles(RecentProjectsToolStripMenuItem, "Project")

        Dim TSMenuItem As ToolStripMenuItem

        MRU.ReadValues()

        For Each TSMenuItem In RecentProjectsToolStripMenuItem.DropDownItems
            AddHandler TSMenuItem.Click, AddressOf OpenRecentProject
        Next

    End Sub

    ''' <summary> 
    ''' Fügt den übergebenen Dateinamen in die Liste OHNE Dupletten 
    ''' vom Anfang der Liste ein. 
    ''' </summary> 
    ''' <param name="Dateiname">Projekt. Die Datei, die der Liste 
    ''' hinzugefügt werden soll.</param> 
    Public Sub AddRecentProjectsEntry(ByVal Dateiname As String)

        Dim MRU As New ClassRecentFiles(RecentProjectsToolStripMenuItem, "Project")
        Dim TSMenuItem As ToolStripMenuItem

        ' After the project name is written, each dropdown item is given the OpenRecentProject
        ' handler.
        MRU.WriteValues(Dateiname)

        For Each TSMenuItem In RecentProjectsToolStripMenuItem.DropDownItems
            AddHandler TSMenuItem.Click, AddressOf OpenRecentProject
        Next
    End Sub


    'Bearbeitet die Fensterreiter
    'damit die Fensterreiter immer die richtige Form und Reihenfolge haben
    Private Sub DateiReiter_Erzeugen()

        'Löschen von zuviel vorhandenen Rieter
        For z As Integer = ToolStripDateien.Items.Count - 1 To 0 Step -1
            ' The loop runs backwards so that removing a tab does not shift the indexes still to
            ' be visited; tabs without a window, or whose window is disposing or hidden, are
            ' removed and disposed.
            Dim Tab As ClassExToolSTripButton = DirectCast(ToolStripDateien.Items(z), ClassExToolSTripButton)
            If Tab.Editorfenster IsNot Nothing Then
                If Not Tab.Editorfenster.Disposing Then
                    If Tab.Editorfenster.Visible Then Continue For
                End If
            End If
            ToolStripDateien.Items.Remove(Tab)
            Tab.Dispose()
        Next

        'Durch alle Fenster checken ob der Reiter vorhanden ist und hinzufügen
        For z As Integer = 0 To Me.MdiChildren.Length - 1
            Dim EditFenster As FEditorFenster = DirectCast(Me.MdiChildren(z), FEditorFenster)
            Try
                ' Disposing and hidden windows get no tab, and an exception for one window is
                ' swallowed so the remaining windows are still processed.
                If EditFenster.Disposing Then Continue For
                If EditFenster.Visible = False Then Continue For

                'Prüfen ob es einen passenden Reiter gibt
                Dim ReiterFehlt As Boolean = True
                For Each vorhandenerReiter As ClassExToolSTripButton In ToolStripDateien.Items
                    If vorhandenerReiter.Editorfenster Is EditFenster Then
                        ReiterFehlt = False
                        Exit For
                    End If
                Next
                If ReiterFehlt Then
                    ' A missing tab is created for the window, checked if that window is active,
                    ' wired to switch windows on mouse-up, and the window's in-project flag is
                    ' refreshed.
                    Dim Tab As New ClassExToolSTripButton(EditFenster)
                    If EditFenster Is Me.ActiveMdiChild Then Tab.Checked = True
                    AddHandler Tab.MouseUp, AddressOf Child_Wechsel_Click
                    ToolStripDateien.Items.Add(Tab)
                    EditFenster.imProjekt = FProject.IstDieDateiImProjekt(EditFenster.DateiInfo.DateiNameMitPfad)
                End If
            Catch ex As Exception
            End Try
        Next

        'Nur den Reiter des aktiven Fensters checken
        For Each Tab As ClassExToolSTripButton In ToolStripDateien.Items
            ' Exactly the tab of the active child ends up checked, and every tab refreshes its
            ' text.
            Tab.Checked = (Tab.Editorfenster Is Me.ActiveMdiChild)
            Tab.Update_ReiterText()
        Next

        'Prüfen ob der aktive Reiter sichtbar ist, sonst in die erste Position verschieben
        For Each Tab As ClassExToolSTripButton In ToolStripDateien.Items
            If Tab.Checked Then
                'sichtbare Reiter bleiben wo sie sind
                If Tab.IsOnDropDown = False Then Exit For
                ' A checked tab that sits in the overflow dropdown is moved to position 0 so it
                ' becomes visible; the loop exits right after, so the collection is not changed
                ' while it is still being enumerated.
                ToolStripDateien.Items.Remove(Tab)
                ToolStripDateien.Items.Insert(0, Tab)
                Exit For
            End If
        Next

        ' After the tabs are rebuilt, the header, editor toolbar and file menus are refreshed to
        ' match the active window.
        Update_HeadStatus()

        Editor_Toolbar_einstellen()
        FileMenusEinstellen()

    End Sub

    'Wenn das aktivierte MDI Fenster sich ändert
    Private Sub MDIHatGewechselt()
        Update_HeadStatus()

        Statusbar_Einstellen()
        Editor_Toolbar_einstellen()

        BuildMenusEinstellen()
        OptionsMenusEinstellen()
        WindowEinstellen()

        If Me.ActiveMdiChild IsNot Nothing Then
            ' The usage calculation gets the active editor, or Nothing when no child is active.
            FPar.Benutzung_Berechnen(DirectCast(Me.ActiveMdiChild, FEditorFenster))
        Else
            FPar.Benutzung_Berechnen(Nothing)
        End If

        'Zum aktiven Eintrag im Projektfenster wechseln
        FProject.Select_Eintrag(DirectCast(Me.ActiveMdiChild, FEditorFenster))

        'Alle anderen Suchfenster schliessen
        Dim EditFenster As FEditorFenster
        For Each EditFenster In Me.MdiChildren
            ' Search dialogs open in any other window are closed, and the search helper is then
            ' pointed at the active editor or at Nothing.
            If EditFenster IsNot Me.ActiveMdiChild Then
                If EditFenster.SyntaxEdit.SearchDialog.Visible Then
                    EditFenster.SyntaxEdit.SearchDialog.Close()
                End If
            End If
        Next
        If Me.ActiveMdiChild IsNot Nothing Then
            ADbasicSearch.NeuesEditFenster(DirectCast(Me.ActiveMdiChild, FEditorFenster).SyntaxEdit)
        Else
            ADbasicSearch.NeuesEditFenster(Nothing)
        End If

    End Sub

    'Wenn auf einen Reiter gedrückt wird
    Private Sub Child_Wechsel_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim Tab As ClassExToolSTripButton = DirectCast(sender, ClassExToolSTripButton)
        ' A click on the tab of a window that is being disposed is ignored; otherwise that window
        ' is activated and focused.
        If Tab.Editorfenster.Disposing Then Exit Sub
        Me.ActivateMdiChild(Tab.Editorfenster)
        Tab.Editorfenster.Focus()
    End Sub

    'Ein neues Child wird aktiv
    Private Sub FHauptform_MdiChildActivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate
        ' Tabs are rebuilt first, then the header, menus, search target and bookmark buttons
        ' follow the newly active child.
        DateiReiter_Erzeugen()
        MDIHatGewechselt()
        BookMarkButtonsEinstellen()
    End Sub

    'Ein Fenster aus der Fensterliste: Mono aktiviert es erst nach diesem Klick und ohne MdiChildActivate
    Private Sub WindowsMenu_DropDownItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles WindowsMenu.DropDownItemClicked
        ' BeginInvoke queues the refresh until the current click has been processed, by which time
        ' the chosen window is the active child.
        BeginInvoke(New EventHandler(AddressOf FHauptform_MdiChildActivate), Me, EventArgs.Empty)
    End Sub


    'Lesetz die Statusbar ein
    Private Sub Statusbar_Einstellen()
        If Me.ActiveMdiChild IsNot Nothing Then
            Dim EditFenster As FEditorFenster = DirectCast(Me.ActiveMdiChild, FEditorFenster)
            ' The editor positions are 0-based, so a caret at Y = 0 and X = 0 is shown as "Ln 1,
            ' Col 1".
            TSSLPos.Text = " Ln " & (EditFenster.SyntaxEdit.Source.Position.Y + 1).ToString & _
                ", Col " & (EditFenster.SyntaxEdit.Position.X + 1).ToString
        Else
            TSSLPos.Text = ""
        End If
    End Sub

    Private Sub SyntaxEdit_SourceStateChanged(ByVal sender As Object, ByVal e As QWhale.Editor.NotifyEventArgs)
        ' Each flag is tested as a bit in e.State: text changes update the position label,
        ' modified or undo changes refresh the editor toolbar.
        If (e.State And NotifyState.TextChanged) > 0 Then
            Statusbar_Einstellen()
        End If
        If (e.State And (NotifyState.ModifiedChanged Or NotifyState.UndoChanged)) > 0 Then
            Editor_Toolbar_einstellen()
        End If
    End Sub

    ''' <summary> 
    ''' Setzt das ADwin System für den Parser des Editors 
    ''' </summary> 
    ''' <remarks></remarks> 
    Private Sub SetzeEditorADwinSystem()
        Dim x As SoldeVia.AlreVia.classSystemStruktur.eSystem
        Select Case FCompilerOptions.intProcessor
            Case 2
                x = SoldeVia.AlreVia.classSystemStruktur.eSystem.T2
            Case 4
                x = SoldeVia.AlreVia.classSystemStruktur.eSystem.T4
            Case 5
                x = SoldeVia.AlreVia.classSystemStruktur.eSystem.T5
            Case 8
                x = SoldeVia.AlreVia.classSystemStruktur.eSystem.T8
            Case 9
                x = SoldeVia.AlreVia.classSystemStruktur.eSystem.T9
            Case 10
                x = SoldeVia.AlreVia.classSystemStruktur.eSystem.T10
            Case 11
                Select Case FCompilerOptions.ADwinSystem
                    Case FCompilerOptions.eADwinSystem.GoldII
                        x = SoldeVia.AlreVia.classSystemStruktur.eSystem.Gold_T11
                    Case Else
                        x = SoldeVia.AlreVia.classSystemStruktur.eSystem.Pro_T11
                End Select
        End Select
        SoldeVia.AlreVia.SoldeVia.AlreViaSystem(SoldeVia.AlreVia.SoldeVia.eAlreviaSystem.TiCo, SoldeVia.AlreVia.classSystemStruktur.eSystem.TiCo)
    End Sub

    Public Sub New()
        InitializeComponent()
        ' The window title is set after the designer code so it replaces any title set there.
        Text = "TiCoBasic"
    End Sub

    Public Sub OpenProjectFile(ByVal strFileName As String)
        Dim EditFenster As FEditorFenster
        ' Visible editor windows are closed before the project is loaded; afterwards all recorded
        ' usages are cleared and the output window is emptied.
        For Each EditFenster In Me.MdiChildren
            If EditFenster.Visible Then EditFenster.Close()
        Next
        FProject.LadeProjekt(Me, strFileName)
        Alle_Par_FPAr_Benutzungen_Loeschen()
        OutputFenster.ZeilenLoeschen()

    End Sub

    Private Sub ToolStrip_ItemAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemEventArgs) Handles ToolStripStandard.ItemAdded, ToolStripEditor.ItemAdded
        ' Only buttons get the MouseEnter handler, so only they show their text in the status
        ' label while hovered.
        If TypeOf (e.Item) Is ToolStripButton Then
            AddHandler e.Item.MouseEnter, AddressOf ToolStripButton_MouseEnter
        End If
    End Sub

    Private Sub ToolStrip_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripStandard.MouseLeave, ToolStripEditor.MouseLeave
        ToolStripStatusLabel.Text = ""
    End Sub

    Private Sub ToolStripButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        If DirectCast(sender, ToolStripItem).Text IsNot Nothing Then
            ' The "&" mnemonic markers are stripped, e.g. "&Open" is shown as "Open".
            ToolStripStatusLabel.Text = DirectCast(sender, ToolStripItem).Text.Replace("&", "")
        End If
    End Sub

    'Löscht die Zusatzdateien von ADbasic
    Public Sub ADbasic_Zusatzdateien_Loeschen(ByVal ADBasicDatei As String)
        Try
            ' Each side file is derived from the given name, e.g. "C:\x\Test.bas" gives
            ' "C:\x\Test.ERR"; all four deletes share one Try, so an exception from one skips the
            ' ones after it and is then swallowed.
            File.Delete(Path.ChangeExtension(ADBasicDatei, ".ERR"))
            File.Delete(Path.ChangeExtension(ADBasicDatei, ".WRN"))
            File.Delete(Path.ChangeExtension(ADBasicDatei, ".POR"))
            File.Delete(Path.ChangeExtension(ADBasicDatei, ".ASM"))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Compilertext_ausgeben(ByVal Compilertext As List(Of String))
        ' A Nothing or empty list adds no lines.
        If Compilertext IsNot Nothing Then
            If Compilertext.Count > 0 Then
                For Each Zeile As String In Compilertext
                    Me.OutputFenster.NeueZeile(Zeile, False)
                Next
            End If
        End If
    End Sub

    ''' <summary> 
    ''' Gibt die Fehlermeldungen vom Compiler aus. 
    ''' </summary> 
    ''' <param name="ADBasicBinDatei">String, Originaldatei + bin.</param> 
    ''' <param name="ADBasicBasDatei">String, kopierte datei für den 
    ''' Compiler.</param> 
    ''' <param name="CompilerText">List(Of String), Ausgabe des 
    ''' Compilers.</param> 
    ''' <param name="Originaldateiname">OPTIONAL, String, falls der 
    ''' Dateiname von dem Original von der Basic-Datei abweicht.</param> 
    ''' <returns>Boolean, je nach vorkommen von Error- oder 
    ''' Warningmeldungen.</returns> 
    Public Function ADbasic_Compiler_Meldungen_Abholen(ByVal ADBasicBinDatei As String, ByVal ADBasicBasDatei As String, ByVal Compilertext As List(Of String), Optional ByVal Originaldateiname As String = "") As Boolean
        Try
            Dim Zeile As String
            Dim Pfad As String = IO.Path.GetDirectoryName(ADBasicBasDatei)
            Dim Errors As Boolean
            Dim Reader As StreamReader
            ' The .ERR file is tried first and Errors is True if it opens; only when it cannot be
            ' opened is the .WRN file read, with Errors False.
            Try
                Reader = New StreamReader(Path.ChangeExtension(ADBasicBinDatei, ".ERR"), System.Text.Encoding.GetEncoding("ISO-8859-1"))
                Errors = True
            Catch ex As Exception
                Reader = New StreamReader(Path.ChangeExtension(ADBasicBinDatei, ".WRN"), System.Text.Encoding.GetEncoding("ISO-8859-1"))
                Errors = False
            End Try
            Try
                Zeile = Reader.ReadLine
                Do Until Zeile Is Nothing
                    ' When an original name is given, the first occurrence of the compiler's file
                    ' path, found without regard to case, is replaced at the same position by the
                    ' original name, and the rest of the line is kept.
                    If Originaldateiname <> "" Then
                        Dim Index As Integer = Zeile.ToUpper.IndexOf(ADBasicBasDatei.ToUpper)
                        If Index >= 0 Then
                            Zeile = Zeile.Remove(Index, ADBasicBasDatei.Length)
                            Zeile = Zeile.Insert(Index, Originaldateiname)
                        End If
                    End If
                    'Prüfen ob die Includedatei direkt mit Punkt anfängt. z.B.: ADCMD.INC und ohne Pfad wird der relative Pfad hinzugefügt
                    Dim IncFile As String = OutputFenster.FehlerzeilenDatei(Zeile)
                    ' AndAlso stops at the extension test, so an empty name never reaches
                    ' Chars(0). A relative include such as ".\lib\ADCMD.INC" in a line with a
                    ' nonzero line number is resolved against the BAS file's folder, e.g.
                    ' "C:\Proj" gives "C:\Proj\lib\ADCMD.INC".
                    If Path.GetExtension(IncFile).ToUpper = ".INC" AndAlso IncFile.Chars(0) = "." AndAlso OutputFenster.FehlerzeilenNummer(Zeile) <> 0 Then
                        Dim AbsoluteDatei As String = IO.Path.GetFullPath(IO.Path.Combine(Pfad, IncFile))
                        Zeile = Zeile.Replace(IncFile, AbsoluteDatei)
                    End If
                    Me.OutputFenster.NeueZeile(Zeile, False)
                    Zeile = Reader.ReadLine
                Loop
            Finally
                ' The reader is closed in Finally, so the file is released even when a line fails
                ' to process.
                Reader.Close()
            End Try
            ' The compiler's own text is written after the message-file lines.
            Compilertext_ausgeben(Compilertext)
            Return Errors
        Catch ex As Exception
            ' If neither message file can be read, or processing fails, the compiler text and a
            ' zero-count summary are written and the function ends with its default value False.
            Compilertext_ausgeben(Compilertext)
            Me.OutputFenster.NeueZeile("0 Errors, 0 Warnings", False)
        Finally

        End Try

    End Function

    'Löscht den Text
    Public Sub CompilerOutput_Loeschen()
        ' Only the lines of the output window are removed.
        With Me.OutputFenster
            .ZeilenLoeschen()
        End With
    End Sub


End Class
