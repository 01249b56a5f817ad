''' <summary>
''' Holds the editor, syntax-colour, print, directory, language and tool-visibility options in a
''' settings dialog and keeps them in the Windows registry through Reg. The constructor loads every
''' group from the registry into the controls. OK writes them all back, and Cancel reloads them,
''' which discards unsaved edits. The left tree picks which panel is laid over the tab control.
''' Syntax styles are edited live on a private parser shown in a read-only preview, and
''' setzeEditoreinstellungen and ADTools_einstellen push the current control values into a given
''' editor and into the tool toggles of FHauptform.
''' </summary>
Public Class FSettings

  
    Public Event UpdateEditor()

    ''' <summary>
    ''' Saved and loaded with the general settings, but no control in this class changes them, so
    ''' they pass through the dialog unchanged.
    ''' </summary>
    Public CreateBAKFiles As Boolean = True
    Public BoldFontForOnlineValues As Boolean = True

    ''' <summary>
    ''' The dialog's own parser, whose lex styles the syntax page edits and the preview shows;
    ''' setzeEditoreinstellungen copies its styles into each editor's parser.
    ''' </summary>
    Private Parser As New SoldeVia.AlreVia.SoldeVia

    Private Const RegPfad As String = "Software\Contoso Instruments\ADwin\TiCo"

    ''' <summary>
    ''' Reads the checkbox directly, so it reflects unsaved edits as well as the loaded value.
    ''' </summary>
    Public ReadOnly Property AutoIndent() As Boolean
        Get
            Return CBAutoindent.Checked
        End Get
    End Property


