' Menu and toolbar commands of the main MDI form are handled here. Each do… handler unpacks the
' enum stored in the ClassAction's Daten and passes it to a Select Case dispatcher for options,
' build, file, project or editor commands. Most commands work on the active MDI child, cast to
' FEditorFenster, and read its DateiInfo (file type, path, process number). Matching
' …MenusEinstellen routines enable or disable the actions. They go by whether an editor is active,
' what file type it has, and whether a project is open, which means FProject.strAktuellesProjekt
' is not empty.
Imports System.Diagnostics

Imports System
Imports System.IO
Imports System.Windows.Forms
Imports QWhale.Editor
Imports QWhale.Common
Imports SoldeVia.AlreVia

Imports ADbasic5.ModulGlobal


Partial Public Class FHauptform
    Inherits System.Windows.Forms.Form

#Region "Member"

    ' zuletzt editierte Zeile (wg. Codeblock einrücken, ausrücken)

    ' Ablage des letzen Pfades

    ' Dialogfenster für die Suchfunktion

    Private Const OutputMakeAllBinMeldung As String = "Make All Bin Files ..."

#End Region

#Region "Actionklassen"

#End Region

#Region "Options"
    ''' <summary>
    ''' Applies the result of an options dialog. The Compiler branch re-applies processor settings
    ''' to every visible editor and rebuilds the dependent menus. The Process branch picks the LIB
    ''' or process dialog by file type. The Settings branch pushes editor settings to all editors
    ''' and rebuilds the tools toolbar.
    ''' </summary>
    Public Sub OptionsAktionen(ByVal Aktion As eOptionsAction)
        Select Case Aktion
            Case eOptionsAction.Compiler
                Dim dtAlt As DateTime
                Dim dtNeu As DateTime
                Dim dtEnde As DateTime
                Dim mdiChild As FEditorFenster
                ' Editor windows are only updated when the user confirms the compiler dialog; a
                ' cancelled dialog leaves them as they were.
                If FCompilerOptions.ShowDialog(oberstes_Fenster) = Windows.Forms.DialogResult.OK Then
                    dtAlt = Now()
                    dtNeu = Now()

                    SetzeEditorADwinSystem()
                    For Each mdiChild In Me.MdiChildren
                        If mdiChild.Visible Then
                            FCompilerOptions.setzeProzessoreinstellung(mdiChild.SyntaxEdit)
                            mdiChild.Parser.Anzeige_Aktualisieren()
                            Console.WriteLine(mdiChild.DateiInfo.Dateiname)
                        End If
                    Next
                    dtEnde = Now()
                End If
                ' This line sits outside the OK branch, so the device number is copied to the
                ' ADwin timer even when the dialog was cancelled.
                clADwinTimer.ADwin.DeviceNo = FCompilerOptions.shtDeviceNo

                ' The menus are re-evaluated because BuildMenusEinstellen reads
                ' FCompilerOptions.blnDoNotUseDevice to enable Start and Stop, and the other menus
                ' may depend on compiler settings too.
                Update_HeadStatus()
                HilfeMenues_einstellen()
                BuildMenusEinstellen()
                ToolsMenusEinstellen()
                ExActionsEinstellen()

            Case eOptionsAction.Process
                ' Needs an active editor window; OptionsMenusEinstellen keeps this action disabled
                ' when none is open. LIB files get the library options dialog and all other types
                ' get the process options dialog.
                If DirectCast(Me.ActiveMdiChild, FEditorFenster).DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.LIB Then
                    FLibOptions.Anzeigen(Me.ActiveMdiChild)
                Else
                    FProcessOptions.Anzeigen(Me.ActiveMdiChild)
                End If
                Update_HeadStatus()

            Case eOptionsAction.Settings
                ' Settings go to every MDI child, hidden ones included; the visibility flag is
                ' passed along so the callee can tell them apart.
                If FSettings.ShowDialog(oberstes_Fenster) = Windows.Forms.DialogResult.OK Then
                    ' Optionen für neues Fenster
                    Dim mdiChild As FEditorFenster
                    For Each mdiChild In Me.MdiChildren
                        FSettings.setzeEditoreinstellungen(mdiChild.SyntaxEdit, mdiChild.FensterIstSichtbar)
                    Next
                    ' ADtools neu aufbauen
                    FSettings.ADTools_einstellen(Me.ToolStripADTools, Me.ToolsToolStripMenuItem)
                End If
        End Select
    End Sub

    Private Sub OptionsMenusEinstellen()
        ' True when an editor window is active.
        Dim bOffeneDateien As Boolean = (Me.ActiveMdiChild Is Nothing) = False

        ActionOptionsCompiler.Enabled = True
        If bOffeneDateien Then
            ' Process options make no sense for include files, so the action is disabled only for
            ' INC; BAS and LIB both reach OptionsAktionen.
            ActionOptionsProcess.Enabled = DirectCast(Me.ActiveMdiChild, FEditorFenster).DateiInfo.DateiTyp <> ClassDateiInfo.eDateityp.INC
        Else
            ActionOptionsProcess.Enabled = False
        End If
        ActionOptionsSettings.Enabled = True
    End Sub
