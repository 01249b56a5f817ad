' Builds the main form's toolbar and menu actions and drives the ADwin/TiCo device setup.
' Actions_anlegen creates ClassAction objects, each holding a handler and an enum value in Daten,
' and binds toolbar buttons and menu items to them. When an action fires, its handler casts Daten
' to Integer and passes it to a matching *Aktionen method, which picks the work with a Select
' Case. The boot path runs from ExAktionen through Boot_Tico and TiCoTreiber_Starten to
' Lese_TiCo_Info, all through the shared clADwinTimer.ADwin object. The *Einstellen methods set
' Enabled on groups of actions from the form or compiler-option state.
Imports System.Runtime.InteropServices
Imports System.IO

Imports QWhale.Syntax
Imports QWhale.Editor
Imports QWhale.Common

Partial Public Class FHauptform
    Inherits System.Windows.Forms.Form

    'Die Aktionen für das Kontextmenu und die Toolbar machen
    Private Sub Actions_anlegen()
        ' The image list is set on the class before any action is built, because every constructor
        ' below takes an index into it.
        ClassAction.ImageList = Me.ILActions

        '****** ACTIONS *******

        'Editoraktionen.
        Me.ActionToggleBookMark = New ClassAction("Toggle Bookmark", "Toggle Bookmark", "Ctrl+K K", True, 0, AddressOf doActionEditor, eEditorActions.BookmarkToggle)
        Me.ActionToggleBookMark.ADD(ToolStripButtonSetResetBookmark)
        Me.ActionPrevBookMark = New ClassAction("Previous Bookmark", "Previous Bookmark", "Ctrl+K P", True, 1, AddressOf doActionEditor, eEditorActions.BookmarkZurueckSpringen)
        Me.ActionPrevBookMark.ADD(ToolStripButtonPrevBookmark)
        Me.ActionNextBookMark = New ClassAction("Next Bookmark", "Next Bookmark", "Ctrl+K N", True, 2, AddressOf doActionEditor, eEditorActions.BookmarkVorSpringen)
        Me.ActionNextBookMark.ADD(ToolStripButtonNextBookmark)
        Me.ActionDeleteAllBookMarks = New ClassAction("Delete all Bookmarks", "Delete all Bookmarks", "", True, 3, AddressOf doActionEditor, eEditorActions.BookmarkAlleLoeschen)
        Me.ActionDeleteAllBookMarks.ADD(ToolStripButtonDeleteAllBookmarks)
        Me.ActionComment = New ClassAction("&Comment Block", "Comment Block", "Ctrl+B", False, 4, AddressOf doActionEditor, eEditorActions.Comment)
        Me.ActionComment.ADD(ToolStripButtonComment)
        Me.ActionComment.ADD(CommentBlockToolStripMenuItem)
        Me.ActionUnComment = New ClassAction("&Uncomment Block", "Uncomment Block", "Ctrl+Shift+B", False, 5, AddressOf doActionEditor, eEditorActions.Uncomment)
        Me.ActionUnComment.ADD(ToolStripButtonUncomment)
        Me.ActionUnComment.ADD(UncommentBlockToolStripMenuItem)
        Me.ActionMarkControlblock = New ClassAction("Mark Controlblock", "Mark Controlblock", "", True, -1, AddressOf doActionEditor, eEditorActions.MarkControlBlock)
        Me.ActionMarkControlblock.ADD(MarkControlblockToolStripMenuItem)
        Me.ActionUnmarkControlBlock = New ClassAction("Unmark Controlblock", "Unmmark Controlblock", "", True, -1, AddressOf doActionEditor, eEditorActions.UnmarkControlBlock)
        Me.ActionUnmarkControlBlock.ADD(UnmarkControlblockToolStripMenuItem)
        Me.ActionIndent = New ClassAction("Indent", "Indent", "Ctrl+I", False, 31, AddressOf doActionEditor, eEditorActions.Indent)
        Me.ActionIndent.ADD(IndentToolStripMenuItem)
        Me.ActionOutdent = New ClassAction("Outdent", "Outdent", "Ctrl+Shift+I", False, 32, AddressOf doActionEditor, eEditorActions.Outdent)
        Me.ActionOutdent.ADD(OutdentToolStripMenuItem)

        Me.ActionDeclarationInfo = New ClassAction("Declaration &Info", "Declaration Info", "F2", False, 6, AddressOf doActionEditor, eEditorActions.DeclarationInfo)
        Me.ActionDeclarationInfo.ADD(ToolStripButtonDeclarationInfo)
        Me.ActionDeclarationInfo.ADD(DeclarationInfoToolStripMenuItem)
        Me.ActionCodeSnippets = New ClassAction("Code&snippets", "Codesnippets", "Ctrl+K X", False, 7, AddressOf doActionEditor, eEditorActions.Codesnippets)
        Me.ActionCodeSnippets.ADD(ToolStripButtonCodeSnippets)
        Me.ActionCodeSnippets.ADD(CodesnippetsToolStripMenuItem)

        Me.ActionUndo = New ClassAction("&Undo", "Undo", "Ctrl+Z", False, 8, AddressOf doActionEditor, eEditorActions.Undo)
        Me.ActionUndo.ADD(ToolStripButtonUndo)
        Me.ActionUndo.ADD(UndoToolStripMenuItem)
        Me.ActionRedo = New ClassAction("&Redo", "Redo", "Ctrl+Shift+Z", False, 9, AddressOf doActionEditor, eEditorActions.Redo)
        Me.ActionRedo.ADD(ToolStripButtonRedo)
        Me.ActionRedo.ADD(RedoToolStripMenuItem)

        ' These three actions and the three below have the same settings, but they are separate
        ' objects bound to different menu items, so each can be enabled or disabled on its own.
        Me.ActionEditorCut = New ClassAction("&Cut", "Cut", "Ctrl+X", True, 10, AddressOf doActionCutCopyPaste, eAction.cut)
        Me.ActionEditorCut.ADD(ToolStripMenuItemCut)
        Me.ActionEditorCopy = New ClassAction("C&opy", "Copy", "Ctrl+C", True, 11, AddressOf doActionCutCopyPaste, eAction.copy)
        Me.ActionEditorCopy.ADD(ToolStripMenuItemCopy)
        Me.ActionEditorPaste = New ClassAction("&Paste", "Paste", "Ctrl+V", True, 12, AddressOf doActionCutCopyPaste, eAction.paste)
        Me.ActionEditorPaste.ADD(ToolStripMenuItemPaste)

        Me.ActionCut = New ClassAction("&Cut", "Cut", "Ctrl+X", True, 10, AddressOf doActionCutCopyPaste, eAction.cut)
        Me.ActionCut.ADD(CutToolStripMenuItem)
        Me.ActionCopy = New ClassAction("C&opy", "Copy", "Ctrl+C", True, 11, AddressOf doActionCutCopyPaste, eAction.copy)
        Me.ActionCopy.ADD(CopyToolStripMenuItem)
        Me.ActionPaste = New ClassAction("&Paste", "Paste", "Ctrl+V", True, 12, AddressOf doActionCutCopyPaste, eAction.paste)
        Me.ActionPaste.ADD(PasteToolStripMenuItem)
        Me.ActionSelectAll = New ClassAction("Select &All", "Select All", "Ctrl+A", True, -1, AddressOf doActionCutCopyPaste, eAction.selectAll)
        Me.ActionSelectAll.ADD(SelectAllToolStripMenuItem)

        ' Find, Find Next, Replace and Goto Line are built with an empty tooltip string.
        Me.ActionFind = New ClassAction("&Find...", "", "Ctrl+F", True, 13, AddressOf doActionEditor, eEditorActions.Find)
        Me.ActionFind.ADD(FindToolStripMenuItem)
        Me.ActionFindNext = New ClassAction("Find &Next", "", "F3", True, 14, AddressOf doActionEditor, eEditorActions.FindNext)
        Me.ActionFindNext.ADD(FindNextToolStripMenuItem)
        Me.ActionReplace = New ClassAction("Replace...", "", "Ctrl+H", True, -1, AddressOf doActionEditor, eEditorActions.Replace)
        Me.ActionReplace.ADD(ReplaceToolStripMenuItem)
        Me.ActionGotoLine = New ClassAction("Goto Line..", "", "Ctrl+G", True, -1, AddressOf doActionEditor, eEditorActions.GotoLine)
        Me.ActionGotoLine.ADD(GotoLineToolStripMenuItem)
        Me.ActionShowAllDeclarations = New ClassAction("Show Declarations", "Show Declarations", "Shift+F2", True, 39, AddressOf doActionEditor, eEditorActions.ShowAllDeclarations)
        Me.ActionShowAllDeclarations.ADD(ShowAllDeclarationsStripMenuItem)
        Me.ActionShowAllDeclarations.ADD(TSBShowAllDeclarations)
        Me.ActionOutline = New ClassAction("Toggle folding", "Toggle folding", "", True, 40, AddressOf doActionEditor, eEditorActions.Outline)
        Me.ActionOutline.ADD(TSBToggleOutlining)
        Me.ActionJumpToDeclaration = New ClassAction("Jump to Declaration", "Jump to Declaration", "Ctrl+F2", True, 41, AddressOf doActionEditor, eEditorActions.JumpToDeclaration)
        Me.ActionJumpToDeclaration.ADD(TSBJumpToDeclaration)
        Me.ActionJumpToDeclaration.ADD(JumpToDeclarationToolStripMenuItem)

        'Actions für die Dokumenteinstellungen
        Me.ActionFileNew = New ClassAction("New", "New File", "Ctrl+N", True, 15, AddressOf doFileAktionen, eFileAction.New)
        Me.ActionFileNew.ADD(Me.NewToolStripMenuItem)
        Me.ActionFileNew.ADD(Me.NewToolStripButton)

        Me.ActionFileOpen = New ClassAction("&Open...", "Open File", "Ctrl+O", True, 16, AddressOf doFileAktionen, eFileAction.Open)
        Me.ActionFileOpen.ADD(Me.OpenToolStripMenuItem)
        Me.ActionFileOpen.ADD(Me.OpenToolStripButton)
        Me.ActionFileClose = New ClassAction("Close", "Close File", "", True, -1, AddressOf doFileAktionen, eFileAction.Close)
        Me.ActionFileClose.ADD(Me.CloseToolStripMenuItem)

        Me.ActionFileSave = New ClassAction("&Save", "Save File", "Ctrl+S", True, 17, AddressOf doFileAktionen, eFileAction.Save)
        Me.ActionFileSave.ADD(Me.SaveToolStripMenuItem)
        Me.ActionFileSave.ADD(Me.SaveToolStripButton)
        Me.ActionFileSaveAs = New ClassAction("Save &As...", "Save As", "", True, -1, AddressOf doFileAktionen, eFileAction.SaveAs)
        Me.ActionFileSaveAs.ADD(Me.SaveAsToolStripMenuItem)

        Me.ActionFileAddToProject = New ClassAction("Add to Project", "Add to Project", "", True, 19, AddressOf doFileAktionen, eFileAction.AddToProject)
        Me.ActionFileAddToProject.ADD(Me.AddToToolStripMenuItem)
        Me.ActionFileAddToProject.ADD(Me.AddToProjectToolStripMenuItem)

        Me.ActionFileNewProject = New ClassAction("New Project", "New Project", "", True, 20, AddressOf doProjectAktionen, eProjectAction.New)
        Me.ActionFileNewProject.ADD(Me.NewProjectToolStripMenuItem)
        Me.ActionFileNewProject.ADD(Me.ToolStripButtonNewProject)
        Me.ActionFileOpenProject = New ClassAction("Open Project...", "Open Project", "", True, 37, AddressOf doProjectAktionen, eProjectAction.Open)
        Me.ActionFileOpenProject.ADD(Me.OpenProjectToolStripMenuItem)
        Me.ActionFileOpenProject.ADD(Me.ToolStripButtonOpenProject)
        Me.ActionFileCloseProject = New ClassAction("Close Project", "Close Project", "", True, -1, AddressOf doProjectAktionen, eProjectAction.Close)
        Me.ActionFileCloseProject.ADD(Me.CloseProjectToolStripMenuItem)
        Me.ActionFileSaveProject = New ClassAction("Save Project", "Save Project", "", True, -1, AddressOf doProjectAktionen, eProjectAction.Save)
        Me.ActionFileSaveProject.ADD(Me.SaveProjectToolStripMenuItem)
        Me.ActionFileSaveProjectAs = New ClassAction("Save Project As...", "Save Project As...", "", True, -1, AddressOf doProjectAktionen, eProjectAction.SaveAs)
        Me.ActionFileSaveProjectAs.ADD(Me.SaveProjectAsToolStripMenuItem)
        Me.ActionFileSaveAllFilesOfProject = New ClassAction("Save All Files of Project", "Save All Files of Project", "", True, 18, AddressOf doProjectAktionen, eProjectAction.SaveAllFilesOfProject)
        Me.ActionFileSaveAllFilesOfProject.ADD(Me.SaveAllFilesOfProjectToolStripMenuItem)
        Me.ActionFileSaveAllFilesOfProject.ADD(Me.SaveAllToolStripButton)

        ' Both print actions share the text, shortcut and image, but the menu item sends
        ' eFileAction.Print and the toolbar button sends eFileAction.PrintSofort, so the two run
        ' different branches of the file handler.
        Me.ActionFilePrint = New ClassAction("&Print...", "Print", "Ctrl+P", True, 21, AddressOf doFileAktionen, eFileAction.Print)
        Me.ActionFilePrint.ADD(Me.PrintToolStripMenuItem)
        Me.ActionPrint = New ClassAction("&Print...", "Print", "Ctrl+P", True, 21, AddressOf doFileAktionen, eFileAction.PrintSofort)
        Me.ActionPrint.ADD(Me.PrintToolStripButton)
        Me.ActionFilePrintPreview = New ClassAction("Print P&review...", "Print Preview", "", True, 22, AddressOf doFileAktionen, eFileAction.PrintPreview)
        Me.ActionFilePrintPreview.ADD(Me.PrintPreviewToolStripMenuItem)
        Me.ActionFilePrintPreview.ADD(Me.PrintPreviewToolStripButton)
        Me.ActionFilePrinterSetup = New ClassAction("Printer &Setup...", "Printer Setup", "", True, -1, AddressOf doFileAktionen, eFileAction.PrinterSetup)
        Me.ActionFilePrinterSetup.ADD(Me.PrintSetupToolStripMenuItem)

        ' Exit is the one action built with Nothing as its Daten, so doExitAktion gets no enum
        ' value to switch on.
        Me.ActionFileExit = New ClassAction("&Exit", "Exit", "", True, -1, AddressOf doExitAktion, Nothing)
        Me.ActionFileExit.ADD(Me.ExitToolStripMenuItem)

        'Bauen
        Me.ActionBuildCompile = New ClassAction("Compile", "Compile", "F8", True, 23, AddressOf doBuildAktionen, eBuildAction.Compile)
        Me.ActionBuildCompile.ADD(Me.CompileToolStripMenuItem)
        Me.ActionBuildCompile.ADD(Me.ToolStripButtonCompile)
        Me.ActionBuildMakeBin = New ClassAction("Make Bin File", "Make Bin File", "F7", True, 24, AddressOf doBuildAktionen, eBuildAction.MakeBin)
        Me.ActionBuildMakeBin.ADD(Me.MakeBinFileToolStripMenuItem)
        Me.ActionBuildMakeLib = New ClassAction("Make Lib File", "Make Lib File", "F6", True, -1, AddressOf doBuildAktionen, eBuildAction.MakeLib)
        Me.ActionBuildMakeLib.ADD(Me.MakeLibFileToolStripMenuItem)

        Me.ActionStart = New ClassAction("Start", "Start the active process", "Ctrl+F8", True, 36, AddressOf doBuildAktionen, eBuildAction.Start)
        Me.ActionStart.ADD(Me.ToolStripButtonStart)
        Me.ActionStart.ADD(Me.StartToolStripMenuItem)
        Me.ActionStopp = New ClassAction("Stop", "Stop the active process", "F9", True, 30, AddressOf doBuildAktionen, eBuildAction.Stopp)
        Me.ActionStopp.ADD(Me.ToolStripButtonStop)
        Me.ActionStopp.ADD(Me.StoppToolStripMenuItem)

        'Options.
        Me.ActionOptionsCompiler = New ClassAction("&Compiler...", "Compiler", "", False, -1, AddressOf doActionOptions, eOptionsAction.Compiler)
        Me.ActionOptionsCompiler.ADD(Me.CompileroptionsToolStripMenuItem)
        Me.ActionOptionsProcess = New ClassAction("&Process...", "Process", "", True, -1, AddressOf doActionOptions, eOptionsAction.Process)
        Me.ActionOptionsProcess.ADD(Me.ProcessoptionsToolStripMenuItem)

        Me.ActionOptionsSettings = New ClassAction("&Settings...", "Settings", "", True, 25, AddressOf doActionOptions, eOptionsAction.Settings)
        Me.ActionOptionsSettings.ADD(Me.SettingsToolStripMenuItem)

        'Tools
        Me.ActionToolsBootloader = New ClassAction("&Bootloader...", "Bootloader", "", True, -1, AddressOf doActionTools, eToolsAction.Bootloader)
        Me.ActionToolsBootloader.ADD(Me.BootloaderToolStripMenuItem)
        Me.ActionToolsLoadBinFile = New ClassAction("&Load Bin File...", "Load Bin File", "", True, -1, AddressOf doActionTools, eToolsAction.LoadBinFile)
        Me.ActionToolsLoadBinFile.ADD(Me.LoadBinFileToolStripMenuItem)

        'Initialize the TiCo device
        Me.ActionBoot = New ClassAction("Initialize ADwin/TiCo", "Initialize ADwin/TiCo", "Ctrl+F5", True, 43, AddressOf doActionEx, eExAction.Boot)
        Me.ActionBoot.ADD(Me.ToolStripButtonBoot)
        Me.ActionBoot.ADD(Me.BootToolStripMenuItem)
        Me.ActionEnableTimer = New ClassAction("Enable cyclic update", "Enable cyclic update", "", True, -1, AddressOf doActionEx, eExAction.EnableTimer)
        Me.ActionEnableTimer.ADD(Me.ToolStripButtonTimer)


        'Window.
        Me.ActionWindowCascade = New ClassAction("Cascade", "Cascade", "", True, 26, AddressOf doActionWindow, eWindowAction.Cascade)
        Me.ActionWindowCascade.ADD(Me.CascadeToolStripMenuItem)
        Me.ActionWindowTileVertical = New ClassAction("Tile Vertical", "Tile Vertical", "", True, 27, AddressOf doActionWindow, eWindowAction.TileVertical)
        Me.ActionWindowTileVertical.ADD(Me.TileVerticalToolStripMenuItem)
        Me.ActionWindowTileHorizontal = New ClassAction("Tile Horizontal", "Tile Horizontal", "", True, 28, AddressOf doActionWindow, eWindowAction.TileHorizontal)
        Me.ActionWindowTileHorizontal.ADD(Me.TileHorizontalToolStripMenuItem)
        Me.ActionWindowCloseAll = New ClassAction("Close All", "Close All", "", True, -1, AddressOf doActionWindow, eWindowAction.CloseAll)
        Me.ActionWindowCloseAll.ADD(Me.CloseAllToolStripMenuItem)
        Me.ActionWindowArrangeIcons = New ClassAction("Arrange Icons", "Arrange Icons", "", True, -1, AddressOf doActionWindow, eWindowAction.ArrangeIcons)
        Me.ActionWindowArrangeIcons.ADD(Me.ArrangeIconsToolStripMenuItem)
    End Sub

    ''' <summary>
    ''' Daten holds the eWindowAction value given at construction, cast to Integer here and passed
    ''' on to WindowAktionen.
    ''' </summary>
    Private Sub doActionWindow(ByVal sender As ClassAction, ByVal e As System.EventArgs)
        WindowAktionen(CInt(sender.Daten))
    End Sub
    ''' <summary>
    ''' Any exception from an MDI layout or from closing a child goes to FeedBack instead of leaving
    ''' the handler.
    ''' </summary>
    Sub WindowAktionen(ByVal Aktion As eWindowAction)
        Try
            Select Case Aktion
                Case eWindowAction.Cascade
                    Me.LayoutMdi(Windows.Forms.MdiLayout.Cascade)
                Case eWindowAction.TileVertical
                    Me.LayoutMdi(Windows.Forms.MdiLayout.TileVertical)
                Case eWindowAction.TileHorizontal
                    Me.LayoutMdi(Windows.Forms.MdiLayout.TileHorizontal)
                Case eWindowAction.CloseAll
                    Dim Fenster As Form
                    For Each Fenster In Me.MdiChildren
                        ' Only visible MDI children are closed; hidden ones stay open.
                        If Fenster.Visible Then Fenster.Close()
                    Next
                Case eWindowAction.ArrangeIcons
                    Me.LayoutMdi(MdiLayout.ArrangeIcons)
            End Select
        Catch ex As Exception
            FeedBack(ex)
        End Try
    End Sub

    ''' <summary>
    ''' With no active MDI child there is nothing to arrange or close, so all five window actions
    ''' share one Enabled value.
    ''' </summary>
    Private Sub WindowEinstellen()
        Dim Enable As Boolean = Not (Me.ActiveMdiChild Is Nothing)
        Me.ActionWindowCascade.Enabled = Enable
        Me.ActionWindowTileVertical.Enabled = Enable
        Me.ActionWindowTileHorizontal.Enabled = Enable
        Me.ActionWindowCloseAll.Enabled = Enable
        Me.ActionWindowArrangeIcons.Enabled = Enable
    End Sub


    ''' <summary>
    ''' Forwards the eExAction value stored in the action's Daten to ExAktionen.
    ''' </summary>
    Private Sub doActionEx(ByVal sender As ClassAction, ByVal e As System.EventArgs)
        ExAktionen(CInt(sender.Daten))
    End Sub

    ''' <summary>
    ''' Loads the driver file from the startup folder and starts it with Start_Process(13), which
    ''' runs only when Load_Process returns 1. A missing file or a failed load shows a message and
    ''' returns False.
    ''' </summary>
    Private Function TiCoTreiber_Starten(ByVal ProcessFilename As String) As Boolean
        If FileExists(System.Windows.Forms.Application.StartupPath & ProcessFilename) AndAlso clADwinTimer.ADwin.Load_Process(System.Windows.Forms.Application.StartupPath & ProcessFilename) = 1 Then
            clADwinTimer.ADwin.Start_Process(13)
            Return True
        End If
        Fehlermeldung(eFehlermelung.Nicht_Initialisert_fuer_TiCo, "")
        Return False
    End Function

    ''' <summary>
    ''' Boots the device when needed, checks that the configured Gold II or Pro II system matches
    ''' the hardware, makes sure the matching driver process runs, and then reads the TiCo info. It
    ''' returns False after showing a message in each failure case.
    ''' </summary>
    Function Boot_Tico() As Boolean
        Dim Version As Integer
        Dim ProcessFilename As String

        ' Exceptions from the device library are switched off only for the version test, and the
        ' Finally turns them back on even if Test_Version throws, so every later call raises
        ' again.
        clADwinTimer.ADwin.RaiseException = False
        Try
            Version = clADwinTimer.ADwin.Test_Version
        Finally
            clADwinTimer.ADwin.RaiseException = True
        End Try
        ' A non-zero Test_Version result is taken as a device that still needs booting; zero skips
        ' the boot.
        If Version <> 0 Then
            ' The boot file name is built from the configured processor number, so intProcessor =
            ' 9 gives "adwin9.btl", found in the UCdirBTL folder.
            Dim BootDateiname As String = "adwin" & FCompilerOptions.intProcessor.ToString & ".btl"
            clADwinTimer.ADwin.Boot(System.IO.Path.Combine(FSettings.UCdirBTL.Directory, BootDateiname), 0)
        End If
        ProcessFilename = ""
        ' The configured system and the hardware reported by getT11System must agree: Gold II
        ' config on Pro hardware, or Pro II config on Gold hardware, stops here with its own
        ' message and no driver is loaded.
        If FCompilerOptions.ADwinSystem = FCompilerOptions.eADwinSystem.GoldII Then
            If clADwinTimer.ADwin.getT11System = ClassADwin.eT11System.Pro Then
                Fehlermeldung(eFehlermelung.Kein_ADwin_Gold2_System, "")
                Return False
            End If
            ProcessFilename = "\TicoBasicDrvG.TBC"

        ElseIf FCompilerOptions.ADwinSystem = FCompilerOptions.eADwinSystem.ProII Then
            ' Pro II uses its own driver file; the name has a leading backslash because
            ' TiCoTreiber_Starten appends it straight to StartupPath.
            ProcessFilename = "\TicoBasicDrvP.TBC"
            If clADwinTimer.ADwin.getT11System = ClassADwin.eT11System.Gold Then
                Fehlermeldung(eFehlermelung.Kein_ADwin_Pro2_System, "")
                Return False
            End If
        End If

        ' A Process_Status(14) other than 1 loads and starts the driver file at once; a status of
        ' 1 first checks whether the running driver is the right type.
        If clADwinTimer.ADwin.Process_Status(14) <> 1 Then
            If Not TiCoTreiber_Starten(ProcessFilename) Then Return False
        Else
            ' The expected driver type comes from the configured system: Gold II expects Gold, and
            ' any other setting expects Pro.
            Dim TiCo As New ClassTiCo(clADwinTimer.ADwin)
            Dim ProzessTyp As ClassTiCo.eTreibertyp
            If FCompilerOptions.ADwinSystem = FCompilerOptions.eADwinSystem.GoldII Then
                ProzessTyp = ClassTiCo.eTreibertyp.Gold
            Else
                ProzessTyp = ClassTiCo.eTreibertyp.Pro
            End If

            If TiCo.istRichtigerProzess(ProzessTyp) = False Then
                ' A wrong driver is replaced only if the user confirms with OK; any other answer
                ' leaves it running and returns False.
                If FrageDialog(eFrage.RichtigenTrieberLaden, "") <> Windows.Forms.DialogResult.OK Then
                    Return False
                End If
                ' The running process is stopped, and the 100 ms pause gives the device time
                ' before the status is read again.
                clADwinTimer.ADwin.Stop_Process(13)
                System.Threading.Thread.Sleep(100)
                ' If the status is still 1 after the stop, no new driver is loaded and the code
                ' goes on to read the info.
                If clADwinTimer.ADwin.Process_Status(14) <> 1 Then
                    If Not TiCoTreiber_Starten(ProcessFilename) Then Return False
                End If
            End If
        End If
        ' Reached only when the driver checks passed or were accepted, so the TiCo info is read
        ' from a driver that runs.
        Me.Lese_TiCo_Info()
        Return True
    End Function

    ''' <summary>
    ''' Checks the same conditions as Boot_Tico without booting or loading anything: a zero
    ''' Test_Version, Process_Status(14) equal to 1, and a driver matching both the hardware and the
    ''' configured system. It shows an error and returns False when one of them fails.
    ''' </summary>
    Function ADwin_ist_fuer_Tico_initialisiert() As Boolean
        Dim OK As Boolean = True
        Dim FalscherProzess As Boolean = False
        Dim Version As Integer = 0

        ' As in Boot_Tico, exceptions are off only during the version test and the Finally always
        ' turns them back on.
        clADwinTimer.ADwin.RaiseException = False
        Try
            Version = clADwinTimer.ADwin.Test_Version
        Finally
            clADwinTimer.ADwin.RaiseException = True
        End Try
        ' A non-zero version result means the device is not booted, so the state counts as not
        ' initialized.
        If Version <> 0 Then
            OK = False
        Else
            If clADwinTimer.ADwin.Process_Status(14) <> 1 Then
                OK = False
            Else

                ' For a configured system other than Gold II or Pro II, neither branch runs and
                ' the result stays True once the status check has passed.
                Dim TiCo As New ClassTiCo(clADwinTimer.ADwin)
                ' The hardware type is checked first, and istRichtigerProzess is called only when
                ' the hardware matches.
                If FCompilerOptions.ADwinSystem = FCompilerOptions.eADwinSystem.GoldII Then
                    If clADwinTimer.ADwin.getT11System = ClassADwin.eT11System.Pro Then
                        FalscherProzess = True
                    End If
                    If Not FalscherProzess Then
                        If TiCo.istRichtigerProzess(ClassTiCo.eTreibertyp.Gold) = False Then
                            FalscherProzess = True
                        End If
                    End If
                ElseIf FCompilerOptions.ADwinSystem = FCompilerOptions.eADwinSystem.ProII Then
                    If clADwinTimer.ADwin.getT11System = ClassADwin.eT11System.Gold Then
                        FalscherProzess = True
                    End If
                    If Not FalscherProzess Then
                        If TiCo.istRichtigerProzess(ClassTiCo.eTreibertyp.Pro) = False Then
                            FalscherProzess = True
                        End If
                    End If
                End If
                ' A wrong driver shows its own message and returns at once, so the general
                ' not-initialized message below is not shown as well.
                If FalscherProzess Then
                    Fehlermeldung(eFehlermelung.Falscher_TiCoTreiber, "")
                    Return False
                End If
            End If
        End If
        ' A failed version test and a failed status test share this one message.
        If Not OK Then Fehlermeldung(eFehlermelung.Nicht_Initialisert_fuer_TiCo, "")
        Return OK
    End Function

    ''' <summary>
    ''' Builds a fresh ClassTiCo on the shared device object for each call.
    ''' </summary>
    Function Lese_TiCo_Info() As Boolean
        Dim TiCo As New ClassTiCo(clADwinTimer.ADwin)
        ' The module number comes from the compiler options and is assigned before Tico_Info is
        ' called with the timer's ADwinDaten.
        TiCo.ModulNr = FCompilerOptions.intModulAddress
        TiCo.Tico_Info(clADwinTimer.ADwinDaten)
    End Function

    ''' <summary>
    ''' Boot turns on the cyclic timer only after a successful Boot_Tico. EnableTimer flips the
    ''' timer, and it runs the initialization check only when the timer is being turned on.
    ''' </summary>
    Sub ExAktionen(ByVal Aktion As eExAction)
        Select Case Aktion
            Case eExAction.Boot
                Try
                    ' The status strip is refreshed right away so the text shows before the boot
                    ' call blocks the UI thread.
                    ToolStripStatusLabel.Text = "ADwin is initializing"
                    StatusStrip.Refresh()
                    ' On success the timer flag and the action's Checked state are both set to
                    ' True, so they stay in step with the EnableTimer branch.
                    If Boot_Tico() Then
                        ToolStripStatusLabel.Text = "ADwin is initialized"
                        clADwinTimer.Timer_ist_an = True
                        ActionEnableTimer.Checked = True
                    Else
                        ToolStripStatusLabel.Text = "ADwin is not initialized"
                    End If
                Catch ex As Exception
                    ' An exception during the boot, unlike a False return, sets a different status
                    ' text and passes the exception to Fehlermeldung.
                    ToolStripStatusLabel.Text = "ADwin is not booted"
                    Fehlermeldung(ex)
                End Try

            Case eExAction.EnableTimer
                ' Unchecked means the timer is being turned on; if the device is not initialized,
                ' the method leaves before anything is toggled, and the check routine has already
                ' shown the error.
                If Not ActionEnableTimer.Checked Then
                    If Not ADwin_ist_fuer_Tico_initialisiert() Then Exit Sub
                    Lese_TiCo_Info()
                End If
                ' Turning the timer off skips all device checks; the timer flag then copies the
                ' new Checked state and the head status is updated.
                ActionEnableTimer.Checked = Not ActionEnableTimer.Checked
                clADwinTimer.Timer_ist_an = ActionEnableTimer.Checked
                Update_HeadStatus()

        End Select
    End Sub

    ''' <summary>
    ''' When the compiler options say not to use the device, Boot and cyclic update are both
    ''' disabled.
    ''' </summary>
    Private Sub ExActionsEinstellen()
        Me.ActionBoot.Enabled = Not FCompilerOptions.blnDoNotUseDevice
        Me.ActionEnableTimer.Enabled = Not FCompilerOptions.blnDoNotUseDevice
    End Sub

    Private Sub doActionTools(ByVal sender As ClassAction, ByVal e As System.EventArgs)
        ToolsAktionen(CInt(sender.Daten))
    End Sub
    ''' <summary>
    ''' Both tools open only after the initialization check passes; a failed check has already shown
    ''' its message, so nothing else happens here.
    ''' </summary>
    Sub ToolsAktionen(ByVal Aktion As eToolsAction)
        Select Case Aktion
            Case eToolsAction.Bootloader
                If ADwin_ist_fuer_Tico_initialisiert() Then FBootloader.Execute()
            Case eToolsAction.LoadBinFile
                If ADwin_ist_fuer_Tico_initialisiert() Then FBootloader.LoadBinFile()
        End Select

    End Sub

    Private Sub ToolsMenusEinstellen()

    End Sub

    ''' <summary>
    ''' Forwards the eOptionsAction value from Daten to OptionsAktionen, in the same way as the
    ''' other do* handlers.
    ''' </summary>
    Private Sub doActionOptions(ByVal sender As ClassAction, ByVal e As System.EventArgs)
        OptionsAktionen(CInt(sender.Daten))
    End Sub

End Class
