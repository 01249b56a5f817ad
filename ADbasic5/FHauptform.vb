' Declares the fields of a Windows Forms main form that is split over partial class declarations.
' These are the WithEvents menu and toolbar controls, one ClassAction reference for each editor,
' file, build, tool and window command, and a search dialog created with the form. It also
' declares native HTML Help entry points and their command codes. No logic runs here, and apart
' from ADbasicSearch every reference field stays Nothing until it is assigned, so reading one
' earlier throws a NullReferenceException.
Imports QWhale.Syntax.AbstractSyntaxTree
Imports QWhale.Syntax
Imports QWhale.Common
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.IO.Ports
Imports System.Net.Sockets
Imports System.Math
Imports ADbasic5.ADbasic



<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FHauptform
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one detaches Handles-bound
    ''' event handlers from the old instance and attaches them to the new one.
    ''' </summary>
    Friend WithEvents ShowAllDeclarationsStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemMakeAllTrenner As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MakeAllBinFilesOfProjectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSBShowAllDeclarations As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSBToggleOutlining As System.Windows.Forms.ToolStripButton
    Friend WithEvents JumpToDeclarationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSBJumpToDeclaration As System.Windows.Forms.ToolStripButton
    Friend WithEvents BootloaderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TBParameter As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FensterlisteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FindNextToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FindNextSelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FindPreviousSelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadBinFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FehlerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' This is public and starts as Nothing, so code outside the form can both read it and replace
    ''' it.
    ''' </summary>
    Public cADtools As ClassADTools

    ''' <summary>
    ''' Being an Integer, it starts at 0 until a value is stored.
    ''' </summary>
    Private SyntaxEditAktuelleZeile As Integer 'für Fehlermeldung beim Compilieren


    Private _PrintEditFenster As FEditorFenster

    ''' <summary>
    ''' The initializer runs when each form instance is constructed, before the constructor body. As
    ''' a result, one dialog object lives as long as the form and keeps its state between uses.
    ''' </summary>
    Public ADbasicSearch As New ADbasicSearchDialog

    ''' <summary>
    ''' None of these command fields is created here, and all start as Nothing. They are public, so
    ''' any code holding the form can invoke or swap an action once it has been assigned.
    ''' </summary>
    Public ActionToggleBookMark As ClassAction
    Public ActionPrevBookMark As ClassAction
    Public ActionNextBookMark As ClassAction
    Public ActionDeleteAllBookMarks As ClassAction
    Public ActionComment As ClassAction
    Public ActionUnComment As ClassAction
    Public ActionMarkControlblock As ClassAction
    Public ActionUnmarkControlBlock As ClassAction
    Public ActionIndent As ClassAction
    Public ActionOutdent As ClassAction
    Public ActionDeclarationInfo As ClassAction
    Public ActionCodeSnippets As ClassAction
    Public ActionUndo As ClassAction
    Public ActionRedo As ClassAction
    Public ActionEditorCut As ClassAction
    Public ActionEditorCopy As ClassAction
    Public ActionEditorPaste As ClassAction
    Public ActionCut As ClassAction
    Public ActionCopy As ClassAction
    Public ActionPaste As ClassAction
    Public ActionSelectAll As ClassAction
    Public ActionFind As ClassAction
    Public ActionFindNext As ClassAction
    Public ActionReplace As ClassAction
    Public ActionGotoLine As ClassAction
    Public ActionShowAllDeclarations As ClassAction
    Public ActionOutline As ClassAction
    Public ActionJumpToDeclaration As ClassAction
    Public ActionFileNew As ClassAction
    Public ActionFileOpen As ClassAction
    Public ActionFileClose As ClassAction
    Public ActionFileSave As ClassAction
    Public ActionFileSaveAs As ClassAction
    Public ActionFileAddToProject As ClassAction
    Public ActionFileNewProject As ClassAction
    Public ActionFileOpenProject As ClassAction
    Public ActionFileCloseProject As ClassAction
    Public ActionFileSaveProject As ClassAction
    Public ActionFileSaveProjectAs As ClassAction
    Public ActionFileSaveAllFilesOfProject As ClassAction
    Public ActionFilePrint As ClassAction
    Public ActionPrint As ClassAction
    Public ActionFilePrintPreview As ClassAction
    Public ActionFilePrinterSetup As ClassAction
    Public ActionFileExit As ClassAction
    Public ActionBuildCompile As ClassAction
    Public ActionBuildMakeBin As ClassAction
    Public ActionBuildMakeLib As ClassAction
    Public ActionOptionsCompiler As ClassAction
    Public ActionOptionsProcess As ClassAction
    Public ActionOptionsSettings As ClassAction
    Public ActionToolsBootloader As ClassAction
    Public ActionToolsLoadBinFile As ClassAction
    Public ActionBoot As ClassAction
    Public ActionEnableTimer As ClassAction
    Public ActionStart As ClassAction
    Public ActionStopp As ClassAction
    Public ActionWindowCascade As ClassAction
    Public ActionWindowTileVertical As ClassAction
    Public ActionWindowTileHorizontal As ClassAction
    Public ActionWindowCloseAll As ClassAction
    Public ActionWindowArrangeIcons As ClassAction



#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' This is an Integer field that starts at 0 for each new form instance.
    ''' </summary>
    Private m_ChildFormNumber As Integer

    ''' <summary>
    ''' Declare Ansi marshals lpHelpFile as an ANSI string, which matches the A-suffixed HtmlHelpA
    ''' export named by Alias. This overload passes dwData as a plain Integer, as the numeric
    ''' commands need.
    ''' </summary>
    Public Declare Ansi Function HTMLHelp_BaseCall Lib "hhctrl.ocx" Alias "HtmlHelpA" (ByVal hWnd As System.IntPtr, ByVal lpHelpFile As String, ByVal uCommand As Integer, ByVal dwData As Integer) As Integer
    ''' <summary>
    ''' This binds the same HtmlHelpA export a second time, with dwData typed as String, so the
    ''' marshaller passes a pointer to an ANSI copy of the text. VB picks between the two
    ''' declarations from the type of the fourth argument.
    ''' </summary>
    Public Declare Ansi Function HTMLHelp_BaseCall_String Lib "hhctrl.ocx" Alias "HtmlHelpA" (ByVal hWnd As System.IntPtr, ByVal lpHelpFile As String, ByVal uCommand As Integer, ByVal dwData As String) As Integer
    ''' <summary>
    ''' These command codes are typed Short, and each widens to Integer when passed as uCommand to
    ''' either declaration.
    ''' </summary>
    Public Const HH_DISPLAY_TOPIC As Short = &H0S
    Public Const HH_DISPLAY_TOC As Short = &H1S
    Public Const HH_DISPLAY_INDEX As Short = &H2S
    Public Const HH_DISPLAY_SEARCH As Short = &H3S
    ''' <summary>
    ''' This command is used with the Integer overload, where dwData carries the number rather than
    ''' a string.
    ''' </summary>
    Public Const HH_HELP_CONTEXT As Short = &HFS

#End Region

End Class