#End Region

#Region "Build"
    ''' <summary>
    ''' Daten holds the eBuildAction value that was attached to the action; it is converted
    ''' implicitly to the enum parameter.
    ''' </summary>
    Private Sub doBuildAktionen(ByVal sender As ClassAction, ByVal e As EventArgs)
        BuildAktionen(sender.Daten)
    End Sub


    ''' <summary>
    ''' Resets Par/FPar usage marks in three places: the global parameter list, all project entries
    ''' and every open editor. The grid is then repainted so stale usage no longer shows. Compile
    ''' calls this first so the new compile run rebuilds usage from scratch.
    ''' </summary>
    Public Sub Alle_Par_FPAr_Benutzungen_Loeschen()
        FPar.Benutzung_loeschen(False)
        FProject.ClassProjektEintrag.Alle_Par_FPar_Benutzung_loeschen()
        Dim FEditor As FEditorFenster
        For Each FEditor In Me.MdiChildren
            FEditor.Par_FPar_Benutzung_loeschen()
        Next
        FPar.DgvParameter.Refresh()
    End Sub


    ''' <summary>
    ''' Compile and MakeBin split on project membership: files in the current project go through
    ''' TiCoBinDateiErstellen, other files through BinDateiErstellen. MakeLib always takes the
    ''' BinDateiErstellen path. Start and Stop only forward the active file's process number.
    ''' </summary>
    Public Sub BuildAktionen(ByVal Aktion As eBuildAction)
        Select Case Aktion
            Case eBuildAction.Compile
                Alle_Par_FPAr_Benutzungen_Loeschen()
                ' Assumes an active editor; BuildMenusEinstellen disables Compile when none
                ' exists.
                Dim FEditor As FEditorFenster = Me.ActiveMdiChild
                If FProject.IstDieDateiImProjekt(FEditor.DateiInfo.DateiNameMitPfad) Then
                    TiCoBinDateiErstellen(FEditor, eTypErstellung.Compile)
                Else
                    BinDateiErstellen(FEditor, True, eTypErstellung.Compile)
                End If
            Case eBuildAction.MakeBin, eBuildAction.MakeLib
                ' Making a file requires a valid license; without one the command ends silently,
                ' before any further check.
                If FLizenz.MakeLizensOK = False Then Exit Sub

                If Me.ActiveMdiChild Is Nothing Then Exit Sub

                Dim FEditor As FEditorFenster = Me.ActiveMdiChild
                ' Example: MakeLib on a BAS file shows the Make_LIB_Hinweis info and builds
                ' nothing; MakeLib on a LIB file passes this check.
                If Aktion = eBuildAction.MakeLib AndAlso FEditor.DateiInfo.DateiTyp <> ClassDateiInfo.eDateityp.LIB Then
                    InfoDialog(eInfo.Make_LIB_Hinweis)
                    Exit Sub
                End If

                If Aktion = eBuildAction.MakeBin Then
                    If FProject.IstDieDateiImProjekt(FEditor.DateiInfo.DateiNameMitPfad) Then
                        TiCoBinDateiErstellen(FEditor, eTypErstellung.MakeBin)
                    Else
                        BinDateiErstellen(FEditor, True, eTypErstellung.MakeBin)
                    End If
                Else
                    BinDateiErstellen(FEditor, True, eTypErstellung.MakeLib)
                End If

            Case eBuildAction.Start
                Dim FEditor As FEditorFenster = Me.ActiveMdiChild
                ' The process number comes from the file's own DateiInfo, so Start and Stop
                ' address the process assigned to that source file.
                StartADwinProcess(FEditor.DateiInfo.Processnumber)

            Case eBuildAction.Stopp
                Dim FEditor As FEditorFenster = Me.ActiveMdiChild
                StopADwinProcess(FEditor.DateiInfo.Processnumber)

        End Select
    End Sub

    ''' <summary>
    ''' Enables build commands by the active file type. BAS allows Compile, Make Bin, Start and
    ''' Stop; LIB allows only Make Lib; INC or no open file disables everything. Start and Stop also
    ''' stay off when the compiler options say not to use a device.
    ''' </summary>
    Private Sub BuildMenusEinstellen()
        ' Ist Quelldatei offen?
        Dim bOffeneDateien As Boolean = (Me.ActiveMdiChild Is Nothing) = False

        ' Ist der aktuelle Editor eine Quelldatei-Editorfenster?
        If bOffeneDateien Then
            Dim FEditor As FEditorFenster = Me.ActiveMdiChild

            ' With blnDoNotUseDevice set there is no device to talk to, so Start and Stop are
            ' disabled regardless of file type.
            If FCompilerOptions.blnDoNotUseDevice Then
                ActionStart.Enabled = False
                ActionStopp.Enabled = False
            Else
                ActionStart.Enabled = FEditor.DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.BAS
                ActionStopp.Enabled = FEditor.DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.BAS
            End If
            ActionBuildCompile.Enabled = FEditor.DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.BAS
            ActionBuildMakeBin.Enabled = FEditor.DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.BAS
            ActionBuildMakeLib.Enabled = FEditor.DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.LIB

        Else
            ActionBuildCompile.Enabled = False
            ActionBuildMakeBin.Enabled = False
            ActionBuildMakeLib.Enabled = False
            ActionStart.Enabled = False
            ActionStopp.Enabled = False
        End If
    End Sub
#End Region

#Region "File"
    ''' <summary>
    ''' Daten carries the eFileAction value of the triggering action.
    ''' </summary>
    Private Sub doFileAktionen(ByVal sender As ClassAction, ByVal e As EventArgs)
        FileAktionen(sender.Daten)
    End Sub

    ''' <summary>
    ''' Runs file menu commands. Close, Save and SaveAs return early without an active editor. Print
    ''' commands work on PrintEditFenster rather than on the active child directly.
    ''' </summary>
    Public Sub FileAktionen(ByVal Aktion As eFileAction)

        Dim FileSelect As OpenFileDialog
        Dim FEditor As FEditorFenster
        Dim FForm As Form


        Select Case Aktion
            Case eFileAction.New
                neues_Editorfenster("", True, False)

            Case eFileAction.Open
                FileSelect = New OpenFileDialog()
                FileSelect.InitialDirectory = LetzterPfad
                FileSelect.Filter = "Bas-Files/Inc-Files (*.bas;*.inc)|*.bas;*.inc"
                If FileSelect.ShowDialog(oberstes_Fenster) = Windows.Forms.DialogResult.OK Then
                    ' The chosen file is handed to FDatei, which decides by file type how it is
                    ' opened.
                    FDatei.Datei_Typabhaengig_Oeffnen(FileSelect.FileName)
                End If

            Case eFileAction.Close
                If Me.ActiveMdiChild Is Nothing Then Exit Sub
                Me.ActiveMdiChild.Close()

            Case eFileAction.Save
                If Me.ActiveMdiChild Is Nothing Then Exit Sub

                FEditor = DirectCast(Me.ActiveMdiChild, FEditorFenster)
                ' When the file on disk changed since loading, the user chooses: Laden reloads
                ' from disk, Speichern overwrites the disk file, and any other answer does
                ' nothing.
                If FEditor.DateiInfo.Hat_sich_die_Quelldatei_geaendert Then
                    Select Case FDateiGeaendertDialog.Anzeigen(FEditor.DateiInfo.DateiNameMitPfad)
                        Case FDateiGeaendertDialog.eReturnwert.Laden
                            FEditor.DateiInfo.Datei_Laden(FEditor.DateiInfo.DateiNameMitPfad, False)
                        Case FDateiGeaendertDialog.eReturnwert.Speichern
                            Speichern(FEditor)
                    End Select
                Else
                    Speichern(Me.ActiveMdiChild)
                End If

            Case eFileAction.SaveAs
                If Me.ActiveMdiChild Is Nothing Then Exit Sub
                ' The active child is activated again after the Save As dialog so focus returns to
                ' the editor.
                SpeichernAls(Me.ActiveMdiChild)
                Me.ActiveMdiChild.Activate()

            Case eFileAction.AddToProject
                ' Only works with an open project. A file that was never saved (empty Pfad) must
                ' first get a name through Save As; cancelling that dialog aborts adding it.
                If FProject.strAktuellesProjekt <> "" Then
                    FForm = Me.ActiveMdiChild
                    If Not FForm Is Nothing Then
                        If DirectCast(FForm, FEditorFenster).DateiInfo.Pfad = "" Then
                            If Not SpeichernAls(Me.ActiveMdiChild) Then Exit Sub
                        End If
                        FProject.Addentry(FForm)
                    End If
                End If


            Case eFileAction.Print
                ' Printing only starts when the print dialog is confirmed; doPrint(False) prints
                ' and doPrint(True) shows a preview.
                If Me.PrintEditFenster.SyntaxEdit.Printing.ExecutePrintDialog(Me.oberstes_Fenster) = Windows.Forms.DialogResult.OK Then
                    doPrint(False)
                End If

            Case eFileAction.PrintSofort
                doPrint(False)


            Case eFileAction.PrintPreview
                doPrint(True)

            Case eFileAction.PrinterSetup
                Me.PrintEditFenster.SyntaxEdit.Printing.ExecutePageSetupDialog(Me.oberstes_Fenster)


        End Select
    End Sub

    ''' <summary>
    ''' AddToProject needs both an open file and an open project; New and Open are always available.
    ''' </summary>
    Private Sub FileMenusEinstellen()
        Dim bOffeneDateien As Boolean = (Me.ActiveMdiChild Is Nothing) = False
        Dim bProjekt As Boolean = FProject.strAktuellesProjekt <> ""

        ActionFileNew.Enabled = True
        ActionFileOpen.Enabled = True

        ActionFileClose.Enabled = bOffeneDateien
        ActionFileSave.Enabled = bOffeneDateien
        ActionFileSaveAs.Enabled = bOffeneDateien
        ActionFileAddToProject.Enabled = bOffeneDateien And bProjekt

        ActionFilePrint.Enabled = bOffeneDateien
        ActionFilePrinterSetup.Enabled = True
        ActionFilePrintPreview.Enabled = bOffeneDateien

        ' This later assignment wins over the earlier True, so printer setup is effectively
        ' enabled only while a file is open.
        ActionFilePrinterSetup.Enabled = bOffeneDateien

        ' The project menu entries are refreshed together with the file menu.
        ProjectMenusEinstellen()
    End Sub

    Private Sub doProjectAktionen(ByVal sender As ClassAction, ByVal e As EventArgs)
        ProjectAktionen(sender.Daten)
    End Sub

    ''' <summary>
    ''' strAktuellesProjekt has three states: "" means no project, a single space means a project
    ''' that has no file name yet, and anything else is the project file path.
    ''' </summary>
    Public Sub ProjectAktionen(ByVal Aktion As eProjectAction)
        Dim FileSelect As OpenFileDialog
        Dim strDateiname As String
        Dim SaveFileDialog As SaveFileDialog
        Dim FEditor As FEditorFenster
        Select Case Aktion
            Case eProjectAction.New
                FProject.NewProject()

            Case eProjectAction.Open
                FileSelect = New OpenFileDialog()
                FileSelect.InitialDirectory = LetzterPfad
                FileSelect.Filter = "Project-File (*.tbp)|*.tbp"
                If FileSelect.ShowDialog(oberstes_Fenster) = Windows.Forms.DialogResult.OK Then
                    strDateiname = FileSelect.FileName
                    OpenProjectFile(strDateiname)
                    ' LetzterPfad is updated so the next open or save dialog starts in the
                    ' project's folder.
                    LetzterPfad = Path.GetDirectoryName(strDateiname)
                End If

            Case eProjectAction.Close
                FProject.CloseProject()

            Case eProjectAction.Save
                If FProject.strAktuellesProjekt = "" Then
                    Exit Sub
                ElseIf FProject.strAktuellesProjekt = " " Then
                    ' A project without a file name cannot be saved in place, so the Save As
                    ' action is triggered to ask for a name.
                    Me.ActionFileSaveProjectAs.Execute()
                Else
                    FProject.SpeichereProjekt(Me, FProject.strAktuellesProjekt)
                End If

            Case eProjectAction.SaveAs
                If FProject.strAktuellesProjekt = "" Then Exit Sub
                SaveFileDialog = New SaveFileDialog

                ' wenn Overrithe Dialog vorher angezeigt wird, dann muss hier Saveentryunchecked vor
                SaveFileDialog.OverwritePrompt = False
                ' The built-in overwrite prompt is turned off and SaveDialog_FileOk is attached to
                ' the dialog's FileOk event instead.
                AddHandler SaveFileDialog.FileOk, AddressOf SaveDialog_FileOk

                SaveFileDialog.InitialDirectory = LetzterPfad
                SaveFileDialog.Filter = "Project-File (*.tbp)|*.tbp"
                ' A nameless project (single space) gets the program name plus "Project" as the
                ' suggested file name.
                If FProject.strAktuellesProjekt.Trim = "" Then
                    SaveFileDialog.FileName = Programmname & "Project"
                Else
                    ' Strips the extension: "C:\p\demo.tbp" becomes "C:\p\demo." after
                    ' ChangeExtension, and removing the last character leaves "C:\p\demo". The
                    ' length check keeps Remove from failing on an empty name.
                    SaveFileDialog.FileName = Path.ChangeExtension(FProject.strAktuellesProjekt, ".")
                    If SaveFileDialog.FileName.Length > 0 Then
                        SaveFileDialog.FileName = SaveFileDialog.FileName.Remove(SaveFileDialog.FileName.Length - 1, 1)
                    End If
                End If

                If SaveFileDialog.ShowDialog(oberstes_Fenster) = Windows.Forms.DialogResult.OK Then
                    strDateiname = SaveFileDialog.FileName
                    ' After saving under the new name, the path goes into the recent projects list
                    ' and becomes LetzterPfad.
                    FProject.SpeichereProjekt(Me, strDateiname)
                    AddRecentProjectsEntry(strDateiname)
                    LetzterPfad = Path.GetDirectoryName(strDateiname)
                End If

            Case eProjectAction.SaveAllFilesOfProject
                ' Saves every visible editor whose file belongs to the project. Files changed on
                ' disk go through the reload-or-save dialog, and files only edited in the editor
                ' (Geaendert) are saved directly. The project file itself is saved last.
                For Each FEditor In Me.MdiChildren
                    If FEditor.Visible Then
                        If FProject.IstDieDateiImProjekt(FEditor.DateiInfo.DateiNameMitPfad) Then
                            If FEditor.DateiInfo.Hat_sich_die_Quelldatei_geaendert Then
                                Select Case FDateiGeaendertDialog.Anzeigen(FEditor.DateiInfo.DateiNameMitPfad)
                                    Case FDateiGeaendertDialog.eReturnwert.Laden
                                        FEditor.DateiInfo.Datei_Laden(FEditor.DateiInfo.DateiNameMitPfad, False)
                                    Case FDateiGeaendertDialog.eReturnwert.Speichern
                                        Speichern(FEditor)
                                End Select
                            ElseIf FEditor.DateiInfo.Geaendert Then
                                Speichern(FEditor)
                            End If
                        End If
                    End If
                Next
                Me.ActionFileSaveProject.Execute()

            Case eProjectAction.MakeBinAll
                ' The make-all run also requires the license; without it nothing happens.
                If FLizenz.MakeLizensOK Then MakeBinAll()
        End Select
        ' Menus are refreshed after every project command, since the project state may have
        ' changed; FileMenusEinstellen already includes ProjectMenusEinstellen.
        FileMenusEinstellen()
        ProjectMenusEinstellen()
    End Sub
    ''' <summary>
    ''' Builds every BAS-extension file of the project. Errors and compiler output are cleared
    ''' first, then changed includes, project BAS files and the project are saved so the build reads
    ''' the current disk state. A first pass makes all libraries and a second pass makes all
    ''' programs, so each library is made before any program in the same run.
    ''' </summary>
    Private Sub MakeBinAll()
        AlleFehler_Loeschen(True)
        CompilerOutput_Loeschen()

        Geaenderte_Includes_Speichern()
        Geaenderte_BAS_Projektdateien_Speichern()
        Geaendertes_Projekt_Speichern()

        OutputFenster.NeueZeile(OutputMakeAllBinMeldung, True)


#Region "Libs erstellen"
        Dim strDateiname As String
        Dim FEditor As FEditorFenster
        ' Entries whose file is missing on disk or whose extension is not .bas are skipped.
        ' Whether a file is a library is decided only after loading, from DateiInfo.DateiTyp.
        For Each ProjektEintrag As FProject.ClassProjektEintrag In FProject.ClassProjektEintrag.ProjektEintraege
            strDateiname = Path.Combine(ProjektEintrag.Pfad, ProjektEintrag.Dateiname)
            If Not FileExists(strDateiname) Then Continue For
            ' The extension is upper-cased so ".bas", ".Bas" and ".BAS" all pass.
            If Path.GetExtension(strDateiname).ToUpper() <> ".BAS" Then Continue For

            ' auf jeden Fall erstmal schliessen, und danach wieder öffnen, damit Parameter zurückgesetzt werden!
            FEditor = New FEditorFenster(False)
            ' Each file is loaded into a new FEditorFenster(False) that exists only for this build
            ' and is closed again afterwards. Open editors of the same file are not used.
            FEditor.Datei_Laden(strDateiname, False)
            If FEditor.DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.LIB Then
                ' Make Lib ausführen
                BinDateiErstellen(FEditor, False, eTypErstellung.MakeLib)
            End If
            FEditor.Close()
        Next
#End Region

#Region "Tasks und Bin erstellen"
        ' Second pass over the same entries: only files whose loaded type is BAS are made into bin
        ' files, so libraries are not built again here.
        For Each ProjektEintrag As FProject.ClassProjektEintrag In FProject.ClassProjektEintrag.ProjektEintraege
            strDateiname = Path.Combine(ProjektEintrag.Pfad, ProjektEintrag.Dateiname)
            If Not FileExists(strDateiname) Then Continue For
            If Path.GetExtension(strDateiname).ToUpper() <> ".BAS" Then Continue For

            ' auf jeden Fall erstmal schliessen, und danach wieder öffnen, damit Parameter zurückgesetzt werden!
            FEditor = New FEditorFenster(False)
            FEditor.Datei_Laden(strDateiname, True)
            If FEditor.DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.BAS Then
                ' Make Bin ausführen
                BinDateiErstellen(FEditor, False, eTypErstellung.MakeBin)
            End If
            FEditor.Close()
        Next
#End Region
    End Sub

    ''' <summary>
    ''' All project commands except New and Open need an open project, including one that has no
    ''' file name yet.
    ''' </summary>
    Private Sub ProjectMenusEinstellen()
        Dim bProjekt As Boolean = FProject.strAktuellesProjekt <> ""
        ActionFileNewProject.Enabled = True
        ActionFileOpenProject.Enabled = True
        ActionFileCloseProject.Enabled = bProjekt
        ActionFileSaveProject.Enabled = bProjekt
        ActionFileSaveProjectAs.Enabled = bProjekt
        ActionFileSaveAllFilesOfProject.Enabled = bProjekt
    End Sub
#End Region

#Region "Editor"

    ''' <summary>
    ''' Daten carries the eEditorActions value of the triggering action.
    ''' </summary>
    Private Sub doActionEditor(ByVal sender As ClassAction, ByVal e As EventArgs)
        EditorActions(sender.Daten)
    End Sub

    Private Sub NaechstesBookmark(ByVal SE As SyntaxEdit)
        Dim lngZaehler As Integer
        Dim AktSE As SyntaxEdit = SE
        Dim zeilennummer As Integer = AktSE.Source.Position.Y
        Dim BookMarks As IBookMarks
        Do
            BookMarks = AktSE.Source.BookMarks
            For lngZaehler = 0 To BookMarks.Count - 1
                If BookMarks.Item(lngZaehler).Position.Y > zeilennummer Then
                    AktSE.MoveToLine(BookMarks.Item(lngZaehler).Position.Y)
                    Exit Sub
                End If
            Next
            GetNextSyntaxEdit(Nothing, AktSE, AktSE, ADbasicSearchDialog.eSearchTarget.AllOpenFiles)
            zeilennummer = -1
            ' Abbruch, wenn kein Bookmark gefunden wird
            If AktSE Is SE And AktSE.Source.BookMarks.Count = 0 Then Exit Sub
            If AktSE.Source.BookMarks.Count > 0 Then
                FoundText(Nothing, AktSE)
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Mirror of NaechstesBookmark: walks the bookmark list backwards and takes the first one above
    ''' the cursor line, then continues in the next editor.
    ''' </summary>
    Private Sub VorhergehendesBookmark(ByVal SE As SyntaxEdit)
        Dim lngZaehler As Integer
        Dim AktSE As SyntaxEdit = SE
        Dim zeilennummer As Integer = AktSE.Source.Position.Y
        Dim BookMarks As IBookMarks

        Do
            BookMarks = AktSE.Source.BookMarks
            For lngZaehler = BookMarks.Count - 1 To 0 Step -1
                If BookMarks.Item(lngZaehler).Position.Y < zeilennummer Then
                    AktSE.MoveToLine(BookMarks.Item(lngZaehler).Position.Y)
                    Exit Sub
                End If
            Next
            GetNextSyntaxEdit(Nothing, AktSE, AktSE, ADbasicSearchDialog.eSearchTarget.AllOpenFiles)
            ' Setting the start line past the last line lets every bookmark in the new editor
            ' qualify, so the search begins with the last one.
            zeilennummer = AktSE.Source.Lines.Count + 1
            If AktSE Is SE And AktSE.Source.BookMarks.Count = 0 Then Exit Sub
            If AktSE.Source.BookMarks.Count > 0 Then
                FoundText(Nothing, AktSE)
            End If
        Loop
    End Sub


    Private Sub AlleBookmarksLoeschen()
        Dim mdiChild As FEditorFenster
        ' Clears bookmarks only after the user confirms, and only in visible editors.
        If FrageDialog(eFrage.Alle_Bookmarks_Loeschen, "") = Windows.Forms.DialogResult.Yes Then
            For Each mdiChild In Me.MdiChildren
                If mdiChild.Visible Then mdiChild.SyntaxEdit.Source.BookMarks.Clear()
            Next
            BookMarkButtonsEinstellen()
        End If
    End Sub

    Private Sub BookMarkButtonsEinstellen()
        ' Prüfen, ob es ein Remark auf einer der Forms gibt
        Dim bRemarks As Boolean = False
        Dim mdiChild As FEditorFenster
        ' Stops at the first visible editor that has at least one bookmark.
        For Each mdiChild In Me.MdiChildren
            If mdiChild.Visible AndAlso mdiChild.SyntaxEdit.Source.BookMarks.Count > 0 Then
                bRemarks = True
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs editor commands on the active editor's SyntaxEdit and parser, and does nothing when no
    ''' editor is active. The editor toolbar is refreshed after every command.
    ''' </summary>
    Private Sub EditorActions(ByVal Aktion As eEditorActions)

        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        Dim SE As SyntaxEdit = DirectCast(Me.ActiveMdiChild, FEditorFenster).SyntaxEdit

        Dim Parser As SoldeVia.AlreVia.SoldeVia = DirectCast(Me.ActiveMdiChild, FEditorFenster).Parser

        Select Case Aktion
            Case eEditorActions.BookmarkToggle
                SE.Source.BookMarks.ToggleBookMark(SE.Position, Integer.MaxValue)
                BookMarkButtonsEinstellen()

            Case eEditorActions.BookmarkVorSpringen
                NaechstesBookmark(SE)

            Case eEditorActions.BookmarkZurueckSpringen
                VorhergehendesBookmark(SE)

            Case eEditorActions.BookmarkAlleLoeschen
                AlleBookmarksLoeschen()

            Case eEditorActions.Comment
                ' Commenting and uncommenting go through the parser, which works on the editor's
                ' Source.
                Parser.Comment_Block(SE.Source)

            Case eEditorActions.Uncomment
                Parser.UnComment_Block(SE.Source)

            Case eEditorActions.DeclarationInfo
                SE.QuickInfo()

            Case eEditorActions.Codesnippets
                SE.CodeSnippets()

            Case eEditorActions.Undo
                ' Undo and Redo go through the parser rather than directly through the SyntaxEdit.
                Parser.Undo()

            Case eEditorActions.Redo
                Parser.Redo()


            Case eEditorActions.Find
                ADbasicSearch.Find(Me, ADbasicSearchDialog.eSearchOption.Find)
                Editor_Toolbar_einstellen()

            Case eEditorActions.FindPrevious
                ADbasicSearch.Find(Me, ADbasicSearchDialog.eSearchOption.FindPrevious)

            Case eEditorActions.FindNext
                ADbasicSearch.Find(Me, ADbasicSearchDialog.eSearchOption.FindNext)

            Case eEditorActions.FindNextSelected
                ADbasicSearch.Find(Me, ADbasicSearchDialog.eSearchOption.FindNextSelected)

            Case eEditorActions.FindPreviousSelected
                ADbasicSearch.Find(Me, ADbasicSearchDialog.eSearchOption.FindPreviousSelected)


            Case eEditorActions.Replace
                ADbasicSearch.Replace(Me)
                Editor_Toolbar_einstellen()

            Case eEditorActions.GotoLine
                Try
                    ' Any exception from the go-to-line dialog is reported through Fehlermeldung
                    ' instead of escaping the menu handler.
                    SE.DisplayGotoLineDialog(Me.oberstes_Fenster)
                Catch ex As Exception
                    Fehlermeldung(ex)
                End Try

            Case eEditorActions.MarkControlBlock
                ' Marks the control block that belongs to the line held in
                ' SyntaxEditAktuelleZeile.
                Parser.Mark_Controlblock(SyntaxEditAktuelleZeile)

            Case eEditorActions.UnmarkControlBlock
                Parser.Unmark_ControlBlock()

            Case eEditorActions.Indent
                SE.Selection.Indent()


            Case eEditorActions.Outdent
                SE.Selection.UnIndent()

            Case eEditorActions.ShowAllDeclarations
                FShowDeclarations.Anzeigen()

            Case eEditorActions.Outline
                SE.Outlining.ToggleOutlining()


            Case eEditorActions.JumpToDeclaration
                JumpToDeclaration()

        End Select
        Editor_Toolbar_einstellen()

    End Sub


    Private Sub FindNextToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FindNextToolStripMenuItem1.Click
        EditorActions(eEditorActions.FindPrevious)

    End Sub

    Private Sub FindNextSelectedToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FindNextSelectedToolStripMenuItem.Click
        EditorActions(eEditorActions.FindNextSelected)
    End Sub

    Private Sub FindPreviousSelectedToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FindPreviousSelectedToolStripMenuItem.Click
        EditorActions(eEditorActions.FindPreviousSelected)
    End Sub

    ''' <summary>
    ''' Jumps to the declaration of the selected text, or of the word at the cursor when the
    ''' selection is blank. It only runs when the active editor has focus. The parser returns the
    ''' declaring file and a 1-based line, and a line of 0 or less means nothing was found.
    ''' </summary>
    Private Sub JumpToDeclaration()
        Dim FEditor As FEditorFenster
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        FEditor = DirectCast(Me.ActiveMdiChild, FEditorFenster)
        If Not FEditor.ContainsFocus Then Exit Sub

        Dim strAktuellesWort As String
        If FEditor.SyntaxEdit.Selection.SelectedText.Trim <> "" Then
            strAktuellesWort = FEditor.SyntaxEdit.Selection.SelectedText
        Else
            strAktuellesWort = FEditor.SyntaxEdit.GetTextAtCursor()
        End If

        Dim strDatei As String = ""
        Dim lngZeile As Integer
        If Not FEditor.Parser.Suche_Declaration(strAktuellesWort, FEditor.SyntaxEdit.Source.Position.Y, lngZeile, strDatei, FProcessOptions.blnADwinSuper) Then Exit Sub
        If lngZeile <= 0 Then Exit Sub
        ' A declaration in the current file needs no disk check, so it works even for an unsaved
        ' file; any other file must exist on disk.
        If strDatei <> FEditor.DateiInfo.DateiNameMitPfad AndAlso Not FileExists(strDatei) Then Exit Sub
        If Not IstDieDateiBereitsOffenUndSIchtbar(strDatei) Then
            ' The declaring file is opened in a new editor only if it is not already open and
            ' visible.
            neues_Editorfenster(strDatei, True, False)
        End If
        FEditor = DirectCast(Me.ActiveMdiChild, FEditorFenster)
        FEditor.SyntaxEdit.Position = New Point(0, lngZeile - 1)
    End Sub


#End Region

End Class