#Region "Panels"
    ''' <summary>
    ''' Links a tree node to the panel it should display by storing the panel in the node's Tag,
    ''' which TV_AfterSelect later reads.
    ''' </summary>
    Private Sub Setze_Knoten(ByVal Knoten As String, ByVal P As Panel)
        Dim RN() As TreeNode
        RN = Me.TV.Nodes.Find(Knoten, True)
        ' Find searches all levels of the tree, and exactly one match is required; no match or a
        ' duplicate name only shows an error box and leaves the node without a panel.
        If RN.GetLength(0) = 1 Then
            RN(0).Tag = P
        Else
            MessageBox.Show("Treenode >" & Knoten & " nicht gefunden !", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Initialisierung der TreeView Linken Seite und ihrer zugehörigen Panels
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init_Panels()
      
        ' Both the parent node and its first child open the same general editor panel.
        Setze_Knoten("KEditor", PEditorAllgemein)
        Setze_Knoten("KEditorAllgemein", PEditorAllgemein)
        Setze_Knoten("KEditorSyntax", PEditorSyntax)
        Setze_Knoten("KEditorPrint", PEditorPrint)
        Setze_Knoten("KVerzeichnisse", PVerzeichnisse)
        Setze_Knoten("KSprache", PSprache)
        Setze_Knoten("KADTools", PADtools)
      
        TV.ExpandAll()

    End Sub

    ''' <summary>
    ''' Walks the tree recursively and hides the panel of every node except P; when P is Nothing,
    ''' every panel is hidden.
    ''' </summary>
    Private Sub Panels_Abschalten(ByVal TNs As TreeNodeCollection, ByVal P As Panel)
        Dim TN As TreeNode
        Dim PT As Panel
        For Each TN In TNs

            If TN.Tag IsNot Nothing Then
                PT = CType(TN.Tag, Panel)
                ' Two nodes can share one panel (KEditor and KEditorAllgemein), so the comparison
                ' is on the panel itself, not on the node.
                If P Is Nothing OrElse P IsNot PT Then PT.Visible = False
            End If

            If TN.Nodes.Count > 0 Then Panels_Abschalten(TN.Nodes, P)

        Next
    End Sub
    ''' <summary>
    ''' Shows the selected node's panel over the tab control, then hides all others; a node without
    ''' a panel hides everything.
    ''' </summary>
    Private Sub TV_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TV.AfterSelect
        Dim P As Panel = Nothing
        If e.Node.Tag IsNot Nothing Then
            P = CType(e.Node.Tag, Panel)
            ' Docking is cleared so that the size and location copied from the tab control take
            ' effect and the panel covers it exactly.
            P.Dock = DockStyle.None
            P.Size = Me.TabControl.Size
            P.Location = Me.TabControl.Location
            P.Parent = Me.TabControl.Parent
            P.Visible = True
        End If
        Panels_Abschalten(TV.Nodes, P)
    End Sub
#End Region

    Private Sub FSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Runs on Load, after the constructor has already filled the controls from the registry.
        Init_Panels()
        Init_Syntax()

    End Sub

    ''' <summary>
    ''' Each group opens its own registry key, reads it and closes it, so the order only matters
    ''' through the checkbox events. For example, disabling parsing, which is loaded in the general
    ''' group, clears auto indent after it was loaded.
    ''' </summary>
    Private Sub LoadRegistrySettings()
        LoadGeneralFromRegistry()
        LoadDirectoryFromRegistry()
        LoadSyntaxFromRegistry()
        LoadPrintFromRegistry()
        LoadLanguageFromRegistry()
        LoadADtoolsFromRegistry()
    End Sub

    


    Private Sub SaveRegistrySettings()
        SaveGeneralToRegistry()
        SaveDirectoryToRegistry()
        SaveSyntaxToRegistry()
        SavePrintToRegistry()
        SaveLanguageToRegistry()
        SaveADtoolsToRegistry()
    End Sub

    ''' <summary>
    ''' Saves every control value; nothing is pushed to open editors here.
    ''' </summary>
    Private Sub BOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BOK.Click

        'speichere in die registry
        SaveRegistrySettings()

    End Sub


    Private Sub BAbbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAbbruch.Click
        'lade registry

        LoadRegistrySettings()
    End Sub


    ''' <summary>
    ''' Registry values can only be loaded after InitializeComponent, because they are written
    ''' straight into the controls it creates.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadRegistrySettings()
    End Sub

#Region "GeneralSettings"
    Private Sub SaveGeneralToRegistry()
        With Reg

            .OpenForWrite("Software\Contoso Instruments\ADwin\TiCo\Settings\General")
            ' Auto indent is stored as the text "auto" or "no"; on load, anything other than "no"
            ' counts as on.
            If CBAutoindent.Checked Then : .SetValue("Indent", "auto")
            Else : .SetValue("Indent", "no")
            End If

            ' The tab size combo box is editable, so its text is stored only if it parses as an
            ' integer.
            Dim TabSize As Integer
            ' For example, the text "4" is saved as 4, while "abc" writes nothing and the
            ' previously stored tab size remains.
            If Integer.TryParse(Me.cobTabSize.Text, TabSize) Then .SetValue("Tabsize", TabSize)
            .SetValue("ShowLineNumbers", cbShowLineNo.Checked)
            .SetValue("IndentEvent", CBIndentSections.Checked)
            .SetValue("ColumnmarkVisible", cbColumnMarkVisible.Checked)
            ' The up-down value is a Decimal and is stored as a 32-bit integer.
            .SetValue("ColumnmarkPosition", Convert.ToInt32(udColumnMarkPos.Value))
            .SetValue("EnableParsingDeclarations", CBEnableParsingDeclarations.Checked)
            .SetValue("CreateBAKFiles", Me.CreateBAKFiles)
            .SetValue("BoldFontForOnlineValues", Me.BoldFontForOnlineValues)

            .close()
        End With

    End Sub
    Private Sub LoadGeneralFromRegistry()
        With Reg
            .OpenForRead("Software\Contoso Instruments\ADwin\TiCo\Settings\General")

            Dim Indent As String
            ' Missing values fall back to the second argument, here "auto", so a fresh install
            ' starts with auto indent on.
            Indent = .getValue("Indent", "auto")
            If Indent = "no" Then
                CBAutoindent.Checked = False
            Else
                CBAutoindent.Checked = True
            End If

            ' The tab size defaults to 2 and is shown as text in the editable combo box.
            cobTabSize.Text = .getValue("Tabsize", 2).ToString
            cbShowLineNo.Checked = .getValue("ShowLineNumbers", True)
            CBIndentSections.Checked = Reg.getValue("IndentEvent", True)

            cbColumnMarkVisible.Checked = Reg.getValue("ColumnmarkVisible", False)
            ' Setting this after auto indent matters. Loading False fires
            ' CBEnableParsingDeclarations_CheckedChanged, which clears auto indent, which in turn
            ' clears section indent, so the stored values of those two are overridden.
            CBEnableParsingDeclarations.Checked = .getValue("EnableParsingDeclarations", True)

            ' Assigning a value outside the up-down control's Minimum to Maximum range throws, so
            ' any stored position it rejects falls back to column 80.
            Try
                udColumnMarkPos.Value = .getValue("ColumnmarkPosition", 80)
            Catch ex As Exception
                udColumnMarkPos.Value = 80
            End Try

            Me.CreateBAKFiles = .getValue("CreateBAKFiles", True)
            Me.BoldFontForOnlineValues = .getValue("BoldFontForOnlineValues", True)


            .close()
        End With
    End Sub
#End Region

#Region "Directory"


    Private Sub SaveDirectoryToRegistry()
        With Reg
            .OpenForWrite("Software\Contoso Instruments\ADwin\TiCo\Directory")
            ' Each directory control's path is stored under its own value name in a separate
            ' Directory key.
            .SetValue("BTL", UCdirBTL.Directory)
            .SetValue("INCLUDE", UCdirINC.Directory)
            .SetValue("LIB", UCdirLIB.Directory)
            .close()
        End With
    End Sub

    Private Sub LoadDirectoryFromRegistry()
        With Reg
            .OpenForRead("Software\Contoso Instruments\ADwin\TiCo\Directory")
            ' The control's current directory is the default, so a missing value leaves it
            ' unchanged.
            UCdirBTL.Directory = .getValue("BTL", UCdirBTL.Directory)
            UCdirINC.Directory = .getValue("INCLUDE", UCdirINC.Directory)
            UCdirLIB.Directory = .getValue("LIB", UCdirLIB.Directory)
            .close()
        End With
    End Sub
#End Region

#Region "Syntax"


    Private Sub SaveSyntaxToRegistry()
        With Reg
            Dim style As QWhale.Syntax.LexStyle
            .OpenForWrite("Software\Contoso Instruments\ADwin\TiCo\Settings\Syntax")
            For Each style In Parser.Scheme.LexStyles
                ' The "Spaces" style is never saved or loaded, so its look comes only from the
                ' parser's own styles.
                If style.Name <> "Spaces" Then
                    .SetValue(style.Name, style.ForeColor.Name)
                    ' FontStyle flags are stored as their enum text, for example "Bold, Italic"
                    ' for a bold italic style.
                    .SetValue(style.Name & " FontStyle", style.FontStyle.ToString)
                End If

            Next
            .close()
        End With

    End Sub


    Private Sub LoadSyntaxFromRegistry()


        ' Styles are first taken from a newly created parser, which gives the starting values; the
        ' stored entries then override them one by one.
        Parser.LoadStylesFrom(New SoldeVia.AlreVia.SoldeVia)

        With Reg
            .OpenForRead("Software\Contoso Instruments\ADwin\TiCo\Settings\Syntax")
            Dim style As QWhale.Syntax.LexStyle
            ' If the Syntax key cannot be opened, no stored value is applied and the styles from
            ' the line above remain.
            If .Key IsNot Nothing Then

                For Each style In Parser.Scheme.LexStyles
                    If style.Name <> "Spaces" Then
                        style.ForeColor = Color.FromName(.getValue(style.Name, style.ForeColor.Name))
                        ' Enum.Parse accepts the comma-separated text written on save, so "Bold,
                        ' Italic" becomes Bold Or Italic; a missing entry gives Regular.
                        style.FontStyle = [Enum].Parse(GetType(System.Drawing.FontStyle), .getValue(style.Name & " FontStyle", "Regular"))
                    End If
                Next

            End If
            .close()
        End With
    End Sub

    ''' <summary>
    ''' Sets up the preview editor on the syntax page and maps the style tree's nodes to lex style
    ''' names.
    ''' </summary>
    Private Sub Init_Syntax()

        SyntaxEdit.Lines.UseSpaces = True
        SyntaxEdit.Lines.TabStops = {2}
        ' The preview uses the dialog's Parser, so style changes made in this dialog show in it
        ' after a Refresh.
        SyntaxEdit.Lexer = Parser


        Parser.Syntaxedit = SyntaxEdit

        Parser.Options = QWhale.Syntax.SyntaxOptions.SmartIndent _
                         Or QWhale.Syntax.SyntaxOptions.CodeCompletion

        SyntaxEdit.Selection.SmartFormatDocument()
        ' Formatting runs before the editor is made read-only, and the user cannot then change the
        ' sample text.
        SyntaxEdit.Readonly = True


        ' Only top-level nodes get an empty Tag. Child nodes without a matching style keep
        ' Nothing, which VB string comparison also treats as equal to "", so both show the "no
        ' style" label.
        For Each TN As TreeNode In TVSyntax.Nodes
            TN.Tag = ""

        Next


        For Each Style As QWhale.Syntax.LexStyle In Parser.Scheme.LexStyles

            Select Case Style.Name
                ' Each listed style name is written into the Tag of a node with a fixed key;
                ' Find(...)(0) throws if that node is not in the tree.
                Case "ADbasic Sections" : TVSyntax.Nodes.Find("K11", True)(0).Tag = Style.Name
                Case "Compiler Directives" : TVSyntax.Nodes.Find("K12", True)(0).Tag = Style.Name
                Case "Reserved Keywords" : TVSyntax.Nodes.Find("K13", True)(0).Tag = Style.Name
                Case "Global Variables" : TVSyntax.Nodes.Find("K14", True)(0).Tag = Style.Name
                Case "External Keywords" : TVSyntax.Nodes.Find("K15", True)(0).Tag = Style.Name
                Case "Symbols" : TVSyntax.Nodes.Find("K16", True)(0).Tag = Style.Name

                Case "Defined Names" : TVSyntax.Nodes.Find("K21", True)(0).Tag = Style.Name
                Case "Local Variables" : TVSyntax.Nodes.Find("K22", True)(0).Tag = Style.Name
                Case "Sub Names" : TVSyntax.Nodes.Find("K23", True)(0).Tag = Style.Name
                Case "Function Names" : TVSyntax.Nodes.Find("K24", True)(0).Tag = Style.Name

                Case "Numbers" : TVSyntax.Nodes.Find("K31", True)(0).Tag = Style.Name
                Case "Strings" : TVSyntax.Nodes.Find("K32", True)(0).Tag = Style.Name

                Case "Standard Text" : TVSyntax.Nodes.Find("K5", True)(0).Tag = Style.Name

                Case "Comments" : TVSyntax.Nodes.Find("K4", True)(0).Tag = Style.Name

            End Select

        Next
        ' Selecting a node fires TVSyntax_AfterSelect, which fills the colour and bold/italic
        ' controls for that style.
        TVSyntax.SelectedNode = TVSyntax.Nodes.Find("K11", True)(0)
        TVSyntax.ExpandAll()
    End Sub


    ''' <summary>
    ''' Applies the typed or chosen colour name to the style of the selected node and repaints the
    ''' preview.
    ''' </summary>
    Private Sub CBParserStyleColor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBParserStyleColor.SelectedIndexChanged
        Dim Stylename As String = CType(TVSyntax.SelectedNode.Tag, String)
        Dim Style As QWhale.Syntax.LexStyle = CType(Parser.Scheme.LexStyles.FindLexStyle(Stylename), QWhale.Syntax.LexStyle)

        Style.ForeColor = Color.FromName(CBParserStyleColor.Text)

        SyntaxEdit.Refresh()
    End Sub

    ''' <summary>
    ''' One handler for both checkboxes recomputes both flags from their current states.
    ''' </summary>
    Private Sub CBParserStyleBoldItalic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBParserStyleBold.CheckedChanged, CBParserStyleItalic.CheckedChanged
        Dim Stylename As String = CType(TVSyntax.SelectedNode.Tag, String)
        Dim Style As QWhale.Syntax.LexStyle = CType(Parser.Scheme.LexStyles.FindLexStyle(Stylename), QWhale.Syntax.LexStyle)

        ' For example, a style that is Bold Or Italic (3) with Bold unchecked becomes 3 And Not 1,
        ' which is Italic (2).
        Style.FontStyle = IIf(CBParserStyleBold.Checked, Style.FontStyle Or FontStyle.Bold, Style.FontStyle And Not FontStyle.Bold)
        Style.FontStyle = IIf(CBParserStyleItalic.Checked, Style.FontStyle Or FontStyle.Italic, Style.FontStyle And Not FontStyle.Italic)
        SyntaxEdit.Refresh()
    End Sub

    ''' <summary>
    ''' Resets the dialog's styles from a newly created parser; nothing reaches the registry until
    ''' OK.
    ''' </summary>
    Private Sub BParserStyleDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BParserStyleDefault.Click


        Parser.LoadStylesFrom(New SoldeVia.AlreVia.SoldeVia)

        ' The select handler is called directly so that the colour and font checkboxes show the
        ' reset style of the current node.
        TVSyntax_AfterSelect(TVSyntax, New TreeViewEventArgs(TVSyntax.SelectedNode))
        SyntaxEdit.Refresh()
    End Sub

    Private Sub TVSyntax_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVSyntax.AfterSelect
        Dim Stylename As String = CType(TVSyntax.SelectedNode.Tag, String)
        ' The style editor is shown only when the selected node carries a style name; otherwise a
        ' label takes its place.
        PSyntaxStyle.Visible = (Stylename <> "")
        LNoSyntaxSelect.Visible = (Stylename = "")

        If Stylename <> "" Then
            Dim style As QWhale.Syntax.LexStyle = CType(Parser.Scheme.LexStyles.FindLexStyle(Stylename), QWhale.Syntax.LexStyle)
            Dim FS As FontStyle = style.FontStyle
            ' A non-zero result of masking with a flag means that flag is set. For example, FS = 3
            ' checks both Bold (1) and Italic (2).
            CBParserStyleBold.Checked = ((FS And FontStyle.Bold) > 0)
            CBParserStyleItalic.Checked = ((FS And FontStyle.Italic) > 0)
            CBParserStyleColor.Text = style.ForeColor.Name
        End If

    End Sub


    ''' <summary>
    ''' setzt die Einstellungen in der Registry um in den Editoren
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub setzeEditoreinstellungen(ByVal SyntaxEdit As QWhale.Editor.SyntaxEdit, ByVal Showwindow As Boolean)
        ' Copies this dialog's current control values, not the saved registry values, into one
        ' editor and its parser.
        Dim EditorParser As SoldeVia.AlreVia.SoldeVia
        ' The editor's Lexer must be an SoldeVia, otherwise this cast throws.
        EditorParser = CType(SyntaxEdit.Lexer, SoldeVia.AlreVia.SoldeVia)


        ' Applied whether or not Showwindow is set.
        EditorParser.DisableParsing = Not CBEnableParsingDeclarations.Checked

        If Showwindow Then
            EditorParser.AutoIndent = CBAutoindent.Checked
            ' Integer.Parse expects the tab size text to be a whole number here; only the first
            ' tab stop is changed.
            SyntaxEdit.Lines.TabStops(0) = Integer.Parse(cobTabSize.Text)
            ' Line numbers are added or removed by setting or masking out that one gutter flag,
            ' which leaves the other gutter options as they are.
            SyntaxEdit.Gutter.Options = IIf(cbShowLineNo.Checked, SyntaxEdit.Gutter.Options Or QWhale.Editor.GutterOptions.PaintLineNumbers, SyntaxEdit.Gutter.Options And Not QWhale.Editor.GutterOptions.PaintLineNumbers)
            ' The gutter is 45 wide with line numbers and 20 without.
            SyntaxEdit.Gutter.Width = IIf(cbShowLineNo.Checked, 45, 20)

            SyntaxEdit.EditMargin.ColumnsVisible = cbColumnMarkVisible.Checked
            SyntaxEdit.EditMargin.ColumnPositions(0) = Convert.ToInt32(udColumnMarkPos.Value)
            ' The editor gets the colours and font styles edited in this dialog, including unsaved
            ' changes.
            EditorParser.LoadStylesFrom(Parser)

            EditorParser.IndentInitEventFinish = CBIndentSections.Checked
            SyntaxEdit.Refresh()
            SyntaxEdit.Selection.SmartFormatDocument()
        Else
            ' When the window is not shown, auto indent, every gutter option and the column marks
            ' are switched off, whatever the dialog holds.
            EditorParser.AutoIndent = False
            SyntaxEdit.Gutter.Options = 0
            SyntaxEdit.EditMargin.ColumnsVisible = False
        End If

        ' Called on both paths, after all options have been set.
        EditorParser.Anzeige_Aktualisieren()
    End Sub
#End Region

#Region "Print"

    Private Sub SavePrintToRegistry()
        With Reg
            .OpenForWrite("Software\Contoso Instruments\ADwin\TiCo\Settings\Print")
            .SetValue("HeaderText", tbHeaderText.Text)
            .SetValue("PrintHeaderText", cbPrintHeader.Checked)
            .SetValue("PrintColor", cbPrintColor.Checked)
            .SetValue("PrintSyntax", cbPrintSyntax.Checked)
            .SetValue("PrintLineNumbers", cbPrintLinenumbers.Checked)
            ' The font size combo text must parse as an integer, or saving throws before the key
            ' is closed.
            .SetValue("FontSize", Integer.Parse(CobFontsize.Text))
            .close()
        End With
    End Sub

    Private Sub LoadPrintFromRegistry()
        With Reg
            .OpenForRead("Software\Contoso Instruments\ADwin\TiCo\Settings\Print")
            tbHeaderText.Text = .getValue("HeaderText", "")
            cbPrintHeader.Checked = .getValue("PrintHeaderText", False)
            cbPrintColor.Checked = .getValue("PrintColor", True)
            cbPrintSyntax.Checked = .getValue("PrintSyntax", True)
            cbPrintLinenumbers.Checked = .getValue("PrintLineNumbers", True)
            CobFontsize.Text = .getValue("FontSize", 8).ToString
            .close()
        End With
    End Sub

#End Region

#Region "Language"

    Private Sub SaveLanguageToRegistry()
        With Reg
            .OpenForWrite("Software\Contoso Instruments\ADwin\TiCo\Option")
            If rbDeutsch.Checked Then
                ' German is stored as 0 and every other choice as 1.
                .SetValue("Language", 0)
            Else
                .SetValue("Language", 1)
            End If
            .close()
        End With
    End Sub

    Private Sub LoadLanguageFromRegistry()
        With Reg
            .OpenForRead("Software\Contoso Instruments\ADwin\TiCo\Option")
            ' Only the value 1 selects English; 0 or any other stored number selects German. A
            ' missing value defaults to English.
            If .getValue("Language", 1) = 1 Then
                rbEnglisch.Checked = True
            Else
                rbDeutsch.Checked = True
            End If
            .close()
        End With
    End Sub

#End Region

#Region "ADTools"

    Private Sub SaveADtoolsToRegistry()
        With Reg
            .OpenForWrite("Software\Contoso Instruments\ADwin\TiCo\Settings\ADtools")
            .SetValue("ADTools", CBADtools.Checked)
            .SetValue("TGraph", CBTGraph.Checked)
            .SetValue("TProcess", CBTProcess.Checked)
            .SetValue("TPar_FPar", CBTPar_FPar.Checked)
            .SetValue("TButton", CBTButton.Checked)
            .SetValue("TFifo", CBTFiFo.Checked)
            .SetValue("TString", CBTString.Checked)
            .SetValue("TBin", CBTBin.Checked)
            .SetValue("TLed", CBTLed.Checked)
            .SetValue("TPoti", CBTPoti.Checked)
            .SetValue("TMeter", CBTMeter.Checked)
            .SetValue("TDigit", CBTDigit.Checked)
            .SetValue("TGraphTiCo", CBTGraphTico.Checked)
            .close()
        End With
    End Sub


    Private Sub LoadADtoolsFromRegistry()
        ' Every tool defaults to off when its value is missing, except TGraphTiCo, which defaults
        ' to on through Not off.
        Dim off As Boolean = False
        With Reg
            .OpenForRead("Software\Contoso Instruments\ADwin\TiCo\Settings\ADtools")
            CBADtools.Checked = .getValue("ADTools", off)
            CBTGraph.Checked = .getValue("TGraph", off)
            CBTProcess.Checked = .getValue("TProcess", off)
            CBTPar_FPar.Checked = .getValue("TPar_FPar", off)
            CBTButton.Checked = .getValue("TButton", off)
            CBTFiFo.Checked = .getValue("TFifo", off)
            CBTString.Checked = .getValue("TString", off)
            CBTBin.Checked = .getValue("TBin", off)
            CBTLed.Checked = .getValue("TLed", off)
            CBTPoti.Checked = .getValue("TPoti", off)
            CBTMeter.Checked = .getValue("TMeter", off)
            CBTDigit.Checked = .getValue("TDigit", off)
            CBTGraphTico.Checked = .getValue("TGraphTiCo", Not off)
            .close()
        End With
    End Sub

    Private Sub ADTool_visible(ByVal CB As CheckBox)
        ' The checkbox caption is passed as the identifier of the tool to switch on or off.
        FHauptform.cADtools.AnAusSchalten(CB.Text, CB.Checked)
    End Sub


    ''' <summary>
    ''' Each tool checkbox is applied in turn, using its caption and its checked state.
    ''' </summary>
    Public Sub ADTools_einstellen(ByVal ToolBar As ToolStrip, ByVal Menu As ToolStripMenuItem)
        ADTool_visible(CBADtools)
        ADTool_visible(CBTGraph)
        ADTool_visible(CBTProcess)
        ADTool_visible(CBTPar_FPar)
        ADTool_visible(CBTButton)
        ADTool_visible(CBTFiFo)
        ADTool_visible(CBTString)
        ADTool_visible(CBTBin)
        ADTool_visible(CBTLed)
        ADTool_visible(CBTPoti)
        ADTool_visible(CBTMeter)
        ADTool_visible(CBTDigit)
        ADTool_visible(CBTGraphTico)
    End Sub

#End Region
    ''' <summary>
    ''' Starts from Regular so that flags left over from the style's previous look are dropped, then
    ''' adds bold and italic as requested.
    ''' </summary>
    Private Sub Style_Setzen(ByVal Stylename As String, ByVal Farbe As String, ByVal Bold As Boolean, ByVal Italic As Boolean)
        Dim Style As QWhale.Syntax.LexStyle = CType(Parser.Scheme.LexStyles.FindLexStyle(Stylename), QWhale.Syntax.LexStyle)
        Style.ForeColor = Color.FromName(Farbe)
        Style.FontStyle = FontStyle.Regular
        If Bold Then Style.FontStyle = Style.FontStyle Or FontStyle.Bold
        If Italic Then Style.FontStyle = Style.FontStyle Or FontStyle.Italic
    End Sub
    ''' <summary>
    ''' Applies a fixed set of colours and bold flags to the dialog's styles; they are stored only
    ''' on OK.
    ''' </summary>
    Private Sub BParserStyleADbasic4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BParserStyleADbasic4.Click
        Style_Setzen("Standard Text", "ControlText", False, False)
        Style_Setzen("Numbers", "ControlText", False, False)
        Style_Setzen("Reserved Keywords", "DarkRed", True, False)
        Style_Setzen("Comments", "ForestGreen", False, False)
        Style_Setzen("Symbols", "ControlText", False, False)
        Style_Setzen("Strings", "ControlText", False, False)
        Style_Setzen("Compiler Directives", "DarkRed", True, False)
        Style_Setzen("ADbasic Sections", "DarkRed", True, False)
        Style_Setzen("Global Variables", "DarkBlue", False, False)
        Style_Setzen("Local Variables", "DarkBlue", False, False)
        Style_Setzen("Sub Names", "DarkBlue", False, False)
        Style_Setzen("Function Names", "DarkBlue", False, False)
        Style_Setzen("Defined Names", "DarkBlue", False, False)
        Style_Setzen("External Keywords", "DarkBlue", True, False)

        SyntaxEdit.Refresh()
    End Sub

    Private Sub CBEnableParsingDeclarations_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBEnableParsingDeclarations.CheckedChanged
        ' Auto indent needs declaration parsing: turning parsing off unchecks auto indent, which
        ' fires CBAutoindent_CheckedChanged and unchecks section indent as well.
        If Not CBEnableParsingDeclarations.Checked Then CBAutoindent.Checked = False
        CBAutoindent.Enabled = CBEnableParsingDeclarations.Checked
    End Sub

    Private Sub CBAutoindent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBAutoindent.CheckedChanged
        ' Section indent likewise depends on auto indent and is disabled while auto indent is off.
        If Not CBAutoindent.Checked Then CBIndentSections.Checked = False
        CBIndentSections.Enabled = CBAutoindent.Checked
    End Sub

  
    Private Sub FSettings_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        ' This context is used when no tree node is selected or its name is not listed below.
        Dim HelpKontext As Integer = 131252
        If TV.SelectedNode IsNot Nothing Then

            Select Case TV.SelectedNode.Name
                Case "KEditor", "KEditorAllgemein"
                    HelpKontext = 131252
                Case "KEditorSyntax"
                    HelpKontext = 131251
                Case "KEditorPrint"
                    HelpKontext = 131253
                Case "KVerzeichnisse"
                    HelpKontext = 131250
                Case "KSprache"
                    HelpKontext = 131249
                ' Both spellings of the node name lead to the same help context.
                Case "KADTools", "KADtools"
                    HelpKontext = 131255

            End Select

        End If
        FHauptform.FensterHilfe_Aufrufen(HelpKontext)
    End Sub

    ''' <summary>
    ''' Runs after Load, so these captions replace any text set earlier for the checkbox and for
    ''' node K11.
    ''' </summary>
    Private Sub FSettings_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        CBIndentSections.Text = "Indent TiCoBasic Sections"
        TVSyntax.Nodes.Find("K11", True)(0).Text = "TiCoBasic Sections"

    End Sub

End Class
