Partial Class FHauptform
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Runs only on explicit disposal; components stays Nothing if InitializeComponent never
        ' ran.
        If disposing AndAlso components IsNot Nothing Then
            ' Releases the ToolTip, the three ImageLists and ContextMenuEditor, which
            ' InitializeComponent created with this container.
            components.Dispose()
        End If
        ' Runs in both cases so the base form always frees its own resources.
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FHauptform))
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.ILActions = New System.Windows.Forms.ImageList(Me.components)
        Me.ILReiter = New System.Windows.Forms.ImageList(Me.components)
        Me.ILADtools = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuStrip = New ADbasic5.MenuStripEx()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.NewProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveProjectAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAllFilesOfProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.RecentFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecentProjectsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.FindToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FindNextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FindNextToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FindNextSelectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FindPreviousSelectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GotoLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowAllDeclarationsStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JumpToDeclarationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemStandardToolbar = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemEditorToolbar = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemADtoolsToolbar = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemStatusBar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.RestoreDefaultLayoutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuildMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MakeBinFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MakeLibFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemMakeAllTrenner = New System.Windows.Forms.ToolStripSeparator()
        Me.MakeAllBinFilesOfProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.BootToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StoppToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompileroptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcessoptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BootloaderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadBinFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearProcessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripSeparator()
        Me.DebugToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnableTimingAnalyserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowTimingInformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.DebugModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowDebugWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.EnableTraceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisableTraceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CascadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileVerticalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileHorizontalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArrangeIconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FensterlisteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HotkeysToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstructionAlphabetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstructionByTopicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModulListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.FehlerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEditor = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.CommentBlockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UncommentBlockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.IndentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutdentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.MarkControlblockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnmarkControlblockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeclarationInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CodesnippetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripStandard = New ADbasic5.ToolStripEx()
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveAllToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonNewProject = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonOpenProject = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintPreviewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonCompile = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonBoot = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonTimer = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonStart = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonStop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabelProcessDelay = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripTextBoxProcessDelay = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.TBParameter = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripEditor = New ADbasic5.ToolStripEx()
        Me.ToolStripButtonSetResetBookmark = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonPrevBookmark = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonNextBookmark = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonDeleteAllBookmarks = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonComment = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonUncomment = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonDeclarationInfo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonCodeSnippets = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonUndo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonRedo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSBShowAllDeclarations = New System.Windows.Forms.ToolStripButton()
        Me.TSBToggleOutlining = New System.Windows.Forms.ToolStripButton()
        Me.TSBJumpToDeclaration = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripADTools = New ADbasic5.ToolStripEx()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDateien = New ADbasic5.ToolStripEx()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.STDebug = New System.Windows.Forms.ToolStripStatusLabel()
        Me.STTiming = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelBusy = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelPM = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSSL_EM = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelEM = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelDM = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelDX = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSSLPos = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelDeviceNo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelProzessor = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelSystem = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.classUcDockManager = New ADbasic5.ClassUcDockManager()
        Me.Splitter = New System.Windows.Forms.Splitter()
        Me.OutputFenster = New ADbasic5.UCOutputFenster()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.UcDebugFenster1 = New ADbasic5.UCDebugFenster()
        Me.MenuStrip.SuspendLayout()
        Me.ContextMenuEditor.SuspendLayout()
        Me.ToolStripStandard.SuspendLayout()
        Me.ToolStripEditor.SuspendLayout()
        Me.ToolStripADTools.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'ILActions (Bildnummern der Actions 0 bis 43), ILReiter (Reiter aktiv, inaktiv, Überlauf), ILADtools (13 Tools)
        '
        Me.ILActions.ImageStream = CType(resources.GetObject("ILActions.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILActions.TransparentColor = System.Drawing.Color.Transparent
        Me.ILReiter.ImageStream = CType(resources.GetObject("ILReiter.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILReiter.TransparentColor = System.Drawing.Color.Transparent
        Me.ILADtools.ImageStream = CType(resources.GetObject("ILADtools.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILADtools.TransparentColor = System.Drawing.Color.Transparent
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.EditMenu, Me.ViewMenu, Me.BuildMenu, Me.ToolsMenu, Me.ToolsToolStripMenuItem, Me.DebugToolStripMenuItem, Me.WindowsMenu, Me.HelpMenu})
        Me.MenuStrip.MdiWindowListItem = Me.WindowsMenu
        Me.MenuStrip.Name = "MenuStrip"
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.CloseToolStripMenuItem, Me.ToolStripSeparator3, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.AddToToolStripMenuItem, Me.ToolStripMenuItem1, Me.NewProjectToolStripMenuItem, Me.OpenProjectToolStripMenuItem, Me.CloseProjectToolStripMenuItem, Me.SaveProjectToolStripMenuItem, Me.SaveProjectAsToolStripMenuItem, Me.SaveAllFilesOfProjectToolStripMenuItem, Me.ToolStripSeparator4, Me.PrintToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.PrintSetupToolStripMenuItem, Me.ToolStripMenuItem2, Me.RecentFilesToolStripMenuItem, Me.RecentProjectsToolStripMenuItem, Me.ToolStripSeparator5, Me.ExitToolStripMenuItem})
        Me.FileMenu.Text = "&File"
        Me.NewToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N
        Me.OpenToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O
        Me.SaveToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S
        Me.PrintToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P
        Me.RecentFilesToolStripMenuItem.Text = "Recent &Files"
        Me.RecentProjectsToolStripMenuItem.Text = "Recent Pro&jects"
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem, Me.ToolStripSeparator6, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ToolStripSeparator7, Me.SelectAllToolStripMenuItem, Me.ToolStripMenuItem3, Me.FindToolStripMenuItem, Me.FindNextToolStripMenuItem, Me.FindNextToolStripMenuItem1, Me.FindNextSelectedToolStripMenuItem, Me.FindPreviousSelectedToolStripMenuItem, Me.ReplaceToolStripMenuItem, Me.GotoLineToolStripMenuItem, Me.ToolStripMenuItem9, Me.ShowAllDeclarationsStripMenuItem, Me.JumpToDeclarationToolStripMenuItem})
        Me.EditMenu.Text = "&Edit"
        Me.UndoToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z
        Me.RedoToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Z
        Me.CutToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X
        Me.CopyToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C
        Me.PasteToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V
        Me.SelectAllToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A
        Me.FindToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F
        Me.FindNextToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.FindNextToolStripMenuItem1.Text = "Find &Previous"
        Me.FindNextSelectedToolStripMenuItem.Text = "Find Next Selected"
        Me.FindPreviousSelectedToolStripMenuItem.Text = "Find Previous Selected"
        Me.ReplaceToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H
        Me.GotoLineToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G
        Me.ShowAllDeclarationsStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F2
        Me.JumpToDeclarationToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemStandardToolbar, Me.MenuItemEditorToolbar, Me.MenuItemADtoolsToolbar, Me.MenuItemStatusBar, Me.ToolStripMenuItem4, Me.RestoreDefaultLayoutToolStripMenuItem})
        Me.ViewMenu.Text = "&View"
        Me.MenuItemStandardToolbar.Checked = True
        Me.MenuItemStandardToolbar.CheckOnClick = True
        Me.MenuItemStandardToolbar.Text = "&Standard Toolbar"
        Me.MenuItemEditorToolbar.Checked = True
        Me.MenuItemEditorToolbar.CheckOnClick = True
        Me.MenuItemEditorToolbar.Text = "&Editor Toolbar"
        Me.MenuItemADtoolsToolbar.Checked = True
        Me.MenuItemADtoolsToolbar.CheckOnClick = True
        Me.MenuItemADtoolsToolbar.Text = "&ADtools Toolbar"
        Me.MenuItemStatusBar.Checked = True
        Me.MenuItemStatusBar.CheckOnClick = True
        Me.MenuItemStatusBar.Text = "Status &Bar"
        Me.RestoreDefaultLayoutToolStripMenuItem.Text = "&Restore Default Layout"
        Me.BuildMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CompileToolStripMenuItem, Me.MakeBinFileToolStripMenuItem, Me.MakeLibFileToolStripMenuItem, Me.ToolStripMenuItemMakeAllTrenner, Me.MakeAllBinFilesOfProjectToolStripMenuItem, Me.ToolStripMenuItem10, Me.BootToolStripMenuItem, Me.StartToolStripMenuItem, Me.StoppToolStripMenuItem, Me.ScanToolStripMenuItem})
        Me.BuildMenu.Text = "&Build"
        Me.CompileToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.MakeBinFileToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.MakeLibFileToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.MakeAllBinFilesOfProjectToolStripMenuItem.Text = "Make All Bin Files of Project"
        Me.BootToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5
        Me.StartToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8
        Me.StoppToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.ScanToolStripMenuItem.Text = "S&can Parameters"
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CompileroptionsToolStripMenuItem, Me.ProcessoptionsToolStripMenuItem, Me.ToolStripMenuItem5, Me.SettingsToolStripMenuItem})
        Me.ToolsMenu.Text = "&Options"
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BootloaderToolStripMenuItem, Me.LoadBinFileToolStripMenuItem, Me.ClearDataToolStripMenuItem, Me.ClearProcessToolStripMenuItem, Me.ToolStripMenuItem16})
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        Me.ClearDataToolStripMenuItem.Text = "Clear Data"
        Me.ClearProcessToolStripMenuItem.Text = "Clear Process"
        Me.DebugToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnableTimingAnalyserToolStripMenuItem, Me.ShowTimingInformationToolStripMenuItem, Me.ToolStripMenuItem6, Me.DebugModeToolStripMenuItem, Me.ShowDebugWindowToolStripMenuItem, Me.ToolStripSeparator16, Me.EnableTraceToolStripMenuItem, Me.DisableTraceToolStripMenuItem})
        Me.DebugToolStripMenuItem.Text = "&Debug"
        Me.EnableTimingAnalyserToolStripMenuItem.Text = "Enable Timing Analyser"
        Me.ShowTimingInformationToolStripMenuItem.Text = "Show Timing Information"
        Me.DebugModeToolStripMenuItem.Text = "Debug Mode"
        Me.ShowDebugWindowToolStripMenuItem.Text = "Show Debug Window"
        Me.EnableTraceToolStripMenuItem.Text = "Enable Trace"
        Me.DisableTraceToolStripMenuItem.Text = "Disable Trace"
        Me.WindowsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CascadeToolStripMenuItem, Me.TileVerticalToolStripMenuItem, Me.TileHorizontalToolStripMenuItem, Me.CloseAllToolStripMenuItem, Me.ArrangeIconsToolStripMenuItem, Me.FensterlisteToolStripMenuItem})
        Me.WindowsMenu.Text = "&Window"
        Me.FensterlisteToolStripMenuItem.Text = "Window List"
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem, Me.ContentsToolStripMenuItem, Me.IndexToolStripMenuItem, Me.SearchToolStripMenuItem, Me.HotkeysToolStripMenuItem, Me.HelpToolStripMenuItem1, Me.ToolStripSeparator8, Me.FehlerToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpMenu.Text = "&Help"
        Me.HelpToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.HelpToolStripMenuItem.Text = "&Keyword Help"
        Me.ContentsToolStripMenuItem.Text = "&Contents"
        Me.IndexToolStripMenuItem.Text = "&Index"
        Me.SearchToolStripMenuItem.Text = "&Search"
        Me.HotkeysToolStripMenuItem.Text = "&Hotkeys"
        Me.HelpToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InstructionAlphabetToolStripMenuItem, Me.InstructionByTopicToolStripMenuItem, Me.ModulListToolStripMenuItem})
        Me.HelpToolStripMenuItem1.Text = "I&nstructions"
        Me.InstructionAlphabetToolStripMenuItem.Text = "Instructions &Alphabetical"
        Me.InstructionByTopicToolStripMenuItem.Text = "Instructions by &Topic"
        Me.ModulListToolStripMenuItem.Text = "&Module List"
        Me.FehlerToolStripMenuItem.Text = "Error Report"
        Me.AboutToolStripMenuItem.Text = "&About..."
        '
        'ContextMenuEditor
        '
        Me.ContextMenuEditor.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemCut, Me.ToolStripMenuItemCopy, Me.ToolStripMenuItemPaste, Me.ToolStripSeparator17, Me.CommentBlockToolStripMenuItem, Me.UncommentBlockToolStripMenuItem, Me.ToolStripSeparator13, Me.IndentToolStripMenuItem, Me.OutdentToolStripMenuItem, Me.ToolStripSeparator14, Me.MarkControlblockToolStripMenuItem, Me.UnmarkControlblockToolStripMenuItem, Me.ToolStripSeparator15, Me.DeclarationInfoToolStripMenuItem, Me.CodesnippetsToolStripMenuItem, Me.AddToProjectToolStripMenuItem})
        Me.ContextMenuEditor.Name = "ContextMenuEditor"
        Me.CommentBlockToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B
        Me.UncommentBlockToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.B
        Me.IndentToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I
        Me.OutdentToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.I
        Me.DeclarationInfoToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        '
        'ToolStripStandard, ToolStripEditor, ToolStripADTools: Buttons nur mit Bild, der Text steht im Tooltip
        '
        Me.ToolStripStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.OpenToolStripButton, Me.SaveToolStripButton, Me.SaveAllToolStripButton, Me.ToolStripSeparator1, Me.ToolStripButtonNewProject, Me.ToolStripButtonOpenProject, Me.ToolStripSeparator24, Me.PrintToolStripButton, Me.PrintPreviewToolStripButton, Me.ToolStripSeparator2, Me.ToolStripButtonCompile, Me.ToolStripSeparator9, Me.ToolStripButtonBoot, Me.ToolStripButtonTimer, Me.ToolStripSeparator10, Me.ToolStripButtonStart, Me.ToolStripButtonStop, Me.ToolStripSeparator11, Me.ToolStripLabelProcessDelay, Me.ToolStripTextBoxProcessDelay, Me.ToolStripSeparator12, Me.HelpToolStripButton, Me.TBParameter})
        Me.ToolStripStandard.Name = "ToolStripStandard"
        Me.ToolStripButtonTimer.Image = CType(resources.GetObject("ToolStripButtonTimer.Image"), System.Drawing.Image)
        Me.ToolStripLabelProcessDelay.Text = " Process - delay:"
        Me.ToolStripTextBoxProcessDelay.Size = New System.Drawing.Size(50, 25)
        'Mono misst das leere Feld mit Breite 0 und legt die Leiste danach nicht neu aus
        Me.ToolStripTextBoxProcessDelay.TextBox.MinimumSize = New System.Drawing.Size(50, 0)
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.Text = "Help"
        Me.TBParameter.Visible = False
        Me.ToolStripEditor.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonSetResetBookmark, Me.ToolStripButtonPrevBookmark, Me.ToolStripButtonNextBookmark, Me.ToolStripButtonDeleteAllBookmarks, Me.ToolStripSeparator18, Me.ToolStripButtonComment, Me.ToolStripButtonUncomment, Me.ToolStripSeparator19, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator20, Me.ToolStripButtonDeclarationInfo, Me.ToolStripButtonCodeSnippets, Me.ToolStripSeparator21, Me.ToolStripButtonUndo, Me.ToolStripButtonRedo, Me.ToolStripSeparator22, Me.TSBShowAllDeclarations, Me.TSBToggleOutlining, Me.TSBJumpToDeclaration})
        Me.ToolStripEditor.Name = "ToolStripEditor"
        Me.ToolStripButton3.Visible = False
        Me.ToolStripButton4.Visible = False
        For Each Button As System.Windows.Forms.ToolStripItem In New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.OpenToolStripButton, Me.SaveToolStripButton, Me.SaveAllToolStripButton, Me.ToolStripButtonNewProject, Me.ToolStripButtonOpenProject, Me.PrintToolStripButton, Me.PrintPreviewToolStripButton, Me.ToolStripButtonCompile, Me.ToolStripButtonBoot, Me.ToolStripButtonTimer, Me.ToolStripButtonStart, Me.ToolStripButtonStop, Me.HelpToolStripButton, Me.ToolStripButtonSetResetBookmark, Me.ToolStripButtonPrevBookmark, Me.ToolStripButtonNextBookmark, Me.ToolStripButtonDeleteAllBookmarks, Me.ToolStripButtonComment, Me.ToolStripButtonUncomment, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripButtonDeclarationInfo, Me.ToolStripButtonCodeSnippets, Me.ToolStripButtonUndo, Me.ToolStripButtonRedo, Me.TSBShowAllDeclarations, Me.TSBToggleOutlining, Me.TSBJumpToDeclaration}
            Button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Next
        Me.ToolStripADTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator25})
        Me.ToolStripADTools.Name = "ToolStripADTools"
        '
        'ToolStripDateien: Reiter der Editorfenster, zur Laufzeit gefüllt
        '
        Me.ToolStripDateien.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripDateien.Name = "ToolStripDateien"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel, Me.STDebug, Me.STTiming, Me.ToolStripStatusLabel1, Me.ToolStripStatusLabelBusy, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabelPM, Me.TSSL_EM, Me.ToolStripStatusLabelEM, Me.ToolStripStatusLabel5, Me.ToolStripStatusLabelDM, Me.ToolStripStatusLabel7, Me.ToolStripStatusLabelDX, Me.TSSLPos, Me.ToolStripStatusLabelDeviceNo, Me.ToolStripStatusLabelProzessor, Me.ToolStripStatusLabelSystem, Me.ToolStripDropDownButton1})
        Me.StatusStrip.Name = "StatusStrip"
        Me.ToolStripStatusLabel.Spring = True
        Me.ToolStripStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.STDebug.Text = "Debug"
        Me.STTiming.Text = "Timing"
        Me.ToolStripStatusLabel1.Text = "Busy:"
        Me.ToolStripStatusLabel3.Text = "PM:"
        Me.TSSL_EM.Text = "EM:"
        Me.ToolStripStatusLabel5.Text = "DM:"
        Me.ToolStripStatusLabel7.Text = "DX:"
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem8, Me.ToolStripMenuItem11, Me.ToolStripMenuItem12, Me.ToolStripMenuItem13, Me.ToolStripMenuItem14})
        Me.ToolStripDropDownButton1.Visible = False
        For Each Label As System.Windows.Forms.ToolStripStatusLabel In New System.Windows.Forms.ToolStripStatusLabel() {Me.TSSLPos, Me.ToolStripStatusLabelDeviceNo, Me.ToolStripStatusLabelProzessor, Me.ToolStripStatusLabelSystem}
            Label.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Next
        '
        'classUcDockManager mit Splitter links, OutputFenster mit Splitter1 unten
        '
        Me.classUcDockManager.Dock = System.Windows.Forms.DockStyle.Left
        Me.classUcDockManager.Name = "classUcDockManager"
        Me.classUcDockManager.Splitter = Me.Splitter
        Me.classUcDockManager.Titel = "Toolbox"
        Me.classUcDockManager.Width = 240
        Me.Splitter.Dock = System.Windows.Forms.DockStyle.Left
        Me.OutputFenster.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.OutputFenster.Height = 100
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UcDebugFenster1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UcDebugFenster1.Visible = False
        '
        'FHauptform
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.IsMdiContainer = True
        Me.Controls.Add(Me.ToolStripDateien)
        Me.Controls.Add(Me.UcDebugFenster1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.OutputFenster)
        Me.Controls.Add(Me.Splitter)
        Me.Controls.Add(Me.classUcDockManager)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.ToolStripADTools)
        Me.Controls.Add(Me.ToolStripEditor)
        Me.Controls.Add(Me.ToolStripStandard)
        Me.Controls.Add(Me.MenuStrip)
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "FHauptform"
        Me.Text = "TiCoBasic"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ContextMenuEditor.ResumeLayout(False)
        Me.ToolStripStandard.ResumeLayout(False)
        Me.ToolStripStandard.PerformLayout()
        Me.ToolStripEditor.ResumeLayout(False)
        Me.ToolStripEditor.PerformLayout()
        Me.ToolStripADTools.ResumeLayout(False)
        Me.ToolStripADTools.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
