<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FSettings
    Inherits ADbasic5.FMuster

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ADbasic Sections")
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Compiler Directives")
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Reserved Keywords")
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Global Variables")
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("External Keywords")
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Symbols")
        Dim TreeNode13 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("System related", New System.Windows.Forms.TreeNode() {TreeNode7, TreeNode8, TreeNode9, TreeNode10, TreeNode11, TreeNode12})
        Dim TreeNode14 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Defined Names")
        Dim TreeNode15 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Local Variables")
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Sub Names")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Function Names")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("User related", New System.Windows.Forms.TreeNode() {TreeNode14, TreeNode15, TreeNode1, TreeNode2})
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Numbers")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Strings")
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Other", New System.Windows.Forms.TreeNode() {TreeNode4, TreeNode5})
        Dim TreeNode16 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Comments")
        Dim TreeNode17 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Standard text")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FSettings))
        Dim TreeNode18 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("General")
        Dim TreeNode19 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Syntax Colors")
        Dim TreeNode20 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Print Settings")
        Dim TreeNode21 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Editor", New System.Windows.Forms.TreeNode() {TreeNode18, TreeNode19, TreeNode20})
        Dim TreeNode22 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Language")
        Dim TreeNode23 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Directories")
        Dim TreeNode24 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ADtools")
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.PEditorAllgemein = New System.Windows.Forms.Panel()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.udColumnMarkPos = New System.Windows.Forms.NumericUpDown()
        Me.cbColumnMarkVisible = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cbShowLineNo = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CBEnableParsingDeclarations = New System.Windows.Forms.CheckBox()
        Me.CBAutoindent = New System.Windows.Forms.CheckBox()
        Me.CBIndentSections = New System.Windows.Forms.CheckBox()
        Me.cobTabSize = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.PEditorSyntax = New System.Windows.Forms.Panel()
        Me.LNoSyntaxSelect = New System.Windows.Forms.Label()
        Me.PSyntaxStyle = New System.Windows.Forms.Panel()
        Me.CBParserStyleColor = New ADbasic5.ColorBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CBParserStyleBold = New System.Windows.Forms.CheckBox()
        Me.CBParserStyleItalic = New System.Windows.Forms.CheckBox()
        Me.TVSyntax = New System.Windows.Forms.TreeView()
        Me.BParserStyleADbasic4 = New System.Windows.Forms.Button()
        Me.BParserStyleDefault = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SyntaxEdit = New QWhale.Editor.SyntaxEdit(Me.components)
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.PVerzeichnisse = New System.Windows.Forms.Panel()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.UCdirBTL = New ADbasic5.UCdirSelect()
        Me.UCdirINC = New ADbasic5.UCdirSelect()
        Me.UCdirLIB = New ADbasic5.UCdirSelect()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.PSprache = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rbEnglisch = New System.Windows.Forms.RadioButton()
        Me.rbDeutsch = New System.Windows.Forms.RadioButton()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.PEditorPrint = New System.Windows.Forms.Panel()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CobFontsize = New System.Windows.Forms.ComboBox()
        Me.cbPrintLinenumbers = New System.Windows.Forms.CheckBox()
        Me.cbPrintSyntax = New System.Windows.Forms.CheckBox()
        Me.cbPrintColor = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.cbPrintHeader = New System.Windows.Forms.CheckBox()
        Me.tbHeaderText = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Tabpage6 = New System.Windows.Forms.TabPage()
        Me.PProject = New System.Windows.Forms.Panel()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.PADtools = New System.Windows.Forms.Panel()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.CBTGraphTico = New System.Windows.Forms.CheckBox()
        Me.CBTDigit = New System.Windows.Forms.CheckBox()
        Me.CBTMeter = New System.Windows.Forms.CheckBox()
        Me.CBTPoti = New System.Windows.Forms.CheckBox()
        Me.CBTLed = New System.Windows.Forms.CheckBox()
        Me.CBTBin = New System.Windows.Forms.CheckBox()
        Me.CBTString = New System.Windows.Forms.CheckBox()
        Me.CBTFiFo = New System.Windows.Forms.CheckBox()
        Me.CBTButton = New System.Windows.Forms.CheckBox()
        Me.CBTPar_FPar = New System.Windows.Forms.CheckBox()
        Me.CBTProcess = New System.Windows.Forms.CheckBox()
        Me.CBTGraph = New System.Windows.Forms.CheckBox()
        Me.CBADtools = New System.Windows.Forms.CheckBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TV = New System.Windows.Forms.TreeView()
        Me.BOK = New System.Windows.Forms.Button()
        Me.BAbbruch = New System.Windows.Forms.Button()
        Me.DreiDLinie1 = New ADbasic5.DreiDLinie()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.TabControl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.PEditorAllgemein.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.udColumnMarkPos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.PEditorSyntax.SuspendLayout()
        Me.PSyntaxStyle.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.PVerzeichnisse.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.PSprache.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.PEditorPrint.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.Tabpage6.SuspendLayout()
        Me.PProject.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.PADtools.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.TabPage1)
        Me.TabControl.Controls.Add(Me.TabPage2)
        Me.TabControl.Controls.Add(Me.TabPage3)
        Me.TabControl.Controls.Add(Me.TabPage4)
        Me.TabControl.Controls.Add(Me.TabPage5)
        Me.TabControl.Controls.Add(Me.Tabpage6)
        Me.TabControl.Controls.Add(Me.TabPage7)
        Me.TabControl.Location = New System.Drawing.Point(184, 11)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(398, 493)
        Me.TabControl.TabIndex = 1
        Me.TabControl.Visible = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.PEditorAllgemein)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(390, 467)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'PEditorAllgemein
        '
        Me.PEditorAllgemein.Controls.Add(Me.GroupBox8)
        Me.PEditorAllgemein.Controls.Add(Me.GroupBox2)
        Me.PEditorAllgemein.Controls.Add(Me.GroupBox1)
        Me.PEditorAllgemein.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PEditorAllgemein.Location = New System.Drawing.Point(3, 3)
        Me.PEditorAllgemein.Name = "PEditorAllgemein"
        Me.PEditorAllgemein.Size = New System.Drawing.Size(384, 461)
        Me.PEditorAllgemein.TabIndex = 0
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label1)
        Me.GroupBox8.Controls.Add(Me.udColumnMarkPos)
        Me.GroupBox8.Controls.Add(Me.cbColumnMarkVisible)
        Me.GroupBox8.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox8.Location = New System.Drawing.Point(0, 169)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(384, 76)
        Me.GroupBox8.TabIndex = 2
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Columnmark"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Position:"
        '
        'udColumnMarkPos
        '
        Me.udColumnMarkPos.Location = New System.Drawing.Point(81, 42)
        Me.udColumnMarkPos.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.udColumnMarkPos.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udColumnMarkPos.Name = "udColumnMarkPos"
        Me.udColumnMarkPos.Size = New System.Drawing.Size(66, 20)
        Me.udColumnMarkPos.TabIndex = 2
        Me.udColumnMarkPos.Value = New Decimal(New Integer() {80, 0, 0, 0})
        '
        'cbColumnMarkVisible
        '
        Me.cbColumnMarkVisible.Location = New System.Drawing.Point(81, 19)
        Me.cbColumnMarkVisible.Name = "cbColumnMarkVisible"
        Me.cbColumnMarkVisible.Size = New System.Drawing.Size(110, 17)
        Me.cbColumnMarkVisible.TabIndex = 0
        Me.cbColumnMarkVisible.Text = "visible"
        Me.cbColumnMarkVisible.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbShowLineNo)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 122)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(384, 47)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Gutter"
        '
        'cbShowLineNo
        '
        Me.cbShowLineNo.AutoSize = True
        Me.cbShowLineNo.Checked = True
        Me.cbShowLineNo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbShowLineNo.Location = New System.Drawing.Point(81, 19)
        Me.cbShowLineNo.Name = "cbShowLineNo"
        Me.cbShowLineNo.Size = New System.Drawing.Size(110, 17)
        Me.cbShowLineNo.TabIndex = 0
        Me.cbShowLineNo.Text = "show linenumbers"
        Me.cbShowLineNo.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CBEnableParsingDeclarations)
        Me.GroupBox1.Controls.Add(Me.CBAutoindent)
        Me.GroupBox1.Controls.Add(Me.CBIndentSections)
        Me.GroupBox1.Controls.Add(Me.cobTabSize)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(384, 122)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Parse and Indent"
        '
        'CBEnableParsingDeclarations
        '
        Me.CBEnableParsingDeclarations.AutoSize = True
        Me.CBEnableParsingDeclarations.Checked = True
        Me.CBEnableParsingDeclarations.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CBEnableParsingDeclarations.Location = New System.Drawing.Point(81, 19)
        Me.CBEnableParsingDeclarations.Name = "CBEnableParsingDeclarations"
        Me.CBEnableParsingDeclarations.Size = New System.Drawing.Size(115, 17)
        Me.CBEnableParsingDeclarations.TabIndex = 0
        Me.CBEnableParsingDeclarations.Text = "Parse Declarations"
        Me.CBEnableParsingDeclarations.UseVisualStyleBackColor = True
        '
        'CBAutoindent
        '
        Me.CBAutoindent.AutoSize = True
        Me.CBAutoindent.Checked = True
        Me.CBAutoindent.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CBAutoindent.Location = New System.Drawing.Point(98, 42)
        Me.CBAutoindent.Name = "CBAutoindent"
        Me.CBAutoindent.Size = New System.Drawing.Size(77, 17)
        Me.CBAutoindent.TabIndex = 0
        Me.CBAutoindent.Text = "Autoindent"
        Me.CBAutoindent.UseVisualStyleBackColor = True
        '
        'CBIndentSections
        '
        Me.CBIndentSections.AutoSize = True
        Me.CBIndentSections.Location = New System.Drawing.Point(115, 65)
        Me.CBIndentSections.Name = "CBIndentSections"
        Me.CBIndentSections.Size = New System.Drawing.Size(143, 17)
        Me.CBIndentSections.TabIndex = 1
        Me.CBIndentSections.Text = "Indent ADbasic Sections"
        Me.CBIndentSections.UseVisualStyleBackColor = True
        '
        'cobTabSize
        '
        Me.cobTabSize.FormattingEnabled = True
        Me.cobTabSize.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6"})
        Me.cobTabSize.Location = New System.Drawing.Point(81, 88)
        Me.cobTabSize.Name = "cobTabSize"
        Me.cobTabSize.Size = New System.Drawing.Size(66, 21)
        Me.cobTabSize.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 91)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Tabsize:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.PEditorSyntax)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(390, 467)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Syntax"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'PEditorSyntax
        '
        Me.PEditorSyntax.Controls.Add(Me.LNoSyntaxSelect)
        Me.PEditorSyntax.Controls.Add(Me.PSyntaxStyle)
        Me.PEditorSyntax.Controls.Add(Me.TVSyntax)
        Me.PEditorSyntax.Controls.Add(Me.BParserStyleADbasic4)
        Me.PEditorSyntax.Controls.Add(Me.BParserStyleDefault)
        Me.PEditorSyntax.Controls.Add(Me.Label3)
        Me.PEditorSyntax.Controls.Add(Me.SyntaxEdit)
        Me.PEditorSyntax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PEditorSyntax.Location = New System.Drawing.Point(3, 3)
        Me.PEditorSyntax.Name = "PEditorSyntax"
        Me.PEditorSyntax.Size = New System.Drawing.Size(384, 461)
        Me.PEditorSyntax.TabIndex = 0
        '
        'LNoSyntaxSelect
        '
        Me.LNoSyntaxSelect.AutoSize = True
        Me.LNoSyntaxSelect.Location = New System.Drawing.Point(202, 304)
        Me.LNoSyntaxSelect.Name = "LNoSyntaxSelect"
        Me.LNoSyntaxSelect.Size = New System.Drawing.Size(122, 13)
        Me.LNoSyntaxSelect.TabIndex = 9
        Me.LNoSyntaxSelect.Text = "Select a Syntax Element"
        '
        'PSyntaxStyle
        '
        Me.PSyntaxStyle.Controls.Add(Me.CBParserStyleColor)
        Me.PSyntaxStyle.Controls.Add(Me.Label4)
        Me.PSyntaxStyle.Controls.Add(Me.CBParserStyleBold)
        Me.PSyntaxStyle.Controls.Add(Me.CBParserStyleItalic)
        Me.PSyntaxStyle.Location = New System.Drawing.Point(196, 295)
        Me.PSyntaxStyle.Name = "PSyntaxStyle"
        Me.PSyntaxStyle.Size = New System.Drawing.Size(195, 82)
        Me.PSyntaxStyle.TabIndex = 5
        '
        'CBParserStyleColor
        '
        Me.CBParserStyleColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CBParserStyleColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBParserStyleColor.FormattingEnabled = True
        Me.CBParserStyleColor.Location = New System.Drawing.Point(40, 3)
        Me.CBParserStyleColor.Name = "CBParserStyleColor"
        Me.CBParserStyleColor.Size = New System.Drawing.Size(151, 21)
        Me.CBParserStyleColor.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Color"
        '
        'CBParserStyleBold
        '
        Me.CBParserStyleBold.AutoSize = True
        Me.CBParserStyleBold.Location = New System.Drawing.Point(9, 30)
        Me.CBParserStyleBold.Name = "CBParserStyleBold"
        Me.CBParserStyleBold.Size = New System.Drawing.Size(47, 17)
        Me.CBParserStyleBold.TabIndex = 4
        Me.CBParserStyleBold.Text = "Bold"
        Me.CBParserStyleBold.UseVisualStyleBackColor = True
        '
        'CBParserStyleItalic
        '
        Me.CBParserStyleItalic.AutoSize = True
        Me.CBParserStyleItalic.Location = New System.Drawing.Point(9, 53)
        Me.CBParserStyleItalic.Name = "CBParserStyleItalic"
        Me.CBParserStyleItalic.Size = New System.Drawing.Size(48, 17)
        Me.CBParserStyleItalic.TabIndex = 5
        Me.CBParserStyleItalic.Text = "Italic"
        Me.CBParserStyleItalic.UseVisualStyleBackColor = True
        '
        'TVSyntax
        '
        Me.TVSyntax.HideSelection = False
        Me.TVSyntax.Location = New System.Drawing.Point(17, 295)
        Me.TVSyntax.Name = "TVSyntax"
        TreeNode7.Name = "K11"
        TreeNode7.Text = "ADbasic Sections"
        TreeNode8.Name = "K12"
        TreeNode8.Text = "Compiler Directives"
        TreeNode9.Name = "K13"
        TreeNode9.Text = "Reserved Keywords"
        TreeNode10.Name = "K14"
        TreeNode10.Text = "Global Variables"
        TreeNode11.Name = "K15"
        TreeNode11.Text = "External Keywords"
        TreeNode12.Name = "K16"
        TreeNode12.Text = "Symbols"
        TreeNode13.Name = "K1"
        TreeNode13.Text = "System related"
        TreeNode14.Name = "K21"
        TreeNode14.Text = "Defined Names"
        TreeNode15.Name = "K22"
        TreeNode15.Text = "Local Variables"
        TreeNode1.Name = "K23"
        TreeNode1.Text = "Sub Names"
        TreeNode2.Name = "K24"
        TreeNode2.Text = "Function Names"
        TreeNode3.Name = "K2"
        TreeNode3.Text = "User related"
        TreeNode4.Name = "K31"
        TreeNode4.Text = "Numbers"
        TreeNode5.Name = "K32"
        TreeNode5.Text = "Strings"
        TreeNode6.Name = "K3"
        TreeNode6.Text = "Other"
        TreeNode16.Name = "K4"
        TreeNode16.Text = "Comments"
        TreeNode17.Name = "K5"
        TreeNode17.Text = "Standard text"
        Me.TVSyntax.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode13, TreeNode3, TreeNode6, TreeNode16, TreeNode17})
        Me.TVSyntax.Size = New System.Drawing.Size(173, 195)
        Me.TVSyntax.TabIndex = 8
        '
        'BParserStyleADbasic4
        '
        Me.BParserStyleADbasic4.Location = New System.Drawing.Point(205, 431)
        Me.BParserStyleADbasic4.Name = "BParserStyleADbasic4"
        Me.BParserStyleADbasic4.Size = New System.Drawing.Size(131, 23)
        Me.BParserStyleADbasic4.TabIndex = 6
        Me.BParserStyleADbasic4.Text = "Set to ADbasic 4 Style"
        Me.BParserStyleADbasic4.UseVisualStyleBackColor = True
        Me.BParserStyleADbasic4.Visible = False
        '
        'BParserStyleDefault
        '
        Me.BParserStyleDefault.Location = New System.Drawing.Point(297, 467)
        Me.BParserStyleDefault.Name = "BParserStyleDefault"
        Me.BParserStyleDefault.Size = New System.Drawing.Size(87, 23)
        Me.BParserStyleDefault.TabIndex = 7
        Me.BParserStyleDefault.Text = "Set to Default"
        Me.BParserStyleDefault.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 276)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Syntax Element"
        '
        'SyntaxEdit
        '
        Me.SyntaxEdit.BackColor = System.Drawing.SystemColors.Window
        Me.SyntaxEdit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.SyntaxEdit.DrawColumnsIndent = True
        Me.SyntaxEdit.Font = New System.Drawing.Font("Courier New", 10.0!)
        Me.SyntaxEdit.Location = New System.Drawing.Point(17, 10)
        Me.SyntaxEdit.Name = "SyntaxEdit"
        Me.SyntaxEdit.Size = New System.Drawing.Size(364, 263)
        Me.SyntaxEdit.TabIndex = 6
        Me.SyntaxEdit.Text = resources.GetString("SyntaxEdit.Text")
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.PVerzeichnisse)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(390, 467)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Directories"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'PVerzeichnisse
        '
        Me.PVerzeichnisse.Controls.Add(Me.GroupBox7)
        Me.PVerzeichnisse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PVerzeichnisse.Location = New System.Drawing.Point(3, 3)
        Me.PVerzeichnisse.Name = "PVerzeichnisse"
        Me.PVerzeichnisse.Size = New System.Drawing.Size(384, 461)
        Me.PVerzeichnisse.TabIndex = 1
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.UCdirBTL)
        Me.GroupBox7.Controls.Add(Me.UCdirINC)
        Me.GroupBox7.Controls.Add(Me.UCdirLIB)
        Me.GroupBox7.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox7.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(384, 203)
        Me.GroupBox7.TabIndex = 0
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Directories"
        '
        'UCdirBTL
        '
        Me.UCdirBTL.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UCdirBTL.DirType = ADbasic5.UCdirSelect.type.BTL
        Me.UCdirBTL.Location = New System.Drawing.Point(6, 29)
        Me.UCdirBTL.Name = "UCdirBTL"
        Me.UCdirBTL.Size = New System.Drawing.Size(372, 41)
        Me.UCdirBTL.TabIndex = 0
        '
        'UCdirINC
        '
        Me.UCdirINC.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UCdirINC.DirType = ADbasic5.UCdirSelect.type.Include
        Me.UCdirINC.Location = New System.Drawing.Point(6, 89)
        Me.UCdirINC.Name = "UCdirINC"
        Me.UCdirINC.Size = New System.Drawing.Size(372, 41)
        Me.UCdirINC.TabIndex = 1
        '
        'UCdirLIB
        '
        Me.UCdirLIB.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UCdirLIB.DirType = ADbasic5.UCdirSelect.type.Library
        Me.UCdirLIB.Location = New System.Drawing.Point(6, 148)
        Me.UCdirLIB.Name = "UCdirLIB"
        Me.UCdirLIB.Size = New System.Drawing.Size(372, 41)
        Me.UCdirLIB.TabIndex = 2
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.PSprache)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(390, 467)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Language"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'PSprache
        '
        Me.PSprache.Controls.Add(Me.GroupBox3)
        Me.PSprache.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PSprache.Location = New System.Drawing.Point(3, 3)
        Me.PSprache.Name = "PSprache"
        Me.PSprache.Size = New System.Drawing.Size(384, 461)
        Me.PSprache.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbEnglisch)
        Me.GroupBox3.Controls.Add(Me.rbDeutsch)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(384, 88)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Language of online help and compiler messages"
        '
        'rbEnglisch
        '
        Me.rbEnglisch.AutoSize = True
        Me.rbEnglisch.Checked = True
        Me.rbEnglisch.Location = New System.Drawing.Point(37, 42)
        Me.rbEnglisch.Name = "rbEnglisch"
        Me.rbEnglisch.Size = New System.Drawing.Size(58, 17)
        Me.rbEnglisch.TabIndex = 1
        Me.rbEnglisch.TabStop = True
        Me.rbEnglisch.Text = "english"
        Me.rbEnglisch.UseVisualStyleBackColor = True
        '
        'rbDeutsch
        '
        Me.rbDeutsch.AutoSize = True
        Me.rbDeutsch.Location = New System.Drawing.Point(37, 19)
        Me.rbDeutsch.Name = "rbDeutsch"
        Me.rbDeutsch.Size = New System.Drawing.Size(63, 17)
        Me.rbDeutsch.TabIndex = 0
        Me.rbDeutsch.Text = "deutsch"
        Me.rbDeutsch.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.PEditorPrint)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(390, 467)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Print Settings"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'PEditorPrint
        '
        Me.PEditorPrint.Controls.Add(Me.GroupBox6)
        Me.PEditorPrint.Controls.Add(Me.GroupBox5)
        Me.PEditorPrint.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PEditorPrint.Location = New System.Drawing.Point(3, 3)
        Me.PEditorPrint.Name = "PEditorPrint"
        Me.PEditorPrint.Size = New System.Drawing.Size(384, 461)
        Me.PEditorPrint.TabIndex = 0
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label7)
        Me.GroupBox6.Controls.Add(Me.CobFontsize)
        Me.GroupBox6.Controls.Add(Me.cbPrintLinenumbers)
        Me.GroupBox6.Controls.Add(Me.cbPrintSyntax)
        Me.GroupBox6.Controls.Add(Me.cbPrintColor)
        Me.GroupBox6.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox6.Location = New System.Drawing.Point(0, 59)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(384, 99)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Layout"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(278, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Fontsize"
        '
        'CobFontsize
        '
        Me.CobFontsize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CobFontsize.Items.AddRange(New Object() {"6", "7", "8", "9", "10", "11", "12", "14", "16", "18", "20"})
        Me.CobFontsize.Location = New System.Drawing.Point(281, 27)
        Me.CobFontsize.MaxDropDownItems = 12
        Me.CobFontsize.Name = "CobFontsize"
        Me.CobFontsize.Size = New System.Drawing.Size(66, 21)
        Me.CobFontsize.TabIndex = 2
        '
        'cbPrintLinenumbers
        '
        Me.cbPrintLinenumbers.AutoSize = True
        Me.cbPrintLinenumbers.Checked = True
        Me.cbPrintLinenumbers.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbPrintLinenumbers.Location = New System.Drawing.Point(35, 73)
        Me.cbPrintLinenumbers.Name = "cbPrintLinenumbers"
        Me.cbPrintLinenumbers.Size = New System.Drawing.Size(86, 17)
        Me.cbPrintLinenumbers.TabIndex = 4
        Me.cbPrintLinenumbers.Text = "Linenumbers"
        Me.cbPrintLinenumbers.UseVisualStyleBackColor = True
        '
        'cbPrintSyntax
        '
        Me.cbPrintSyntax.AutoSize = True
        Me.cbPrintSyntax.Checked = True
        Me.cbPrintSyntax.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbPrintSyntax.Location = New System.Drawing.Point(35, 50)
        Me.cbPrintSyntax.Name = "cbPrintSyntax"
        Me.cbPrintSyntax.Size = New System.Drawing.Size(102, 17)
        Me.cbPrintSyntax.TabIndex = 3
        Me.cbPrintSyntax.Text = "Syntax Highlight"
        Me.cbPrintSyntax.UseVisualStyleBackColor = True
        '
        'cbPrintColor
        '
        Me.cbPrintColor.AutoSize = True
        Me.cbPrintColor.Checked = True
        Me.cbPrintColor.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbPrintColor.Location = New System.Drawing.Point(35, 27)
        Me.cbPrintColor.Name = "cbPrintColor"
        Me.cbPrintColor.Size = New System.Drawing.Size(50, 17)
        Me.cbPrintColor.TabIndex = 1
        Me.cbPrintColor.Text = "Color"
        Me.cbPrintColor.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cbPrintHeader)
        Me.GroupBox5.Controls.Add(Me.tbHeaderText)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox5.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(384, 59)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Header"
        '
        'cbPrintHeader
        '
        Me.cbPrintHeader.AutoSize = True
        Me.cbPrintHeader.Checked = True
        Me.cbPrintHeader.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbPrintHeader.Location = New System.Drawing.Point(281, 28)
        Me.cbPrintHeader.Name = "cbPrintHeader"
        Me.cbPrintHeader.Size = New System.Drawing.Size(85, 17)
        Me.cbPrintHeader.TabIndex = 2
        Me.cbPrintHeader.Text = "Print Header"
        Me.cbPrintHeader.UseVisualStyleBackColor = True
        '
        'tbHeaderText
        '
        Me.tbHeaderText.Location = New System.Drawing.Point(77, 25)
        Me.tbHeaderText.Name = "tbHeaderText"
        Me.tbHeaderText.Size = New System.Drawing.Size(187, 20)
        Me.tbHeaderText.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Header text:"
        '
        'Tabpage6
        '
        Me.Tabpage6.Controls.Add(Me.PProject)
        Me.Tabpage6.Location = New System.Drawing.Point(4, 22)
        Me.Tabpage6.Name = "Tabpage6"
        Me.Tabpage6.Padding = New System.Windows.Forms.Padding(3)
        Me.Tabpage6.Size = New System.Drawing.Size(390, 467)
        Me.Tabpage6.TabIndex = 5
        Me.Tabpage6.Text = "Project"
        Me.Tabpage6.UseVisualStyleBackColor = True
        '
        'PProject
        '
        Me.PProject.Controls.Add(Me.GroupBox10)
        Me.PProject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PProject.Location = New System.Drawing.Point(3, 3)
        Me.PProject.Name = "PProject"
        Me.PProject.Size = New System.Drawing.Size(384, 461)
        Me.PProject.TabIndex = 4
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.CheckBox1)
        Me.GroupBox10.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox10.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(384, 65)
        Me.GroupBox10.TabIndex = 5
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Auto save"
        '
        'CheckBox1
        '
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(35, 19)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(275, 32)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "Save all open project files before compiling,  Parameter Scan or Make All Bin Files"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.PADtools)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(390, 467)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "ADTools"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'PADtools
        '
        Me.PADtools.Controls.Add(Me.GroupBox9)
        Me.PADtools.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PADtools.Location = New System.Drawing.Point(3, 3)
        Me.PADtools.Name = "PADtools"
        Me.PADtools.Size = New System.Drawing.Size(384, 461)
        Me.PADtools.TabIndex = 0
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.CBTGraphTico)
        Me.GroupBox9.Controls.Add(Me.CBTDigit)
        Me.GroupBox9.Controls.Add(Me.CBTMeter)
        Me.GroupBox9.Controls.Add(Me.CBTPoti)
        Me.GroupBox9.Controls.Add(Me.CBTLed)
        Me.GroupBox9.Controls.Add(Me.CBTBin)
        Me.GroupBox9.Controls.Add(Me.CBTString)
        Me.GroupBox9.Controls.Add(Me.CBTFiFo)
        Me.GroupBox9.Controls.Add(Me.CBTButton)
        Me.GroupBox9.Controls.Add(Me.CBTPar_FPar)
        Me.GroupBox9.Controls.Add(Me.CBTProcess)
        Me.GroupBox9.Controls.Add(Me.CBTGraph)
        Me.GroupBox9.Controls.Add(Me.CBADtools)
        Me.GroupBox9.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(378, 185)
        Me.GroupBox9.TabIndex = 0
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "visible"
        '
        'CBTGraphTico
        '
        Me.CBTGraphTico.AutoSize = True
        Me.CBTGraphTico.Location = New System.Drawing.Point(36, 149)
        Me.CBTGraphTico.Name = "CBTGraphTico"
        Me.CBTGraphTico.Size = New System.Drawing.Size(84, 17)
        Me.CBTGraphTico.TabIndex = 12
        Me.CBTGraphTico.Text = "TGraphTiCo"
        Me.CBTGraphTico.UseVisualStyleBackColor = True
        '
        'CBTDigit
        '
        Me.CBTDigit.AutoSize = True
        Me.CBTDigit.Location = New System.Drawing.Point(103, 119)
        Me.CBTDigit.Name = "CBTDigit"
        Me.CBTDigit.Size = New System.Drawing.Size(54, 17)
        Me.CBTDigit.TabIndex = 11
        Me.CBTDigit.Text = "TDigit"
        Me.CBTDigit.UseVisualStyleBackColor = True
        '
        'CBTMeter
        '
        Me.CBTMeter.AutoSize = True
        Me.CBTMeter.Location = New System.Drawing.Point(36, 119)
        Me.CBTMeter.Name = "CBTMeter"
        Me.CBTMeter.Size = New System.Drawing.Size(60, 17)
        Me.CBTMeter.TabIndex = 10
        Me.CBTMeter.Text = "TMeter"
        Me.CBTMeter.UseVisualStyleBackColor = True
        '
        'CBTPoti
        '
        Me.CBTPoti.AutoSize = True
        Me.CBTPoti.Location = New System.Drawing.Point(181, 96)
        Me.CBTPoti.Name = "CBTPoti"
        Me.CBTPoti.Size = New System.Drawing.Size(51, 17)
        Me.CBTPoti.TabIndex = 9
        Me.CBTPoti.Text = "TPoti"
        Me.CBTPoti.UseVisualStyleBackColor = True
        '
        'CBTLed
        '
        Me.CBTLed.AutoSize = True
        Me.CBTLed.Location = New System.Drawing.Point(104, 96)
        Me.CBTLed.Name = "CBTLed"
        Me.CBTLed.Size = New System.Drawing.Size(51, 17)
        Me.CBTLed.TabIndex = 8
        Me.CBTLed.Text = "TLed"
        Me.CBTLed.UseVisualStyleBackColor = True
        '
        'CBTBin
        '
        Me.CBTBin.AutoSize = True
        Me.CBTBin.Location = New System.Drawing.Point(36, 96)
        Me.CBTBin.Name = "CBTBin"
        Me.CBTBin.Size = New System.Drawing.Size(48, 17)
        Me.CBTBin.TabIndex = 7
        Me.CBTBin.Text = "TBin"
        Me.CBTBin.UseVisualStyleBackColor = True
        '
        'CBTString
        '
        Me.CBTString.AutoSize = True
        Me.CBTString.Location = New System.Drawing.Point(181, 73)
        Me.CBTString.Name = "CBTString"
        Me.CBTString.Size = New System.Drawing.Size(60, 17)
        Me.CBTString.TabIndex = 6
        Me.CBTString.Text = "TString"
        Me.CBTString.UseVisualStyleBackColor = True
        '
        'CBTFiFo
        '
        Me.CBTFiFo.AutoSize = True
        Me.CBTFiFo.Location = New System.Drawing.Point(104, 73)
        Me.CBTFiFo.Name = "CBTFiFo"
        Me.CBTFiFo.Size = New System.Drawing.Size(53, 17)
        Me.CBTFiFo.TabIndex = 5
        Me.CBTFiFo.Text = "TFiFo"
        Me.CBTFiFo.UseVisualStyleBackColor = True
        '
        'CBTButton
        '
        Me.CBTButton.AutoSize = True
        Me.CBTButton.Location = New System.Drawing.Point(36, 73)
        Me.CBTButton.Name = "CBTButton"
        Me.CBTButton.Size = New System.Drawing.Size(64, 17)
        Me.CBTButton.TabIndex = 4
        Me.CBTButton.Text = "TButton"
        Me.CBTButton.UseVisualStyleBackColor = True
        '
        'CBTPar_FPar
        '
        Me.CBTPar_FPar.AutoSize = True
        Me.CBTPar_FPar.Location = New System.Drawing.Point(181, 50)
        Me.CBTPar_FPar.Name = "CBTPar_FPar"
        Me.CBTPar_FPar.Size = New System.Drawing.Size(77, 17)
        Me.CBTPar_FPar.TabIndex = 3
        Me.CBTPar_FPar.Text = "TPar_FPar"
        Me.CBTPar_FPar.UseVisualStyleBackColor = True
        '
        'CBTProcess
        '
        Me.CBTProcess.AutoSize = True
        Me.CBTProcess.Location = New System.Drawing.Point(104, 50)
        Me.CBTProcess.Name = "CBTProcess"
        Me.CBTProcess.Size = New System.Drawing.Size(71, 17)
        Me.CBTProcess.TabIndex = 2
        Me.CBTProcess.Text = "TProcess"
        Me.CBTProcess.UseVisualStyleBackColor = True
        '
        'CBTGraph
        '
        Me.CBTGraph.AutoSize = True
        Me.CBTGraph.Location = New System.Drawing.Point(36, 50)
        Me.CBTGraph.Name = "CBTGraph"
        Me.CBTGraph.Size = New System.Drawing.Size(62, 17)
        Me.CBTGraph.TabIndex = 1
        Me.CBTGraph.Text = "TGraph"
        Me.CBTGraph.UseVisualStyleBackColor = True
        '
        'CBADtools
        '
        Me.CBADtools.AutoSize = True
        Me.CBADtools.Location = New System.Drawing.Point(36, 19)
        Me.CBADtools.Name = "CBADtools"
        Me.CBADtools.Size = New System.Drawing.Size(63, 17)
        Me.CBADtools.TabIndex = 0
        Me.CBADtools.Text = "ADtools"
        Me.CBADtools.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "openfolderHS.bmp")
        '
        'TV
        '
        Me.TV.HideSelection = False
        Me.TV.Location = New System.Drawing.Point(11, 11)
        Me.TV.Name = "TV"
        TreeNode18.Name = "KEditorAllgemein"
        TreeNode18.Text = "General"
        TreeNode19.Name = "KEditorSyntax"
        TreeNode19.Text = "Syntax Colors"
        TreeNode20.Name = "KEditorPrint"
        TreeNode20.Text = "Print Settings"
        TreeNode21.Name = "KEditor"
        TreeNode21.Text = "Editor"
        TreeNode22.Name = "KSprache"
        TreeNode22.Text = "Language"
        TreeNode23.Name = "KVerzeichnisse"
        TreeNode23.Text = "Directories"
        TreeNode24.Name = "KADtools"
        TreeNode24.Text = "ADtools"
        Me.TV.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode21, TreeNode22, TreeNode23, TreeNode24})
        Me.TV.Size = New System.Drawing.Size(166, 507)
        Me.TV.TabIndex = 0
        '
        'BOK
        '
        Me.BOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BOK.Location = New System.Drawing.Point(426, 524)
        Me.BOK.Name = "BOK"
        Me.BOK.Size = New System.Drawing.Size(75, 23)
        Me.BOK.TabIndex = 3
        Me.BOK.Text = "&OK"
        Me.BOK.UseVisualStyleBackColor = True
        '
        'BAbbruch
        '
        Me.BAbbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BAbbruch.Location = New System.Drawing.Point(507, 524)
        Me.BAbbruch.Name = "BAbbruch"
        Me.BAbbruch.Size = New System.Drawing.Size(75, 23)
        Me.BAbbruch.TabIndex = 4
        Me.BAbbruch.Text = "&Cancel"
        Me.BAbbruch.UseVisualStyleBackColor = True
        '
        'DreiDLinie1
        '
        Me.DreiDLinie1.Location = New System.Drawing.Point(184, 510)
        Me.DreiDLinie1.Name = "DreiDLinie1"
        Me.DreiDLinie1.Size = New System.Drawing.Size(398, 8)
        Me.DreiDLinie1.TabIndex = 2
        Me.DreiDLinie1.Text = "DreiDLinie1"
        '
        'FSettings
        '
        Me.AcceptButton = Me.BOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.BAbbruch
        Me.ClientSize = New System.Drawing.Size(593, 558)
        Me.Controls.Add(Me.DreiDLinie1)
        Me.Controls.Add(Me.BAbbruch)
        Me.Controls.Add(Me.BOK)
        Me.Controls.Add(Me.TV)
        Me.Controls.Add(Me.TabControl)
        Me.Name = "FSettings"
        Me.Text = "Settings"
        Me.TabControl.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.PEditorAllgemein.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.udColumnMarkPos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.PEditorSyntax.ResumeLayout(False)
        Me.PEditorSyntax.PerformLayout()
        Me.PSyntaxStyle.ResumeLayout(False)
        Me.PSyntaxStyle.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.PVerzeichnisse.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.PSprache.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.PEditorPrint.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.Tabpage6.ResumeLayout(False)
        Me.PProject.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.PADtools.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TV As System.Windows.Forms.TreeView
    Friend WithEvents BOK As System.Windows.Forms.Button
    Friend WithEvents BAbbruch As System.Windows.Forms.Button
    Friend WithEvents PEditorAllgemein As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cbShowLineNo As System.Windows.Forms.CheckBox
    Friend WithEvents PEditorSyntax As System.Windows.Forms.Panel
    Friend WithEvents SyntaxEdit As QWhale.Editor.SyntaxEdit
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CBParserStyleItalic As System.Windows.Forms.CheckBox
    Friend WithEvents CBParserStyleBold As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents PSprache As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbEnglisch As System.Windows.Forms.RadioButton
    Friend WithEvents rbDeutsch As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents PEditorPrint As System.Windows.Forms.Panel
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbHeaderText As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents cbPrintSyntax As System.Windows.Forms.CheckBox
    Friend WithEvents cbPrintColor As System.Windows.Forms.CheckBox
    Friend WithEvents cbPrintLinenumbers As System.Windows.Forms.CheckBox
    Friend WithEvents PVerzeichnisse As System.Windows.Forms.Panel
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CobFontsize As System.Windows.Forms.ComboBox
    Friend WithEvents cbPrintHeader As System.Windows.Forms.CheckBox
    Friend WithEvents BParserStyleDefault As System.Windows.Forms.Button
    Friend WithEvents cobTabSize As System.Windows.Forms.ComboBox
    Friend WithEvents CBIndentSections As System.Windows.Forms.CheckBox
    Friend WithEvents BParserStyleADbasic4 As System.Windows.Forms.Button
    Friend WithEvents Tabpage6 As System.Windows.Forms.TabPage
    Friend WithEvents CBAutoindent As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents udColumnMarkPos As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbColumnMarkVisible As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents PADtools As System.Windows.Forms.Panel
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents CBTGraphTico As System.Windows.Forms.CheckBox
    Friend WithEvents CBTDigit As System.Windows.Forms.CheckBox
    Friend WithEvents CBTMeter As System.Windows.Forms.CheckBox
    Friend WithEvents CBTPoti As System.Windows.Forms.CheckBox
    Friend WithEvents CBTLed As System.Windows.Forms.CheckBox
    Friend WithEvents CBTBin As System.Windows.Forms.CheckBox
    Friend WithEvents CBTString As System.Windows.Forms.CheckBox
    Friend WithEvents CBTFiFo As System.Windows.Forms.CheckBox
    Friend WithEvents CBTButton As System.Windows.Forms.CheckBox
    Friend WithEvents CBTPar_FPar As System.Windows.Forms.CheckBox
    Friend WithEvents CBTProcess As System.Windows.Forms.CheckBox
    Friend WithEvents CBTGraph As System.Windows.Forms.CheckBox
    Friend WithEvents CBADtools As System.Windows.Forms.CheckBox
    Friend WithEvents CBParserStyleColor As ColorBox
    Friend DreiDLinie1 As DreiDLinie
    Friend UCdirBTL As UCdirSelect
    Friend UCdirINC As UCdirSelect
    Friend UCdirLIB As UCdirSelect
    Friend WithEvents CBEnableParsingDeclarations As System.Windows.Forms.CheckBox
    Friend WithEvents PProject As System.Windows.Forms.Panel

    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TVSyntax As System.Windows.Forms.TreeView
    Friend WithEvents PSyntaxStyle As System.Windows.Forms.Panel
    Friend WithEvents LNoSyntaxSelect As System.Windows.Forms.Label
End Class
