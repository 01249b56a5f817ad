' Turns the editor's text into coloured tokens, per-line indentation, outline ranges and a table
' of declarations, and offers lookup, completion and block editing on top of that. The editor
' library calls the registered Lex procs to tokenize each line, and GetLexerStyle maps each token
' to a style through a shared table. ReparseText resets state, runs ParseUnit, which fills
' Struktur, Indents and Outlines and collects include names, then rebuilds IncludeStrukturListe
' and raises eventOpenInclude so handlers can add the structures of included files. Colouring,
' go-to-declaration and completion search IncludeStrukturListe in order, passing the cursor line
' only to its first entry, this file's own Struktur. Syntaxedit must be assigned before
' BenutzeCustomDraw, the marking methods or the comment methods are used, because they dereference
' it without a check.
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms
Imports QWhale.Common
Imports QWhale.Editor
Imports QWhale.Syntax

''' <summary>
''' A syntax parser for the editor library's SyntaxEdit; the base class calls the overridden Init,
''' Reset, ReparseText, GetSmartIndent, Outline and CodeCompletion members and drives the registered
''' lexer procs.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(SoldeVia), "Symbol.bmp")> _
<System.ComponentModel.ToolboxItem(True)> _
Public Class SoldeVia
    Inherits SyntaxParser

    ''' <summary>
    ''' Only forwards the folder to Struktur; Suche_Declaration joins Struktur.Pfad and
    ''' Struktur.Filename into the path it reports for a hit.
    ''' </summary>
    Public Shadows WriteOnly Property Pfad() As String
        Set(ByVal Value As String)
            Struktur.Pfad = Value
        End Set
    End Property


    ''' <summary>
    ''' Forwards to Struktur; Suche_Declaration also reads the extension of each structure's
    ''' Filename to decide whether an include structure is searched.
    ''' </summary>
    Public Shadows WriteOnly Property Filename() As String
        Set(ByVal Value As String)
            Struktur.Filename = Value
        End Set
    End Property


    ''' <summary>
    ''' Calls the base Notify and then has the editor source run FormatText again, so colours and
    ''' indents follow changed parser state; Syntaxedit must be set, because its Source is
    ''' dereferenced directly.
    ''' </summary>
    Public Sub Anzeige_Aktualisieren()
        Notify()
        Syntaxedit.Source.FormatText()
    End Sub

    ''' <summary>
    ''' Filled with four keyed images by InitializeComponent, which InitLexer calls.
    ''' </summary>
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Private components As System.ComponentModel.IContainer


#Region " Sytax Syle's"
    ''' <summary>
    ''' One record per editor line: Level is the indent of the line itself, NextLevel the indent
    ''' that lines after it inherit, and Typ the block keyword that set them, so SucheTyp can pair
    ''' block starts with their ends.
    ''' </summary>
    Public Class cIndentpunkte
        Public Enum eTyp
            Text

            [If]
            [endif]
            [else]

            selectcase
            [case]
            endselect

            [for]
            [next]
            [do]
            [until]
            [sub]
            [endsub]
            [function]
            endfunction
            asm
            endasm
        End Enum

        Public Level As Integer
        ''' <summary>
        ''' GetSmartIndent returns this value for lines that have no record of their own, such as
        ''' lines typed after the last parse.
        ''' </summary>
        Public NextLevel As Integer
        Public Typ As eTyp

#Region " Class Memebers"

        Public Sub New(ByVal Level As Integer, ByVal NextLevel As Integer, ByVal Typ As eTyp)
            Me.Level = Level
            Me.Typ = Typ
            Me.NextLevel = NextLevel
        End Sub
#End Region
    End Class

    ''' <summary>
    ''' LexInclude holds either doLexIncludeLeer, which does nothing, or doLexInclude, which is
    ''' armed after an include or import keyword so the rest of that line is lexed as one String
    ''' token.
    ''' </summary>
    Private Delegate Function DelegateLexInclude() As Boolean

#Region "LexerToken"

    ''' <summary>
    ''' Lex procs return these values as token numbers, and GetLexerStyle uses them as indexes into
    ''' Stylestable; the keyword tables' inTable results are compared with and returned as these
    ''' members, so their numbering has to follow this order.
    ''' </summary>
    Enum ADLexerToken
        [Sub]
        Endsub
        [Function]
        Endfunction
        [Dim]
        [as]
        ReserviertesWort 'normal reserverierte wörter, die noch nicht speziell erfasst wurden
        [Rem]
        define
        RundeKlammer_Auf
        RundeKlammer_Zu
        EckigeKlammer_Auf
        EckigeKlammer_Zu
        Symbol
        Leerzeichen
        [String]
        CompilerDirektive
        ADbasicAbschnitt

        GlobaleVariable
        Variable
        NormalerText
        Zahl

        DeklarationSub
        DeklarationFunction
        DeklarationExternalKeyword
        DeklarationDefines

        include 'Include - Anweisung

        'Spielberei: Libaries
        Lib_Sub
        Lib_Endsub
        Lib_Function
        Lib_Endfunction

        'zum Einrücken
        [If]
        [Else]
        [Endif]

        [Selectcase]
        [Case]
        CCase
        CaseElse
        [Endselect]

        [For]
        [Next]

        [Do]
        [Until]

        import
        TraceSymbol
        asm
        endasm
        ''' <summary>
        ''' EndeMarke lies past endasm, so Stylestable has no slot for it and GetLexerStyle's catch
        ''' maps it to the reserved-word style.
        ''' </summary>
        EndeMarke
    End Enum


    ''' <summary>
    ''' Chooses the branch in ParseIndent that sets the indent record for a line.
    ''' </summary>
    Enum eParseIndent
        [If]
        [Else]
        [Endif]

        [Select]
        [Endselect]
        [Case]

        [For]
        [Next]
        [Do]
        [Until]
        Abschnitte
        [Sub]
        [Function]
        [Endsub]
        [Endfunction]

        REGION
        asm
        endasm
    End Enum

    ''' <summary>
    ''' AlreViaSystem adds an extra structure for Gold, L16 and Karte; the other values add only the
    ''' system structure.
    ''' </summary>
    Enum eAlreviaSystem
        L16
        Gold
        GoldII
        Karte
        Pro
        TiCo
    End Enum


#End Region

    Friend Enum AlreviaStyles
        Leerzeichen
        Symbole
        Zahlen
        Kommentare
        Strings
        NormalerText

        ADbasicAbschnitte   'Globals, Defines etc.
        CompilerDirektive
        ReservierteWorte
        ExternalKeywords
        Defines
        Variablen
        GlobaleVariablen
        Subs
        Functions
        TraceSymbol
    End Enum


#End Region

    Private prevPosition As Point
#Region " Public Properties"
    ''' <summary>
    ''' Read by ParseUnit through Prozessor_aktiv to decide whether declarations and includes inside
    ''' #If branches count; OpenIncludes reparses when it is handed a different value, but setting
    ''' this property alone triggers nothing.
    ''' </summary>
    Private _Prozessor As String = "T10"
    Public Property Prozessor() As String
        Get
            Return Me._Prozessor
        End Get
        Set(ByVal Value As String)
            If _Prozessor <> Value Then
                _Prozessor = Value
            End If
        End Set
    End Property
    Private _DeklarationenNichtScannen As Boolean = False
    ''' <summary>
    ''' When True, ReparseText skips ParseUnit and LexReservierteWorte colours unknown identifiers
    ''' as plain text; the setter clears the declaration structure and outlines at once and
    ''' reformats only when an editor is attached.
    ''' </summary>
    Public Property DisableParsing() As Boolean
        Get
            Return Me._DeklarationenNichtScannen
        End Get
        Set(ByVal Value As Boolean)
            _DeklarationenNichtScannen = Value
            ResetSrukturInfo()
            Outlines.Clear()
            ' The two calls below dereference the editor, so nothing more is done while none is
            ' attached.
            If pSyntaxedit Is Nothing Then Exit Property
            pSyntaxedit.Selection.SmartFormatDocument()
            Anzeige_Aktualisieren()
        End Set
    End Property

    Private _BenutzeCustomDraw As Boolean = False
    ''' <summary>
    ''' When True, LexReservierteWorte no longer looks identifiers up in the declaration lists and
    ''' leaves them NormalerText; syntaxEdit_CustomDraw then colours such words at paint time. The
    ''' setter needs pSyntaxedit to be set, since it hooks the editor's CustomDraw event and
    ''' reformats it.
    ''' </summary>
    Public Property BenutzeCustomDraw() As Boolean
        Get
            Return Me._BenutzeCustomDraw
        End Get
        Set(ByVal Value As Boolean)
            Me._BenutzeCustomDraw = Value
            If Me._BenutzeCustomDraw Then
                AddHandler pSyntaxedit.CustomDraw, AddressOf Me.syntaxEdit_CustomDraw
            Else
                RemoveHandler pSyntaxedit.CustomDraw, AddressOf Me.syntaxEdit_CustomDraw
            End If
            pSyntaxedit.Selection.SmartFormatDocument()
            Notify()
        End Set
    End Property
#End Region

    Public Sub New()
        MyBase.New()        'wichtig: als erstes aufrufen!
    End Sub

    ''' <summary>
    ''' Selects the TiCo keyword and global-variable tables in LexReservierteWorte and
    ''' ParseParFPars, and picks the library extension that doLexInclude tests include names
    ''' against.
    ''' </summary>
    Private pParseTico As Boolean = False
    Public Property ParseTico() As Boolean
        Get
            Return Me.pParseTico
        End Get
        Set(ByVal Value As Boolean)
            Me.pParseTico = Value
            If pParseTico Then
                Me.LibExtension = ".TL"
            Else
                Me.LibExtension = ".LI"
            End If
        End Set
    End Property

    ''' <summary>
    ''' doLexInclude appends "Info" to an include whose upper-cased extension starts with this text;
    ''' for example "io.lib" has extension ".LIB", which starts with ".LI", so "io.libInfo" is
    ''' recorded.
    ''' </summary>
    Private LibExtension As String = ".LI"
    Private istLibINFO As Boolean = False
    ''' <summary>
    ''' Raised by OpenIncludes once per collected include name; handlers get the same Includeliste
    ''' and IncludeStrukturListe objects each time, so what one handler adds is visible to the next.
    ''' </summary>
    Public Event eventOpenInclude(ByVal Datei As String, ByVal Includeliste As List(Of String), ByVal IncludeStrukturListe As List(Of ClassStruktur), ByVal Prozessor As String)

    ''' <summary>
    ''' Shared by every instance: AlreViaSystem replaces its content, and each ReparseText appends
    ''' all of it after the file's own Struktur.
    ''' </summary>
    Private Shared Systemliste As New List(Of ClassStruktur)

    ''' <summary>
    ''' Rebuilds the shared system list: the system structure first, after setting its processor,
    ''' then one structure for Gold, L16 or Karte. Instances see the change only on their next
    ''' ReparseText, because this method reparses nothing.
    ''' </summary>
    Public Shared Sub AlreViaSystem(ByVal System As eAlreviaSystem, ByVal Processor As classSystemStruktur.eSystem)
        Systemliste.Clear()
        classSystemStruktur.System = Processor
        Systemliste.Add(classSystemStruktur.Struktur)
        Select Case System
            Case eAlreviaSystem.Gold
                Systemliste.Add(classGoldStruktur.Struktur)
            Case eAlreviaSystem.L16
                Systemliste.Add(classL16Struktur.Struktur)
            Case eAlreviaSystem.Karte
                Systemliste.Add(classKartenStruktur.Struktur)
        End Select
    End Sub


#Region "Er´rormarierung"
    Private pSyntaxedit As SyntaxEdit = Nothing
    ''' <summary>
    ''' Assigning an editor registers two line styles, a light gray "Block" band drawn beyond the
    ''' line end and a light pink "Fehler" band, whose ids the block and error marking methods use;
    ''' it also turns on custom drawing and hooks Enter for reformatting.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(False)> _
    Public Property Syntaxedit() As SyntaxEdit
        Get
            Return pSyntaxedit
        End Get
        Set(ByVal Value As SyntaxEdit)
            pSyntaxedit = Value
            If Not Value Is Nothing Then
                Me.IDBlock = pSyntaxedit.LineStyles.AddLineStyle("Block", Color.Empty, Color.LightGray, Color.Empty, -1, LineStyleOptions.BeyondEol)
                Me.IDFehler = pSyntaxedit.LineStyles.AddLineStyle("Fehler", Color.Empty, Color.LightPink, Color.Empty, -1, LineStyleOptions.None)
                BenutzeCustomDraw = True
                AddHandler pSyntaxedit.KeyDown, AddressOf SyntaxEdit_KeyDown
            End If
        End Set
    End Property

    ''' <summary>
    ''' Pressing Enter reformats the whole document, so the new line receives the indent
    ''' GetSmartIndent derives from Indents.
    ''' </summary>
    Private Sub SyntaxEdit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            Syntaxedit.Selection.SmartFormatDocument()
        End If
    End Sub

    ''' <summary>
    ''' Editor line on which an include or import keyword was lexed; doLexInclude acts only while
    ''' the lexer is still on that line.
    ''' </summary>
    Private IncludeZeile As Integer = -1

    ''' <summary>
    ''' Entry 0 is this file's Struktur and the shared system structures follow, both added by
    ''' ReparseText; eventOpenInclude handlers may append more. The order matters: lookups stop at
    ''' the first structure that knows a name.
    ''' </summary>
    Public IncludeStrukturListe As New List(Of ClassStruktur)


    ''' <summary>
    ''' Both ids stay -1 until an editor is assigned through Syntaxedit.
    ''' </summary>
    Private IDBlock As Integer = -1
    Private IDFehler As Integer = -1
#End Region

#Region "Options"
    ''' <summary>
    ''' The getter tests the SmartIndent bit; the setter replaces all options and then always
    ''' re-adds Outline, CodeCompletion and QuickInfoTips, so any other flag set earlier is dropped.
    ''' </summary>
    <System.ComponentModel.DefaultValue(True)> _
    Public Property AutoIndent() As Boolean
        Get
            Return ((Me.Options And SyntaxOptions.SmartIndent) > 0)
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                Me.Options = SyntaxOptions.SmartIndent
            Else
                Me.Options = SyntaxOptions.None
            End If
            Me.Options = Me.Options Or SyntaxOptions.Outline Or SyntaxOptions.CodeCompletion Or SyntaxOptions.QuickInfoTips
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Read by ParseIndent for section headers: True gives the lines under a section indent 1,
    ''' False leaves them at 0.
    ''' </summary>
    Public IndentInitEventFinish As Boolean = True
    Private Const stateNormal As Integer = 0
    ''' <summary>
    ''' Starts as the no-op, so lexing behaves normally until an include or import keyword arms
    ''' doLexInclude.
    ''' </summary>
    Private LexInclude As DelegateLexInclude = AddressOf doLexIncludeLeer

#Region "Styles,Lexer"

    ''' <summary>
    ''' The order of the AddStyle calls must match AlreviaStyles. GetLexerStyle returns those enum
    ''' values as style indexes, and syntaxEdit_CustomDraw indexes Scheme.LexStyles with them:
    ''' sixteen styles, Spaces at 0 to Trace symbol at 15.
    ''' </summary>
    Protected Overrides Sub InitStyles()
        ' Switches the editor library's own strings to the German culture before the styles are
        ' created.
        StringConsts.Localize(New System.Globalization.CultureInfo("de"))
        AddStyle("Spaces", Color.Empty)
        AddStyle("Symbols", Color.Gray)
        AddStyle("Numbers", Color.SeaGreen, FontStyle.Bold, False)
        AddStyle("Comments", Color.DimGray, FontStyle.Italic, True)
        AddStyle("Strings", Color.IndianRed, FontStyle.Regular, True)
        AddStyle("Standard Text", Color.Black)

        AddStyle("ADbasic Sections", Color.DarkBlue, FontStyle.Bold, False)
        AddStyle("Compiler Directives", Color.DarkMagenta, FontStyle.Bold, False)
        AddStyle("Reserved Keywords", Color.Blue)
        AddStyle("External Keywords", Color.DarkRed, FontStyle.Bold, False)
        AddStyle("Defined Names", Color.DarkOliveGreen)

        AddStyle("Local Variables", Color.DarkRed)
        AddStyle("Global Variables", Color.Black, FontStyle.Bold, False)
        AddStyle("Sub Names", Color.DarkRed)
        AddStyle("Function Names", Color.DarkRed)

        AddStyle("Trace symbol", Color.Blue, Color.Yellow, FontStyle.Bold, False)
        ' Builds the token-to-style table once the sixteen styles exist, so GetLexerStyle can
        ' index them.
        initLexer_To_Styles_Table()
    End Sub

    ''' <summary>
    ''' Copies styles by index, so Parser needs at least as many styles as this scheme. Two SoldeVia
    ''' instances always match, since InitStyles adds the same sixteen.
    ''' </summary>
    Public Sub LoadStylesFrom(ByVal Parser As SoldeVia)

        For i As Integer = 0 To Scheme.LexStyles.Count - 1
            Scheme.LexStyles(i).Assign(Parser.Scheme.LexStyles(i))
        Next
    End Sub

    ''' <summary>
    ''' Each proc is tied to the characters that can start its token; LexKommentare is registered
    ''' for r and R as well as the apostrophe and passes any word other than rem back to
    ''' LexReservierteWorte.
    ''' </summary>
    Protected Overrides Sub InitLexer()
        MyBase.InitLexer()
        'Lexer erzeugen

        'Hinzufügen der LexerProc
        RegisterLexerProc(stateNormal, AddressOf LexLeerzeichen)
        ' Every character in this set becomes a one-character token, so "<=" is lexed as two
        ' Symbol tokens.
        RegisterLexerProc(stateNormal, "()[].,:+-=*/<>".ToCharArray, AddressOf LexSymbole)

        RegisterLexerProc(stateNormal, "a"c, "z"c, AddressOf LexReservierteWorte)
        RegisterLexerProc(stateNormal, "A"c, "Z"c, AddressOf LexReservierteWorte)
        RegisterLexerProc(stateNormal, "_"c, AddressOf LexReservierteWorte)
        RegisterLexerProc(stateNormal, "#"c, AddressOf LexDirektiven)
        ' A token starting with a digit goes to LexZahlen, so hex numbers with an h suffix must
        ' begin with a digit to be recognised, as in "0FFh".
        RegisterLexerProc(stateNormal, "0"c, "9"c, AddressOf LexZahlen)
        RegisterLexerProc(stateNormal, """"c, AddressOf LexStrings)
        RegisterLexerProc(stateNormal, New Char() {"'"c, "r"c, "R"c}, AddressOf LexKommentare)
        RegisterLexerProc(stateNormal, "?".ToCharArray, AddressOf LexTraceSymbol)
        InitializeComponent()
    End Sub
    Protected Overrides Sub InitLanguage()
        Scheme.FileType = "vb"
    End Sub

#Region "Lexer Funktionen 'Lex...'"
    ''' <summary>
    ''' The base LexSpace consumes the whitespace run; declaration parsers rely on these Leerzeichen
    ''' tokens being separate from words.
    ''' </summary>
    Public Function LexLeerzeichen() As Integer
        LexSpace()
        Return ADLexerToken.Leerzeichen
    End Function

    ''' <summary>
    ''' Scans from the opening quote to the next quote; there is no escape for quotes, so "a""b" is
    ''' lexed as two strings. Without a closing quote the position ends at the line end and the text
    ''' is returned as NormalerText.
    ''' </summary>
    Public Function LexStrings() As Integer
        Dim aktuellesZeichen As Char

        Dim ZeichenKette As Char = source.Chars(currentPos)
        currentPos += 1
        While currentPos < source.Length
            aktuellesZeichen = source.Chars(currentPos)
            If aktuellesZeichen = """"c Then
                currentPos += 1
                Return ADLexerToken.String
            Else
                currentPos += 1
            End If
        End While
        Return ADLexerToken.NormalerText


    End Function

    Public Function LexKommentare() As Integer
        ' Es gibt zwei Kommentarformen: Alle Texte nach einem ' werden als
        ' Kommentatar interpretiert.
        Dim aktuellesZeichen As Char = source.Chars(currentPos)
        Dim ZeilenLaenge As Integer = source.Length
        Dim RemPos As Integer
        Dim DoppelpunktPos As Integer

        If aktuellesZeichen = "'"c Then
            ' ZeilenLaenge + 1 puts the position past the end of the line, so the apostrophe and
            ' everything after it form one Rem token.
            currentPos = ZeilenLaenge + 1
            Return ADLexerToken.[Rem]
        Else
            ' RemPos keeps the word start so a word that is not rem can be lexed again from the
            ' same place.
            RemPos = currentPos
            LexIdent()
            If TokenString.ToLower = "rem" Then
                ' When the line starts with rem, the comment runs to the line end unless a colon
                ' follows the word directly; when rem appears later, the comment ends at the next
                ' colon after it, or at the line end if there is none.
                If source.ToLower.Trim.IndexOf("rem") = 0 Then
                    DoppelpunktPos = source.IndexOf(":"c, RemPos + 3)
                    If DoppelpunktPos <> currentPos Then currentPos = ZeilenLaenge + 1

                Else
                    DoppelpunktPos = source.IndexOf(":"c, RemPos + 3)
                    If DoppelpunktPos > RemPos Then
                        currentPos = DoppelpunktPos
                    Else
                        currentPos = ZeilenLaenge + 1

                    End If
                End If
                Return ADLexerToken.[Rem]
            Else
                ' Words such as "return" or "r1" start with r, so the position is rewound and the
                ' word is lexed as an identifier.
                currentPos = RemPos
                Return LexReservierteWorte()
            End If
        End If
    End Function

    ''' <summary>
    ''' Gives a pending include line the first chance, then looks the word up in the keyword table
    ''' chosen by ParseTico; words not found are searched in the parsed declarations so they can be
    ''' coloured as variables, defines, subs or functions.
    ''' </summary>
    Public Function LexReservierteWorte() As Integer
        Dim Position As Integer
        Dim ReservierterBegriff As Boolean

        If LexInclude.Invoke() = True Then Return ADLexerToken.String

        LexIdent()
        If ParseTico Then
            ReservierterBegriff = classHTReservierteWorteTiCo.inTable(TokenString, Position)
        Else
            ReservierterBegriff = classHTReservierteWorte.inTable(TokenString, Position)
        End If


        If ReservierterBegriff Then
            ' An import keyword arms LexInclude, so the next token on this line that reaches a Lex
            ' proc swallows the rest of the line as the file name.
            If Position = ADLexerToken.import Then
                Me.IncludeZeile = Me.CurrentPosition.Y
                LexInclude = AddressOf doLexInclude

                Return ADLexerToken.ReserviertesWort
            ElseIf Position = ADLexerToken.ADbasicAbschnitt Then
                If currentPos < source.Length Then
                    If source.Chars(currentPos) = ":"c Then
                        currentPos += 1
                        Return ADLexerToken.ADbasicAbschnitt
                    End If
                End If
                Return ADLexerToken.NormalerText
            Else

                Return Position
            End If
        Else
            ' With parsing disabled the declaration lists are not filled, so unknown identifiers
            ' are left plain.
            If _DeklarationenNichtScannen Then Return ADLexerToken.NormalerText
            If _BenutzeCustomDraw = False Then

                'Suche in den Sub-, Function- und Variablendeklarationen weiter unten
                Position = SucheIdentifier(TokenString, Me.lineIndex)
                If Position > -1 Then Return Position
            End If
            Return ADLexerToken.NormalerText
        End If
    End Function
    ''' <summary>
    ''' The resting state of LexInclude: it never claims a token.
    ''' </summary>
    Public Function doLexIncludeLeer() As Boolean
        Return False

    End Function
    ''' <summary>
    ''' Disarms itself first, so each include or import keyword affects only one token. On the
    ''' keyword's line it moves to the apostrophe of a trailing comment or to the line end, so the
    ''' file name becomes one String token, and records its trimmed text while AddIncludes is on;
    ''' any exception falls back to normal lexing.
    ''' </summary>
    Public Function doLexInclude() As Boolean
        Dim KommentarPosition As Integer
        LexInclude = AddressOf doLexIncludeLeer

        Try
            If Me.IncludeZeile = Me.CurrentPosition.Y Then

                ' The apostrophe only ends the name when it lies after the current position;
                ' otherwise the whole remainder of the line is taken.
                KommentarPosition = source.IndexOf("'"c)
                If KommentarPosition > currentPos Then
                    currentPos = KommentarPosition
                Else
                    currentPos = source.Length
                End If
                If AddIncludes Then
                    Dim t As String = TokenString.Trim
                    If System.IO.Path.GetExtension(t).ToUpper.StartsWith(LibExtension) Then
                        ArrayListIncludes.Add(t + "Info")
                    Else
                        ArrayListIncludes.Add(t)
                    End If
                End If
                Return True
            End If
        Catch ex As Exception

        End Try
        Return False

    End Function
    ''' <summary>
    ''' Handles words that start with '#': an include directive arms LexInclude like import does,
    ''' and a word missing from the directive table is plain text.
    ''' </summary>
    Public Function LexDirektiven() As Integer
        Dim Position As Integer


        If LexInclude.Invoke() = True Then Return ADLexerToken.String

        LexIdent()

        If classHTCompilerDirektiven.inTable(TokenString, Position) = True Then

            If Position = ADLexerToken.include Then
                Me.IncludeZeile = Me.CurrentPosition.Y
                LexInclude = AddressOf doLexInclude
            End If

            Return Position


        Else
            Return ADLexerToken.NormalerText
        End If
    End Function

    ''' <summary>
    ''' Recognises three forms: an h suffix with only hex digits before it, for example "0ffh"; a b
    ''' suffix with only 0 and 1 before it, for example "101b"; and otherwise a number read by the
    ''' base LexNum with an optional exponent. A suffix form with a wrong digit, such as "0fgh", is
    ''' plain text.
    ''' </summary>
    Public Function LexZahlen() As Integer
        Dim aktuellesZeichen As Char
        Dim ZeilenLaenge As Integer
        Dim Position As Integer
        Dim NumText As String

        If LexInclude.Invoke = True Then Return ADLexerToken.String

        ' LexIdent consumes letters as well as digits so the suffix can be seen; the start is kept
        ' for the rewind below.
        Position = currentPos
        LexIdent()


        NumText = TokenString.ToLower

        If NumText(NumText.Length - 1) = "h" Then
            For i As Integer = 0 To NumText.Length - 2
                aktuellesZeichen = NumText.Chars(i)
                If Not ((aktuellesZeichen >= "0" And aktuellesZeichen <= "9") Or _
                    (aktuellesZeichen >= "a" And aktuellesZeichen <= "f")) Then Return ADLexerToken.NormalerText
            Next
            Return ADLexerToken.Zahl

        Else
            If NumText(NumText.Length - 1) = "b" Then
                For i As Integer = 0 To NumText.Length - 2
                    aktuellesZeichen = NumText.Chars(i)
                    If aktuellesZeichen <> "0" And aktuellesZeichen <> "1" Then Return ADLexerToken.NormalerText
                Next
                Return ADLexerToken.Zahl
            End If
        End If
        ' Neither suffix form matched, so the position goes back and the base LexNum reads the
        ' number itself.
        currentPos = Position
        MyBase.LexNum()

        NumText = TokenString

        ' Any number text that contains a comma is coloured as plain text rather than as a number.
        If NumText.IndexOf(",") >= 0 Then Return ADLexerToken.NormalerText

        ZeilenLaenge = source.Length

        If Me.currentPos < ZeilenLaenge Then
            aktuellesZeichen = source.Chars(currentPos)

            ' When LexNum stops before an e, the number continues if an optional sign and at least
            ' one digit follow; for "2.5e+3" the position moves past "e+" and LexNum reads on from
            ' the "3".
            If aktuellesZeichen = "E"c Or aktuellesZeichen = "e"c Then
                Position = currentPos + 1
                NumText &= aktuellesZeichen
                If Position < ZeilenLaenge Then
                    aktuellesZeichen = source.Chars(Position)
                    If aktuellesZeichen = "+"c Or aktuellesZeichen = "-"c Then
                        Position += 1
                    End If
                End If
                If Position < ZeilenLaenge Then
                    aktuellesZeichen = source.Chars(Position)
                    If aktuellesZeichen >= "0"c And aktuellesZeichen <= "9"c Then
                        currentPos = Position
                        LexNum()
                        NumText = TokenString
                    End If
                End If
            End If
        End If

        Return ADLexerToken.Zahl

    End Function
    ''' <summary>
    ''' A single '?' is its own token and gets the trace style, yellow background.
    ''' </summary>
    Public Function LexTraceSymbol() As Integer
        currentPos += 1
        Return ADLexerToken.TraceSymbol
    End Function
    ''' <summary>
    ''' Consumes exactly one character; brackets get their own tokens because the declaration
    ''' parsers use round brackets for parameter lists and square brackets for array sizes.
    ''' </summary>
    Public Function LexSymbole() As Integer
        Dim aktuellesZeichen As Char

        ' Also consulted here, since an include name may start with a symbol character such as
        ' '.'.
        If LexInclude.Invoke Then Return ADLexerToken.String

        If currentPos >= source.Length Then
            Return ADLexerToken.NormalerText
        End If

        aktuellesZeichen = source.Chars(currentPos)
        currentPos += 1

        Select Case aktuellesZeichen

            Case "("c
                Return ADLexerToken.RundeKlammer_Auf
            Case ")"c
                Return ADLexerToken.RundeKlammer_Zu
            Case "["c
                Return ADLexerToken.EckigeKlammer_Auf

            Case "]"c
                Return ADLexerToken.EckigeKlammer_Zu

            Case Else 'Alles andere als Symbol
                Return ADLexerToken.Symbol
        End Select
    End Function

    ''' <summary>
    ''' Shared by all instances and filled once by initLexer_To_Styles_Table; indexed by
    ''' ADLexerToken, holding AlreviaStyles values.
    ''' </summary>
    Private Shared Stylestable() As AlreviaStyles
    Private Sub initLexer_To_Styles_Table()
        If Stylestable Is Nothing = False Then Exit Sub
        ' Indexes 0 to 46 cover ADLexerToken up to endasm. Members without an assignment below,
        ' such as import, keep the default 0, which is AlreviaStyles.Leerzeichen. The table is
        ' Shared, so it is filled once for all instances.
        ReDim Stylestable(ADLexerToken.endasm)


        Stylestable(ADLexerToken.Sub) = AlreviaStyles.ReservierteWorte
        Stylestable(ADLexerToken.Endsub) = AlreviaStyles.ReservierteWorte
        Stylestable(ADLexerToken.Function) = AlreviaStyles.ReservierteWorte
        Stylestable(ADLexerToken.Endfunction) = AlreviaStyles.ReservierteWorte
        Stylestable(ADLexerToken.Dim) = AlreviaStyles.ReservierteWorte
        Stylestable(ADLexerToken.as) = AlreviaStyles.ReservierteWorte
        Stylestable(ADLexerToken.ReserviertesWort) = AlreviaStyles.ReservierteWorte
        Stylestable(ADLexerToken.[Rem]) = AlreviaStyles.Kommentare

        Stylestable(ADLexerToken.define) = AlreviaStyles.CompilerDirektive


        Stylestable(ADLexerToken.RundeKlammer_Auf) = AlreviaStyles.Symbole
        Stylestable(ADLexerToken.RundeKlammer_Zu) = AlreviaStyles.Symbole
        Stylestable(ADLexerToken.EckigeKlammer_Auf) = AlreviaStyles.Symbole
        Stylestable(ADLexerToken.EckigeKlammer_Zu) = AlreviaStyles.Symbole
        Stylestable(ADLexerToken.Symbol) = AlreviaStyles.Symbole

        Stylestable(ADLexerToken.Leerzeichen) = AlreviaStyles.Leerzeichen
        Stylestable(ADLexerToken.String) = AlreviaStyles.Strings
        Stylestable(ADLexerToken.CompilerDirektive) = AlreviaStyles.CompilerDirektive
        Stylestable(ADLexerToken.ADbasicAbschnitt) = AlreviaStyles.ADbasicAbschnitte
        Stylestable(ADLexerToken.GlobaleVariable) = AlreviaStyles.GlobaleVariablen 'dark magenta
        Stylestable(ADLexerToken.Variable) = AlreviaStyles.Variablen
        Stylestable(ADLexerToken.NormalerText) = AlreviaStyles.NormalerText
        Stylestable(ADLexerToken.Zahl) = AlreviaStyles.Zahlen

        Stylestable(ADLexerToken.DeklarationSub) = AlreviaStyles.Subs
        Stylestable(ADLexerToken.DeklarationFunction) = AlreviaStyles.Functions
        Stylestable(ADLexerToken.DeklarationExternalKeyword) = AlreviaStyles.ExternalKeywords
        Stylestable(ADLexerToken.DeklarationDefines) = AlreviaStyles.Defines
        Stylestable(ADLexerToken.include) = AlreviaStyles.CompilerDirektive
        Stylestable(ADLexerToken.Lib_Sub) = AlreviaStyles.ReservierteWorte
        Stylestable(ADLexerToken.Lib_Endsub) = AlreviaStyles.ReservierteWorte
        Stylestable(ADLexerToken.Lib_Function) = AlreviaStyles.ReservierteWorte
        Stylestable(ADLexerToken.Lib_Endfunction) = AlreviaStyles.ReservierteWorte

        Stylestable(ADLexerToken.If) = AlreviaStyles.ReservierteWorte
        Stylestable(ADLexerToken.Else) = AlreviaStyles.ReservierteWorte
        Stylestable(ADLexerToken.Endif) = AlreviaStyles.ReservierteWorte

        Stylestable(ADLexerToken.Selectcase) = AlreviaStyles.ReservierteWorte
        Stylestable(ADLexerToken.Case) = AlreviaStyles.ReservierteWorte
        Stylestable(ADLexerToken.CCase) = AlreviaStyles.ReservierteWorte
        Stylestable(ADLexerToken.CaseElse) = AlreviaStyles.ReservierteWorte
        Stylestable(ADLexerToken.Endselect) = AlreviaStyles.ReservierteWorte

        Stylestable(ADLexerToken.For) = AlreviaStyles.ReservierteWorte
        Stylestable(ADLexerToken.Next) = AlreviaStyles.ReservierteWorte
        Stylestable(ADLexerToken.Do) = AlreviaStyles.ReservierteWorte
        Stylestable(ADLexerToken.Until) = AlreviaStyles.ReservierteWorte

        Stylestable(ADLexerToken.TraceSymbol) = AlreviaStyles.TraceSymbol

        Stylestable(ADLexerToken.asm) = AlreviaStyles.ReservierteWorte
        Stylestable(ADLexerToken.endasm) = AlreviaStyles.ReservierteWorte

    End Sub

    ''' <summary>
    ''' Tokens outside the table, such as EndeMarke at 47 or any negative value, raise an index
    ''' error that is caught and mapped to the reserved-word style.
    ''' </summary>
    Protected Overrides Function GetLexerStyle(ByVal token As Integer) As Integer
        Try
            Return CInt(Stylestable(token))
        Catch ex As Exception
            Return AlreviaStyles.ReservierteWorte

        End Try
    End Function
#End Region
#End Region

#Region " Optionen"
    ''' <summary>
    ''' '(' and ',' open parameter info while a call is typed; ')' closes it.
    ''' </summary>
    Public Overrides Sub ResetCodeCompletionChars()
        CodeCompletionChars = "(,".ToCharArray
    End Sub
    Public Overrides Sub ResetCodeCompletionStopChars()
        CodeCompletionStopChars = ")".ToCharArray
    End Sub
    ''' <summary>
    ''' The same four options the AutoIndent setter rebuilds when it is turned on.
    ''' </summary>
    Public Overrides Sub ResetOptions()
        Options = SyntaxOptions.Outline Or SyntaxOptions.SmartIndent Or SyntaxOptions.CodeCompletion Or SyntaxOptions.QuickInfoTips
    End Sub
    ''' <summary>
    ''' Carriage return and line feed trigger automatic indenting of the new line.
    ''' </summary>
    Public Overrides Sub ResetAutoIndentChars()
        AutoIndentChars = vbCrLf.ToCharArray
    End Sub

#End Region

    ''' <summary>
    ''' One entry per editor line, rebuilt by ParseUnit; it stays Nothing until the first parse, and
    ''' GetSmartIndent and CodeBlock treat that as no information.
    ''' </summary>
    Private Indents() As cIndentpunkte = Nothing

    ''' <summary>
    ''' Walks from Start in steps of Richtung (+1 down, -1 up) to the first line of type Typ with
    ''' the same Level as Start, or returns -1. A matching If and Endif share a Level because Endif
    ''' lowers the indent before it is recorded, so nested blocks at other levels are passed over.
    ''' LevelVersatz shifts the level searched for: a Case sits one level deeper than its Select.
    ''' </summary>
    Public Function SucheTyp(ByVal Typ As cIndentpunkte.eTyp, ByVal Start As Integer, ByVal Richtung As Integer, Optional ByVal LevelVersatz As Integer = 0) As Integer
        Dim ActLevel As Integer
        Dim Zeile As Integer
        ActLevel = Indents(Start).Level + LevelVersatz
        Zeile = Start + Richtung
        Do While Zeile >= 0 And Zeile < Indents.Length
            If Not Indents(Zeile) Is Nothing Then
                If Indents(Zeile).Typ = Typ And Indents(Zeile).Level = ActLevel Then
                    Return Zeile
                End If
            End If
            Zeile += Richtung
        Loop

        Return -1
    End Function
    Public Function CodeBlock(ByVal Zeile As Integer, ByRef ersteZeile As Integer, ByRef letzteZeile As Integer) As Boolean
        ' Das Indet_Array ist wie ein flacher Soucecode ohne Umbrüche.
        ' die Zeile sagt aus, an welcher Stelle der Cursor steht
        If Indents Is Nothing Then Return False

        ersteZeile = Zeile
        letzteZeile = Zeile
        If Zeile >= 0 And Zeile < Indents.Length Then
            If Indents(Zeile) Is Nothing Then Return False
            ' Ersten Block des Blocks suchen
            Select Case Indents(Zeile).Typ
                Case cIndentpunkte.eTyp.Text

                    Return False
                Case cIndentpunkte.eTyp.asm
                    letzteZeile = SucheTyp(cIndentpunkte.eTyp.endasm, Zeile, 1)
                    If letzteZeile > -1 Then Return True
                Case cIndentpunkte.eTyp.endasm
                    ersteZeile = SucheTyp(cIndentpunkte.eTyp.asm, Zeile, -1)
                    If ersteZeile > -1 Then Return True

                Case cIndentpunkte.eTyp.If
                    letzteZeile = SucheTyp(cIndentpunkte.eTyp.endif, Zeile, 1)
                    If letzteZeile > -1 Then Return True
                Case cIndentpunkte.eTyp.else
                    ersteZeile = SucheTyp(cIndentpunkte.eTyp.If, Zeile, -1)
                    If ersteZeile < 0 Then Return False
                    letzteZeile = SucheTyp(cIndentpunkte.eTyp.endif, Zeile, 1)
                    If letzteZeile > -1 Then Return True
                Case cIndentpunkte.eTyp.endif
                    ersteZeile = SucheTyp(cIndentpunkte.eTyp.If, Zeile, -1)
                    If ersteZeile > -1 Then Return True

                Case cIndentpunkte.eTyp.selectcase
                    letzteZeile = SucheTyp(cIndentpunkte.eTyp.endselect, Zeile, 1)
                    If letzteZeile > -1 Then Return True
                ' A Case record is one level deeper than its Select, so both searches shift the
                ' target level by -1; a Select at indent 1 has Level 1, its Case has Level 2.
                Case cIndentpunkte.eTyp.case
                    ersteZeile = SucheTyp(cIndentpunkte.eTyp.selectcase, Zeile, -1, -1)
                    If ersteZeile < 0 Then Return False
                    letzteZeile = SucheTyp(cIndentpunkte.eTyp.endselect, Zeile, 1, -1)
                    If letzteZeile > -1 Then Return True
                Case cIndentpunkte.eTyp.endselect
                    ersteZeile = SucheTyp(cIndentpunkte.eTyp.selectcase, Zeile, -1)
                    If ersteZeile > -1 Then Return True
                Case cIndentpunkte.eTyp.for
                    letzteZeile = SucheTyp(cIndentpunkte.eTyp.next, Zeile, 1)
                    If letzteZeile > -1 Then Return True
                Case cIndentpunkte.eTyp.next
                    ersteZeile = SucheTyp(cIndentpunkte.eTyp.for, Zeile, -1)
                    If ersteZeile > -1 Then Return True
                Case cIndentpunkte.eTyp.do
                    letzteZeile = SucheTyp(cIndentpunkte.eTyp.until, Zeile, 1)
                    If letzteZeile > -1 Then Return True
                Case cIndentpunkte.eTyp.until
                    ersteZeile = SucheTyp(cIndentpunkte.eTyp.do, Zeile, -1)
                    If ersteZeile > -1 Then Return True
                Case cIndentpunkte.eTyp.sub
                    letzteZeile = SucheTyp(cIndentpunkte.eTyp.endsub, Zeile, 1)
                    If letzteZeile > -1 Then Return True
                Case cIndentpunkte.eTyp.endsub
                    ersteZeile = SucheTyp(cIndentpunkte.eTyp.sub, Zeile, -1)
                    If ersteZeile > -1 Then Return True
                Case cIndentpunkte.eTyp.function
                    letzteZeile = SucheTyp(cIndentpunkte.eTyp.endfunction, Zeile, 1)
                    If letzteZeile > -1 Then Return True
                Case cIndentpunkte.eTyp.endfunction
                    ersteZeile = SucheTyp(cIndentpunkte.eTyp.function, Zeile, -1)
                    If ersteZeile > -1 Then Return True
            End Select

        End If

        Return False

    End Function
    Public Overrides Function GetSmartIndent(ByVal index As Integer, ByVal autoIndent As Boolean) As Integer

        Try
            'Wenn noch kein Indents Array erzeugt wurde, dann 0 zurückgeben!
            If Indents Is Nothing Then Return 0

            Dim ndx As Integer = Indents.GetLength(0)

            If index >= ndx OrElse Indents(index) Is Nothing Then
                For ndx = Math.Min(index, Indents.GetLength(0)) - 1 To 0 Step -1
                    If Not Indents(ndx) Is Nothing Then
                        Return Indents(ndx).NextLevel
                    End If
                Next
                Return 0
            End If

            ' A changed line count means the text was edited since the last parse; an empty line
            ' then takes the previous line's NextLevel, so a line typed after a block If is
            ' indented one step.
            If Me.Strings.Count <> Indents.GetLength(0) Then
                If Me.Strings(index) = "" And index > 0 Then
                    Return Indents(index - 1).NextLevel
                End If
            End If
            Return Indents(index).Level
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Reuses the record object when the line already has one; an index outside Indents, or Indents
    ''' still being Nothing, is swallowed by the catch, so the line simply gets no record.
    ''' </summary>
    Public Sub Indent_Eintragen(ByVal Nr As Integer, ByVal Level As Integer, ByVal Nextlevel As Integer, ByVal Typ As cIndentpunkte.eTyp)
        Try


            If Indents(Nr) IsNot Nothing Then
                Indents(Nr).Level = Level
                Indents(Nr).Typ = Typ
                Indents(Nr).NextLevel = Nextlevel
            Else
                Indents(Nr) = New cIndentpunkte(Level, Nextlevel, Typ)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Collapsible ranges found by ParseUnit, for REGION comments and multi-line Sub or Function
    ''' bodies; ParseUnit and DisableParsing clear it, and Outline copies it into the editor's list.
    ''' </summary>
    Private Outlines As New List(Of OutlineRange)
    Public Overrides Function Outline(ByVal ranges As System.Collections.IList) As Integer
        Dim aktRange As OutlineRange
        ranges.Clear()
        For Each aktRange In Outlines

            ranges.Add(aktRange)
        Next
        Return ranges.Count
    End Function

    Private Function IsComment(ByVal tok As Integer) As Boolean
        Return tok = 199
    End Function

    Private Function ParseComment() As Boolean
        While IsComment(Me.Token)
            Me.NextToken()
        End While
        Return True
    End Function

    ''' <summary>
    ''' All parse methods advance through this wrapper of the base NextToken, which is also where
    ''' the lexer procs, and so doLexInclude, run.
    ''' </summary>
    Private Function MoveNext() As Integer
        Return Me.NextToken()
    End Function

#Region "Text bis eof verarbeiten"
    ''' <summary>
    ''' Set while ReparseText runs, so a nested call, for example through OpenIncludes or an
    ''' eventOpenInclude handler, returns at once.
    ''' </summary>
    Dim rec As Boolean = False
    Private LastYPos As Integer = -1
    Private isModified As Boolean = False
    Private DOSourceStateChangedIstAktiv As Boolean = False

    ''' <summary>
    ''' Only with an editor attached and parsing enabled: resets the processor stack, turns on
    ''' include collection, clears old results, primes the first token, runs ParseUnit, rebuilds
    ''' IncludeStrukturListe and asks for the includes. With parsing disabled only the structure
    ''' list is rebuilt. The base reparse runs last, after the lists are current.
    ''' </summary>
    Public Overrides Sub ReparseText()
        If rec Then Exit Sub

        rec = True

        Try
            If Not pSyntaxedit Is Nothing Then
                If Not _DeklarationenNichtScannen Then
                    DefineProzessorStack.Clear()
                    ' The bottom entry names every known processor, so Prozessor_aktiv is True for
                    ' each of them outside any #If.
                    DefineProzessorStack.Push("T9 T10 T11 TR")
                    AddIncludes = True

                    Reset()

                    MoveNext()

                    ParseUnit()

                    AddIncludes = False


                    'der Definitionsbaum wird erweitert:
                    IncludeStrukturListe.Clear()

                    'Die aktuelle Definitionsliste
                    IncludeStrukturListe.Add(Struktur)

                    'Die System-Includes
                    IncludeStrukturListe.AddRange(Systemliste)

                    ' The processor passed is this parser's own, so OpenIncludes raises
                    ' eventOpenInclude without reparsing; the include name list starts empty on
                    ' every parse.
                    OpenIncludes(New List(Of String), IncludeStrukturListe, Prozessor)
                Else
                    IncludeStrukturListe.Clear()
                    IncludeStrukturListe.Add(Struktur)
                    IncludeStrukturListe.AddRange(Systemliste)
                End If
            End If
            MyBase.ReparseText()

        Finally
            rec = False
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The base reset rewinds the tokenizer; the include names and declaration structure are
    ''' dropped as well so a parse starts from nothing.
    ''' </summary>
    Public Overrides Sub Reset()
        MyBase.Reset()


        Me.ArrayListIncludes.Clear()
        Me.ResetSrukturInfo()
    End Sub

    ''' <summary>
    ''' Joins successive array sizes with "][": for "Dim a[10][20]" the size becomes "10" and then
    ''' "10][20".
    ''' </summary>
    Private Sub GroesseHinzufuegen(ByVal cs As ClassStruktur.ClassStrukturEintrag)
        If cs Is Nothing = False Then
            If cs.Groesse <> "" Then
                cs.Groesse &= "][" + TokenString
            Else
                cs.Groesse = TokenString
            End If
        End If
    End Sub


#Region "DimDeclaration"
    Enum eStrukturStep
        Namen
        Klammer
        Parameter
        Rueckgabewert
        Beenden
        KammerEckigAuf
        KammerEckigZu
        Typ
        Wert
        Dimension

        Prozessor
        ProzessorWert
        Gleichheitszeichen
        At
    End Enum
    ''' <summary>
    ''' Reads one Dim statement up to a colon or the line end. For "Dim a, b as Long" each name
    ''' becomes an entry, the comma being ignored, and the type word after "as" goes to every entry
    ''' of the statement; a second type word goes to Typ2, and a word after "AT" sets At on all of
    ''' them.
    ''' </summary>
    Public Function ParseDimDeclaration() As Boolean
        Dim EintragsPos As Drawing.Point

        EintragsPos = Me.CurrentPosition
        Dim EintragsListe As New List(Of ClassStruktur.ClassStrukturEintrag)

        Dim akt As ClassStruktur.ClassStrukturEintrag = Nothing
        Dim RecStep As eStrukturStep = eStrukturStep.Namen
        While Not Eof
            MoveNext()
            ' The statement ends at the line end; the first token of the next line stays current,
            ' so ParseUnit handles it without skipping it.
            If Me.CurrentPosition.Y <> EintragsPos.Y Then

                Return False
            End If

            Select Case CType(Me.Token, ADLexerToken)
                Case ADLexerToken.Symbol
                    If TokenString = ":" Then
                        Exit While
                    End If
                Case ADLexerToken.GlobaleVariable, ADLexerToken.Variable, ADLexerToken.NormalerText, ADLexerToken.DeklarationSub, ADLexerToken.DeklarationFunction


                    Select Case RecStep
                        Case eStrukturStep.Namen

                            akt = New ClassStruktur.ClassStrukturEintrag(TokenString, ClassStruktur.eStrukturEintragTyp.Dim, EintragsPos.Y + 1, False)
                            ' Inside a Sub or Function the Dim is local: listing it lets
                            ' ParseEndSubFunctionDeclaration give it the body's line range.
                            If ClStrukturEintrag Is Nothing = False Then
                                LokaleDimDefineListe.Add(akt)
                            End If
                            Struktur.Eintragen(akt)
                            EintragsListe.Add(akt)


                        Case eStrukturStep.Dimension
                            GroesseHinzufuegen(akt)
                            RecStep = eStrukturStep.KammerEckigZu
                    End Select


                Case ADLexerToken.Zahl, ADLexerToken.DeklarationDefines
                    Select Case RecStep
                        Case eStrukturStep.Dimension
                            GroesseHinzufuegen(akt)
                            RecStep = eStrukturStep.KammerEckigZu
                    End Select
                Case ADLexerToken.as
                    RecStep = eStrukturStep.Typ
                Case ADLexerToken.EckigeKlammer_Auf
                    RecStep = eStrukturStep.Dimension
                Case ADLexerToken.EckigeKlammer_Zu
                    ' After a closing bracket the state returns to Namen, so "a[10][20]" reaches
                    ' the second size and any following name starts a new entry.
                    RecStep = eStrukturStep.Namen

                ' A trailing comment containing <HIDE> hides every name declared on the line;
                ' without it their Hide is set back to False.
                Case ADLexerToken.[Rem]
                    Optionen_suchen(EintragsListe)
                Case ADLexerToken.ReserviertesWort
                    Select Case RecStep

                        Case eStrukturStep.Typ
                            If TokenString.ToUpper = "AT" Then
                                RecStep = eStrukturStep.At
                            Else
                                Dim i As ClassStruktur.ClassStrukturEintrag
                                For Each i In EintragsListe
                                    If Not i.Typ Is Nothing Then
                                        i.Typ2 = Me.TokenString
                                    Else
                                        i.Typ = TokenString

                                    End If
                                Next
                            End If
                        Case eStrukturStep.At
                            Dim i As ClassStruktur.ClassStrukturEintrag

                            For Each i In EintragsListe
                                i.At = TokenString
                            Next
                    End Select

            End Select
        End While
        Return False
    End Function

    ''' <summary>
    ''' Also forgets the Sub or Function being parsed, so later Dims are treated as global again.
    ''' </summary>
    Public Sub ResetSrukturInfo()

        Struktur.Clear()
        Struktur.isSystemInclude = False
        Struktur.SystemIncludeText = ""
        ClStrukturEintrag = Nothing

    End Sub


    Private REGION_Outline_von_X As Integer
    ''' <summary>
    ''' Line of the currently open REGION comment, or -1 when none is open.
    ''' </summary>
    Private REGION_Outline_von_Y As Integer = -1
    Dim REGION_Outline_Text As String
    ''' <summary>
    ''' A comment containing &lt;REGION&gt; after its first character opens a region captioned with
    ''' the whole line text; a later &lt;ENDREGION&gt; closes it into an outline from column 0 of
    ''' the start line to the end of the end line, captioned with that text plus " ...". A second
    ''' &lt;REGION&gt; before the end replaces the first start. Marker lines get indent 0.
    ''' </summary>
    Private Sub REGION_Outline_Suchen()

        If Me.TokenString.IndexOf("<REGION>") > 0 Then
            Me.REGION_Outline_von_Y = Me.CurrentPosition.Y
            REGION_Outline_von_X = 0
            REGION_Outline_Text = source.Substring(REGION_Outline_von_X)
            Me.Indent_Eintragen(Me.CurrentPosition.Y, 0, 0, cIndentpunkte.eTyp.Text)
        ElseIf Me.TokenString.IndexOf("<ENDREGION>") > 0 Then
            If REGION_Outline_von_Y > -1 Then
                Outlines.Add(New OutlineRange(New Point(REGION_Outline_von_X, REGION_Outline_von_Y), New Point(source.Length, Me.CurrentPosition.Y), 0, REGION_Outline_Text + " ..."))
                REGION_Outline_von_Y = -1
                Me.Indent_Eintragen(Me.CurrentPosition.Y, 0, 0, cIndentpunkte.eTyp.Text)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Only ever sets Hide to True; the marker must not be at index 0, which a comment's leading
    ''' apostrophe ensures. Property arguments passed ByRef are written back by Visual Basic, so
    ''' ClStrukturEintrag.Hide is updated.
    ''' </summary>
    Private Sub Optionen_suchen(ByRef Hide As Boolean)
        If Me.TokenString.IndexOf("<HIDE>") > 0 Then
            Hide = True
        End If
    End Sub
    ''' <summary>
    ''' Unlike the ByRef overload this one can clear the flag, since every entry receives the result
    ''' that starts as False.
    ''' </summary>
    Private Sub Optionen_suchen(ByVal ClStrukturEintraege As List(Of ClassStruktur.ClassStrukturEintrag))
        Dim e As ClassStruktur.ClassStrukturEintrag
        Dim Hide As Boolean = False
        Optionen_suchen(Hide)

        For Each e In ClStrukturEintraege
            e.Hide = Hide
        Next
    End Sub

#End Region

    ''' <summary>
    ''' One entry per open #If, each a space-separated list of processor names, or "" when the
    ''' condition was not a processor test; ReparseText pushes the bottom entry.
    ''' </summary>
    Private DefineProzessorStack As New Stack(Of String)
    ''' <summary>
    ''' This file's own declarations, always entry 0 of IncludeStrukturListe after a reparse.
    ''' </summary>
    Public Struktur As New ClassStruktur
    ''' <summary>
    ''' The Sub or Function whose body is being parsed; Nothing outside any body, which makes later
    ''' Dims global.
    ''' </summary>
    Private ClStrukturEintrag As ClassStruktur.ClassStrukturEintrag
    ''' <summary>
    ''' Include names collected by doLexInclude during ParseUnit and handed to eventOpenInclude by
    ''' OpenIncludes.
    ''' </summary>
    Public ArrayListIncludes As New List(Of String)
    ''' <summary>
    ''' ParseUnit switches this off inside #If branches that are inactive for Prozessor, so their
    ''' includes are not collected.
    ''' </summary>
    Private AddIncludes As Boolean = False

#Region "SubDeclaration"
    ''' <summary>
    ''' Reads the header line of a Sub. For "Sub Foo(x, y[])" the name registers the entry and
    ''' starts a new local scope, "(" enters parameter mode, each comma or the closing ")" turns the
    ''' collected text into a parameter, and square brackets mark the parameter as an array. The
    ''' declaration line is stored 0-based in VonZeile and BisZeile and 1-based in the constructor.
    ''' </summary>
    Public Function ParseSubDeclaration() As Boolean
        Dim EintragsPos As Drawing.Point = Me.CurrentPosition
        Dim RecStep As eStrukturStep
        Dim ParameterString As String = ""
        Dim isArray As Boolean = False

        ClStrukturEintrag = New ClassStruktur.ClassStrukturEintrag("", ClassStruktur.eStrukturEintragTyp.Sub, EintragsPos.Y + 1, False)
        RecStep = eStrukturStep.Namen
        While Not Eof
            MoveNext()
            If Me.CurrentPosition.Y <> EintragsPos.Y Then

                Return False
            End If
            ' In parameter mode words are collected and commas and brackets are consumed here;
            ' only the closing ")" falls through to the general handling below.
            If RecStep = eStrukturStep.Parameter Then
                Select Case CType(Me.Token, ADLexerToken)
                    Case ADLexerToken.Function, ADLexerToken.Variable, ADLexerToken.NormalerText
                        ParameterString &= Me.TokenString
                        Continue While
                    Case ADLexerToken.EckigeKlammer_Auf, ADLexerToken.EckigeKlammer_Zu
                        isArray = True
                        Continue While

                    Case ADLexerToken.Symbol
                        If TokenString = "," And ParameterString <> "" Then

                            Me.ClStrukturEintrag.Parameter_eintragen(Me.ParameterAlsDimEintragen(ParameterString, Me.CurrentPosition.Y + 1, isArray))
                            ParameterString = ""
                            isArray = False

                        End If
                        Continue While

                    Case ADLexerToken.RundeKlammer_Zu
                        Me.ClStrukturEintrag.Parameter_eintragen(Me.ParameterAlsDimEintragen(ParameterString, Me.CurrentPosition.Y + 1, isArray))
                        ParameterString = ""
                        isArray = False
                        RecStep = eStrukturStep.Beenden
                End Select
            End If

            Select Case CType(Me.Token, ADLexerToken)
                Case ADLexerToken.Function, ADLexerToken.Variable, ADLexerToken.NormalerText
                    Select Case RecStep
                        Case eStrukturStep.Namen
                            Me.ClStrukturEintrag.Name = TokenString
                            Me.ClStrukturEintrag.VonZeile = EintragsPos.Y
                            Me.ClStrukturEintrag.BisZeile = EintragsPos.Y
                            RecStep = eStrukturStep.Klammer
                            Me.Struktur.Eintragen(ClStrukturEintrag)
                            ' A new Sub starts a new local scope, so locals of an unclosed
                            ' previous body no longer get its range.
                            LokaleDimDefineListe.Clear()
                    End Select

                Case ADLexerToken.RundeKlammer_Auf
                    RecStep = eStrukturStep.Parameter
                Case ADLexerToken.RundeKlammer_Zu

                    RecStep = eStrukturStep.Beenden
                Case ADLexerToken.[Rem]

                    Optionen_suchen(Me.ClStrukturEintrag.Hide)
            End Select
        End While

        Return False
    End Function

#End Region
#Region "LibSubDeclaration"
    ' Das schon ohne level gescant wird 
    Public Function ParseLibSubDeclaration() As Boolean
        Dim EintragsPos As Drawing.Point = Me.CurrentPosition
        Dim RecStep As eStrukturStep
        Dim ParameterString As String = ""
        Dim isArray As Boolean = False

        ClStrukturEintrag = New ClassStruktur.ClassStrukturEintrag("", ClassStruktur.eStrukturEintragTyp.Sub, EintragsPos.Y + 1, True)
        RecStep = eStrukturStep.Namen
        While Not Me.Eof
            MoveNext()
            If Me.CurrentPosition.Y <> EintragsPos.Y Then

                Return False
            End If
            If RecStep = eStrukturStep.Parameter Then
                Select Case CType(Me.Token, ADLexerToken)
                    ' A closing ")" adds the last parameter if its text is not blank and falls
                    ' through to the general Select, which ends parameter mode.
                    Case ADLexerToken.RundeKlammer_Zu : ParameterString = ParameterString.Trim
                        If ParameterString <> "" Then

                            ClStrukturEintrag.Parameter_eintragen(LibParameterAlsDimEintragen(ParameterString, CurrentPosition.Y + 1, isArray))
                            isArray = False
                        End If
                    Case ADLexerToken.Symbol
                        If TokenString = "," Then
                            ParameterString = ParameterString.Trim
                            If ParameterString <> "" Then

                                ClStrukturEintrag.Parameter_eintragen(LibParameterAlsDimEintragen(ParameterString, CurrentPosition.Y + 1, isArray))
                                isArray = False
                            End If
                            ParameterString = ""
                            Continue While

                        End If
                    Case ADLexerToken.EckigeKlammer_Auf, ADLexerToken.EckigeKlammer_Zu
                        isArray = True
                    Case Else
                        ParameterString &= Me.TokenString
                        Continue While
                End Select
            End If

            Select Case CType(Me.Token, ADLexerToken)
                Case ADLexerToken.Function, ADLexerToken.Variable, ADLexerToken.NormalerText, ADLexerToken.DeklarationFunction
                    Select Case RecStep
                        Case eStrukturStep.Namen
                            Me.ClStrukturEintrag.Name = TokenString
                            Me.ClStrukturEintrag.VonZeile = EintragsPos.Y
                            Me.ClStrukturEintrag.BisZeile = EintragsPos.Y
                            RecStep = eStrukturStep.Klammer
                            Me.Struktur.Eintragen(ClStrukturEintrag)
                            LokaleDimDefineListe.Clear()
                    End Select

                Case ADLexerToken.RundeKlammer_Auf
                    RecStep = eStrukturStep.Parameter
                    ParameterString = ""
                Case ADLexerToken.RundeKlammer_Zu
                    RecStep = eStrukturStep.Beenden
                Case ADLexerToken.[Rem]

                    Optionen_suchen(Me.ClStrukturEintrag.Hide)
            End Select
        End While

        Return False
    End Function
#End Region
#Region "EndSubFunctionDeclaration"
    REM Wenn eine Funktion oder Sub mit Endsub oder Endfunction abgeschlossen wird.
    Public Function ParseEndSubFunctionDeclaration() As Boolean
        Dim Antwort As String
        If ClStrukturEintrag Is Nothing = False Then

            Me.ClStrukturEintrag.BisZeile = Me.CurrentPosition.Y


            If Me.ClStrukturEintrag.VonZeile <> Me.ClStrukturEintrag.BisZeile Then

                Try
                    Antwort = Me.Strings(Me.ClStrukturEintrag.VonZeile)
                    If Me.ClStrukturEintrag.VonZeile >= 0 Then

                        Outlines.Add(New OutlineRange(New Point(Antwort.Length, Me.ClStrukturEintrag.VonZeile), New Point(source.Length, Me.ClStrukturEintrag.BisZeile), 0, "..."))
                    End If
                Catch ex As Exception
                End Try


                For Each i As ClassStruktur.ClassStrukturEintrag In LokaleDimDefineListe
                    i.VonZeile = ClStrukturEintrag.VonZeile
                    i.BisZeile = Me.ClStrukturEintrag.BisZeile
                Next
                LokaleDimDefineListe.Clear()
            End If

        End If
        ClStrukturEintrag = Nothing
        MoveNext()
        Return True
    End Function
#End Region
#Region "FunctionDeclaration"
    ''' <summary>
    ''' Like ParseSubDeclaration, but after ")" the next name, variable, plain word or reserved word
    ''' is taken as the return type; in "Function F(a) as Long" the "as" token is passed over and
    ''' "Long" becomes RueckgabeTyp.
    ''' </summary>
    Public Function ParseFunctionDeclaration() As Boolean
        Dim EintragsPos As Drawing.Point = Me.CurrentPosition
        Dim RecStep As eStrukturStep
        Dim ParameterString As String = ""
        Dim isArray As Boolean = False
        ClStrukturEintrag = New ClassStruktur.ClassStrukturEintrag("", ClassStruktur.eStrukturEintragTyp.Function, EintragsPos.Y + 1, False)
        RecStep = eStrukturStep.Namen
        While Not Eof
            MoveNext()
            If Me.CurrentPosition.Y <> EintragsPos.Y Then

                Return False
            End If
            If RecStep = eStrukturStep.Parameter Then
                Select Case CType(Me.Token, ADLexerToken)
                    Case ADLexerToken.Function, ADLexerToken.Variable, ADLexerToken.NormalerText
                        ParameterString &= Me.TokenString
                        Continue While
                    Case ADLexerToken.EckigeKlammer_Auf, ADLexerToken.EckigeKlammer_Zu
                        isArray = True
                        Continue While

                    Case ADLexerToken.Symbol
                        If TokenString = "," And ParameterString <> "" Then

                            Me.ClStrukturEintrag.Parameter_eintragen(Me.ParameterAlsDimEintragen(ParameterString, Me.CurrentPosition.Y + 1, isArray))
                            ParameterString = ""
                            isArray = False

                        End If
                        Continue While

                    Case ADLexerToken.RundeKlammer_Zu
                        Me.ClStrukturEintrag.Parameter_eintragen(Me.ParameterAlsDimEintragen(ParameterString, Me.CurrentPosition.Y + 1, isArray))
                        ParameterString = ""
                        isArray = False
                        RecStep = eStrukturStep.Beenden
                End Select
            End If

            Select Case CType(Me.Token, ADLexerToken)
                Case ADLexerToken.Sub, ADLexerToken.Variable, ADLexerToken.NormalerText


                    Select Case RecStep
                        Case eStrukturStep.Namen
                            Me.ClStrukturEintrag.Name = TokenString
                            Me.ClStrukturEintrag.VonZeile = EintragsPos.Y
                            Me.ClStrukturEintrag.BisZeile = EintragsPos.Y
                            RecStep = eStrukturStep.Klammer
                            Me.Struktur.Eintragen(ClStrukturEintrag)
                            LokaleDimDefineListe.Clear()
                        Case eStrukturStep.Rueckgabewert
                            Me.ClStrukturEintrag.RueckgabeTyp = TokenString
                            RecStep = eStrukturStep.Beenden
                    End Select
                Case ADLexerToken.RundeKlammer_Auf
                    RecStep = eStrukturStep.Parameter
                Case ADLexerToken.RundeKlammer_Zu
                    RecStep = eStrukturStep.Rueckgabewert
                Case ADLexerToken.ReserviertesWort

                    If RecStep = eStrukturStep.Rueckgabewert Then
                        Me.ClStrukturEintrag.RueckgabeTyp = TokenString
                        RecStep = eStrukturStep.Beenden

                    End If
                Case ADLexerToken.[Rem]

                    Optionen_suchen(Me.ClStrukturEintrag.Hide)
            End Select
        End While

        Return False
    End Function
#End Region
    ' Liste aller lokal deklarierten Variblen, DEFINES ... werden hier eingetragen und mit der Nummer der Zeile versehen
    ' in welchem dann  das End_Sub oder End_Funktion abgebrochen wird, bzw das nächste sub anfängt
    Private LokaleDimDefineListe As List(Of ClassStruktur.ClassStrukturEintrag) = New List(Of ClassStruktur.ClassStrukturEintrag)

    ''' <summary>
    ''' Parameters are stored as local Dim entries with empty type fields, so they are found like
    ''' variables and share the body's line range once the body is closed.
    ''' </summary>
    Private Function ParameterAlsDimEintragen(ByVal Text As String, ByVal Zeilennummer As Integer, Optional ByVal array As Boolean = False) As ClassStruktur.ClassStrukturEintrag
        Dim Eintrag As ClassStruktur.ClassStrukturEintrag


        Eintrag = New ClassStruktur.ClassStrukturEintrag(Text, ClassStruktur.eStrukturEintragTyp.Dim, Zeilennummer, False)
        Eintrag.Typ = ""
        Eintrag.Typ2 = ""
        Eintrag.At = ""
        Eintrag.Array = array
        Eintrag.isParameter = True
        LokaleDimDefineListe.Add(Eintrag)
        Struktur.Eintragen(Eintrag)

        Return Eintrag

    End Function

#Region "LibFunctionDeclaration"
    ''' <summary>
    ''' Splits the parameter text at spaces into at most four parts and needs all four: part 1 is
    ''' the name, part 3 the type and part 0 goes to Typ2. For "a b c d e" the parts are "a", "b",
    ''' "c" and "d e". With fewer parts it returns Nothing; in a structure flagged istLibInfo the
    ''' entry is returned but not registered.
    ''' </summary>
    Private Function LibParameterAlsDimEintragen(ByVal Text As String, ByVal Zeilennummer As Integer, Optional ByVal array As Boolean = False) As ClassStruktur.ClassStrukturEintrag
        Dim Eintrag As ClassStruktur.ClassStrukturEintrag
        '@ PARDIM,DWord,ED,1,3
        '0     1  234  12
        REM im array gibt es nur den namen, typ und typ2
        Dim Sp() As String = Text.Split(" ".ToCharArray, 4)

        If Sp.GetLength(0) >= 4 Then
            Eintrag = New ClassStruktur.ClassStrukturEintrag(Sp(1), ClassStruktur.eStrukturEintragTyp.Dim, Zeilennummer, False)
            Eintrag.Typ = Sp(3)
            Eintrag.Typ2 = Sp(0)
            Eintrag.Array = array
            Eintrag.isParameter = True
            If Struktur.istLibInfo = False Then
                LokaleDimDefineListe.Add(Eintrag)
                Struktur.Eintragen(Eintrag)
            End If
            Return Eintrag
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' The library counterpart of ParseFunctionDeclaration: parameters are split like in
    ''' ParseLibSubDeclaration, and a reserved word after ")" sets the return type.
    ''' </summary>
    Public Function ParseLibFunctionDeclaration() As Boolean
        Dim EintragsPos As Drawing.Point = Me.CurrentPosition
        Dim RecStep As eStrukturStep
        Dim ParameterString As String = ""
        Dim isArray As Boolean = False
        ClStrukturEintrag = New ClassStruktur.ClassStrukturEintrag("", ClassStruktur.eStrukturEintragTyp.Function, EintragsPos.Y + 1, True)
        RecStep = eStrukturStep.Namen
        While Not Eof
            MoveNext()
            If Me.CurrentPosition.Y <> EintragsPos.Y Then

                Return False
            End If
            If RecStep = eStrukturStep.Parameter Then
                Select Case CType(Me.Token, ADLexerToken)

                    Case ADLexerToken.RundeKlammer_Zu
                        ParameterString = ParameterString.Trim
                        If ParameterString <> "" Then

                            ClStrukturEintrag.Parameter_eintragen(LibParameterAlsDimEintragen(ParameterString, CurrentPosition.Y + 1, isArray))
                            isArray = False

                        End If


                    Case ADLexerToken.Symbol
                        If TokenString = "," Then
                            ParameterString = ParameterString.Trim
                            If ParameterString <> "" Then
                                ClStrukturEintrag.Parameter_eintragen(LibParameterAlsDimEintragen(ParameterString, CurrentPosition.Y + 1, isArray))
                                isArray = False
                            End If
                            ParameterString = ""
                            Continue While

                        End If

                    Case ADLexerToken.EckigeKlammer_Auf, ADLexerToken.EckigeKlammer_Zu
                        isArray = True
                    Case Else
                        ParameterString &= Me.TokenString
                        Continue While
                End Select
            End If

            Select Case CType(Me.Token, ADLexerToken)
                Case ADLexerToken.Sub, ADLexerToken.Variable, ADLexerToken.NormalerText


                    Select Case RecStep
                        Case eStrukturStep.Namen
                            Me.ClStrukturEintrag.Name = TokenString
                            Me.ClStrukturEintrag.VonZeile = EintragsPos.Y
                            Me.ClStrukturEintrag.BisZeile = EintragsPos.Y
                            RecStep = eStrukturStep.Klammer
                            Me.Struktur.Eintragen(ClStrukturEintrag)
                            LokaleDimDefineListe.Clear()
                    End Select
                Case ADLexerToken.RundeKlammer_Auf
                    RecStep = eStrukturStep.Parameter
                    ParameterString = ""
                Case ADLexerToken.RundeKlammer_Zu
                    RecStep = eStrukturStep.Rueckgabewert
                Case ADLexerToken.ReserviertesWort

                    If RecStep = eStrukturStep.Rueckgabewert Then
                        Me.ClStrukturEintrag.RueckgabeTyp = TokenString
                        RecStep = eStrukturStep.Beenden

                    End If
                Case ADLexerToken.[Rem]

                    Optionen_suchen(Me.ClStrukturEintrag.Hide)
            End Select
        End While
        Return False
    End Function

#End Region

#Region "DefineDeklaration"

    ''' <summary>
    ''' Reads "#define NAME value": the first name-like token creates the entry, and every later
    ''' token on the line, spaces included, is appended to the value. A colon ends it, and a comment
    ''' applies &lt;HIDE&gt; and skips the rest of the line. The Finally stores the trimmed value on
    ''' every exit, so "#define MAX 10 + 2" gets "10 + 2".
    ''' </summary>
    Public Function ParseDefineDeclaration() As Boolean
        Dim ZielStruktur As ClassStruktur.ClassStrukturEintrag = Nothing
        Dim EintragsPos As Drawing.Point = Me.CurrentPosition
        Dim RecStep As eStrukturStep
        Dim Wert As String = ""

        RecStep = eStrukturStep.Namen
        Try
            While Not Eof
                MoveNext()
                If Me.CurrentPosition.Y <> EintragsPos.Y Then

                    Return False
                End If

                Select Case CType(Me.Token, ADLexerToken)
                    Case ADLexerToken.Symbol
                        If TokenString = ":" Then

                            Return False
                        End If
                    Case ADLexerToken.Variable, ADLexerToken.NormalerText, ADLexerToken.DeklarationSub, ADLexerToken.DeklarationFunction, ADLexerToken.DeklarationDefines
                        If RecStep = eStrukturStep.Namen Then
                            ZielStruktur = New ClassStruktur.ClassStrukturEintrag(TokenString, ClassStruktur.eStrukturEintragTyp.Define, EintragsPos.Y + 1, False)
                            Struktur.Eintragen(ZielStruktur)
                            RecStep = eStrukturStep.Wert
                            Continue While
                        End If
                    Case ADLexerToken.[Rem]
                        If Not ZielStruktur Is Nothing Then
                            Optionen_suchen(ZielStruktur.Hide)
                        End If

                        While Not Eof
                            MoveNext()
                            If Me.CurrentPosition.Y <> EintragsPos.Y Then

                                Return False

                            End If
                        End While
                End Select
                Wert &= TokenString
            End While
        Finally
            If Not ZielStruktur Is Nothing Then
                ZielStruktur.Wert = Wert.Trim

            End If
        End Try
        Return False

    End Function
#End Region

#Region "Include Deklaration"
    ''' <summary>
    ''' Only skips to the next line; the file name itself is collected by the lexer through
    ''' doLexInclude.
    ''' </summary>
    Public Function ParseIncludeDeclaration() As Boolean
        Dim EintragsPos As Drawing.Point = Me.CurrentPosition


        While Not Me.Eof
            MoveNext()
            If Me.CurrentPosition.Y <> EintragsPos.Y Then

                Return False
            End If
        End While
        Return False
    End Function
#End Region
    ''' <summary>
    ''' Pushes one stack entry for a "#If Prozessor = X" line, also spelt Processor, in any case:
    ''' ADSP gives "T9 T10", T2, T4, T5 and T8 give "TR", T9, T10 and T11 give themselves, and an
    ''' unknown name gives "". A first reserved word other than those two spellings, or a symbol
    ''' other than "=", pushes "". A line that ends before one of these decisions pushes nothing.
    ''' </summary>
    Public Function ParseCompilerDirectiveIf() As Boolean
        Dim EintragsPos As Drawing.Point = Me.CurrentPosition
        Dim RecStep As eStrukturStep
        RecStep = eStrukturStep.Prozessor
        While Not Eof

            MoveNext()
            If Me.CurrentPosition.Y <> EintragsPos.Y Then

                Return False
            End If
            If RecStep = eStrukturStep.Beenden Then
            Else
                Dim text As String
                Select Case CType(Me.Token, ADLexerToken)
                    Case ADLexerToken.ReserviertesWort

                        If RecStep = eStrukturStep.Prozessor Then
                            If Me.TokenString.ToLower <> "Prozessor".ToLower And Me.TokenString.ToLower <> "Processor".ToLower Then
                                DefineProzessorStack.Push("")
                                RecStep = eStrukturStep.Beenden
                            Else
                                RecStep = eStrukturStep.Gleichheitszeichen
                            End If
                        End If

                    Case ADLexerToken.Symbol
                        If TokenString = "=" Then
                            RecStep = eStrukturStep.ProzessorWert
                            Continue While

                        Else
                            RecStep = eStrukturStep.Beenden
                            DefineProzessorStack.Push("")
                        End If
                End Select
                ' Blank tokens after "=" are passed over, so the first non-blank token is taken as
                ' the processor name.
                If RecStep = eStrukturStep.ProzessorWert Then
                    If Me.TokenString.Trim <> "" Then
                        text = ""
                        Dim prozessorName As String = Me.TokenString.ToUpper
                        Select Case prozessorName
                            Case "ADSP" : text = "T9 T10"
                            Case "T2", "T4", "T5", "T8"
                                text = "TR"
                            Case "T9", "T10", "T11"
                                text = Me.TokenString.ToUpper
                        End Select
                        DefineProzessorStack.Push(text)
                        RecStep = eStrukturStep.Beenden
                    End If
                End If

            End If
        End While
        Return False
    End Function

    ''' <summary>
    ''' Replaces the top entry with the other processors of the set TR, T9, T10, T11: "T9 T10"
    ''' becomes "TR T11". An empty stack, an empty entry or any other text is left as it is. The
    ''' rest of the line is then skipped.
    ''' </summary>
    Public Function ParseCompilerDirectiveElse() As Boolean
        Dim EintragsPos As Drawing.Point = Me.CurrentPosition
        Dim Prozessoren As String = ""
        Dim NeueProzessoren As String = ""

        If Not DefineProzessorStack.Count = 0 Then Prozessoren = DefineProzessorStack.Peek
        Select Case Prozessoren

            Case "TR"
                NeueProzessoren = "T9 T10 T11"

            Case "T9"
                NeueProzessoren = "TR T10 T11"
            Case "T10"
                NeueProzessoren = "TR T9 T11"
            Case "T9 T10"
                NeueProzessoren = "TR T11"

            Case "T11"
                NeueProzessoren = "TR T9 T10"

        End Select
        If NeueProzessoren <> "" Then
            DefineProzessorStack.Pop()
            DefineProzessorStack.Push(NeueProzessoren)

        End If

        While Not Eof
            If Me.CurrentPosition.Y <> EintragsPos.Y Then

                Return False
            End If
            MoveNext()
        End While
        Return False

    End Function

    ''' <summary>
    ''' Pops the innermost entry, if any, and skips the rest of the line.
    ''' </summary>
    Public Function ParseCompilerDirectiveEndif() As Boolean
        Dim EintragsPos As Drawing.Point = Me.CurrentPosition
        Dim Prozessoren As String = ""
        Dim s As String = ""

        If Not DefineProzessorStack.Count = 0 Then Prozessoren = DefineProzessorStack.Pop()


        While Not Me.Eof
            If Me.CurrentPosition.Y <> EintragsPos.Y Then

                Return False
            End If
            MoveNext()
        End While
        Return False
    End Function

    ''' <summary>
    ''' "TiCo" always counts as active. Otherwise every non-empty stack entry must contain the name:
    ''' with the base entry and "T9 T10" on the stack, "T10" is active and "TR" is not. Empty
    ''' entries from non-processor #If lines do not restrict anything.
    ''' </summary>
    Private Function Prozessor_aktiv(ByVal Pr As String) As Boolean
        If Pr = "TiCo" Then Return True
        Dim DefinedProzessoren() As String = DefineProzessorStack.ToArray
        If DefinedProzessoren Is Nothing Then Return False
        Dim ndx As Integer
        Dim s As String

        For ndx = DefinedProzessoren.GetLength(0) - 1 To 0 Step -1
            s = DefinedProzessoren(ndx)
            If s <> "" Then
                If s.IndexOf(Pr) < 0 Then Return False
            End If
        Next

        Return True
    End Function


    ''' <summary>
    ''' Stack.ToArray lists the top first, so this returns the innermost non-empty processor entry.
    ''' </summary>
    Private Function aktiver_Prozessor() As String
        Dim Prozessor() As String = DefineProzessorStack.ToArray
        If Prozessor Is Nothing Then Return ""

        For Each akt_Prozessor As String In Prozessor
            If akt_Prozessor <> "" Then Return akt_Prozessor
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Writes the indent record for line Y and updates the running Indent. Move is False when the
    ''' caller has already advanced past the keyword. The Finally skips any tokens left on line Y,
    ''' so ParseUnit always resumes at the next line.
    ''' </summary>
    Private Sub ParseIndent(ByVal Typ As eParseIndent, ByRef Indent As Integer, ByVal Y As Integer, Optional ByVal Move As Boolean = True)

        Dim Indent2 As Integer = 0

        Try
            If Move Then Me.MoveNext()
            Select Case Typ
                Case eParseIndent.If


                    While Not Me.Eof
                        If Me.CurrentPosition.Y <> Y Then Exit Sub 'Falls der aktuelle Scanner auf der nächsten Zeile ist,
                        ' wird er auf <If> zurückgesetzt

                        Select Case Me.Token
                            Case ADLexerToken.ReserviertesWort
                                ' Only a block If opens a level, meaning THEN followed by nothing
                                ' but spaces or comments: "If x Then y = 1" exits before
                                ' recording, so the line keeps the Text record and the indent does
                                ' not change.
                                If Me.TokenString.ToUpper = "THEN" Then


                                    While Not Eof
                                        MoveNext()
                                        If Eof Then Exit While
                                        If Me.CurrentPosition.Y <> Y Then Exit While
                                        If Me.Token <> ADLexerToken.Leerzeichen Then
                                            If Me.Token <> ADLexerToken.[Rem] Then Exit Sub

                                        End If
                                    End While


                                    Indent_Eintragen(Y, Indent, Indent + 1, cIndentpunkte.eTyp.If)

                                    Indent += 1

                                    Exit Sub
                                End If

                        End Select
                        MoveNext()
                    End While
                Case eParseIndent.asm
                    Me.Indent_Eintragen(Y, Indent, Indent + 1, cIndentpunkte.eTyp.asm)

                    Indent += 1

                Case eParseIndent.endasm
                    Indent -= 1
                    Indent_Eintragen(Y, Indent, Indent, cIndentpunkte.eTyp.endasm)
                Case eParseIndent.Else
                    ' Else is shown one level out but leaves the running indent unchanged, so it
                    ' shares the Level of its If, which CodeBlock relies on.
                    Indent_Eintragen(Y, Indent - 1, Indent, cIndentpunkte.eTyp.else)

                Case eParseIndent.Endif
                    Indent -= 1
                    Indent_Eintragen(Y, Indent, Indent, cIndentpunkte.eTyp.endif)

                ' Select opens two levels: at indent 1 the Select has Level 1, each Case Level 2
                ' and the case bodies indent 3; Endselect subtracts 2 again.
                Case eParseIndent.Select
                    Indent_Eintragen(Y, Indent, Indent + 2, cIndentpunkte.eTyp.selectcase)
                    Indent += 2
                Case eParseIndent.Case
                    Indent_Eintragen(Y, Indent - 1, Indent, cIndentpunkte.eTyp.case)

                Case eParseIndent.Endselect
                    Indent -= 2
                    Indent_Eintragen(Y, Indent, Indent, cIndentpunkte.eTyp.endselect)

                Case eParseIndent.For
                    Indent_Eintragen(Y, Indent, Indent + 1, cIndentpunkte.eTyp.for)

                    Indent += 1

                Case eParseIndent.Next
                    Indent -= 1
                    Indent_Eintragen(Y, Indent, Indent, cIndentpunkte.eTyp.next)

                Case eParseIndent.Do
                    Indent_Eintragen(Y, Indent, Indent + 1, cIndentpunkte.eTyp.do)
                    Indent += 1
                Case eParseIndent.Until
                    Indent -= 1
                    Indent_Eintragen(Y, Indent, Indent, cIndentpunkte.eTyp.until)

                Case eParseIndent.Abschnitte
                    If IndentInitEventFinish Then
                        Indent = 1
                        Indent_Eintragen(Y, 0, Indent, cIndentpunkte.eTyp.Text)
                    Else
                        Me.Indent_Eintragen(Y, 0, 0, cIndentpunkte.eTyp.Text)
                    End If

                Case eParseIndent.Sub
                    ' Sub and Function headers reset the indent to absolute values, so an
                    ' unbalanced block in an earlier body does not carry over.
                    Indent_Eintragen(Y, 0, 1, cIndentpunkte.eTyp.sub)
                    Indent = 1

                Case eParseIndent.Endsub
                    Indent = 0
                    Indent_Eintragen(Y, Indent, Indent, cIndentpunkte.eTyp.endsub)

                Case eParseIndent.Function
                    Indent_Eintragen(Y, 0, 1, cIndentpunkte.eTyp.function)
                    Indent = 1

                Case eParseIndent.Endfunction
                    Indent = 0
                    Indent_Eintragen(Y, Indent, Indent, cIndentpunkte.eTyp.endfunction)

            End Select

        Finally
            While Not Me.Eof
                If Me.CurrentPosition.Y <> Y Then Exit While
                MoveNext()
            End While
        End Try
    End Sub


#Region "Unit parsen"
    ''' <summary>
    ''' Walks the whole token stream once. Each new line first gets a Text record at the current
    ''' indent, which keyword handlers may overwrite; the token then selects a declaration parser,
    ''' an indent handler or a plain MoveNext. Between asm and endasm every token is skipped.
    ''' </summary>
    Private Function ParseUnit() As Boolean

        REGION_Outline_von_Y = -1
        Outlines.Clear()
        Dim Zeilenanzahl As Integer = Me.Strings.Count
        Dim Indent As Integer = 0
        Dim asmmode As Boolean = False
        Dim LastY As Integer = -1
        ' Sized to the current line count, so every line index the parse can reach has a slot; an
        ' empty text gives an empty array.
        ReDim Indents(Zeilenanzahl - 1)

        ' Declarations count for the processor until a compiler directive says otherwise.
        ClassStruktur.ClassStrukturEintrag.SharedFuerDiesenProzessor = True
        AddIncludes = True

        Dim ok As Boolean = True

        If Token = ADLexerToken.[Rem] Then
            ' A file whose first token is a comment starting with this marker is flagged as a
            ' system include; SucheIdentifier then colours its subs and functions as external
            ' keywords.
            If Me.TokenString.IndexOf("'ADBASIC-SYSTEM-FILE") = 0 Then
                Struktur.isSystemInclude = True
                Struktur.SystemIncludeText = Me.TokenString
            End If
        End If


        While Not Eof
            If LastY <> Me.CurrentPosition.Y Then


                LastY = Me.CurrentPosition.Y
                Me.Indent_Eintragen(LastY, Indent, Indent, cIndentpunkte.eTyp.Text)

            End If

            ' Inside an asm block only endasm is acted on; all other tokens are skipped.
            If asmmode And Token <> ADLexerToken.endasm Then
                MoveNext()
            Else
                Select Case Token


                    Case ADLexerToken.asm
                        ParseIndent(eParseIndent.asm, Indent, LastY, False)
                        asmmode = True

                    Case ADLexerToken.endasm
                        ParseIndent(eParseIndent.endasm, Indent, LastY, False)
                        asmmode = False


                    Case ADLexerToken.Dim
                        ParseDimDeclaration()

                    Case ADLexerToken.Lib_Sub
                        ParseLibSubDeclaration()
                        ParseIndent(eParseIndent.Sub, Indent, LastY, False)

                    Case ADLexerToken.Sub
                        ParseSubDeclaration()
                        ParseIndent(eParseIndent.Sub, Indent, LastY, False)

                    Case ADLexerToken.Endsub, ADLexerToken.Lib_Endsub
                        ParseEndSubFunctionDeclaration()
                        ParseIndent(eParseIndent.Endsub, Indent, LastY, False)

                    Case ADLexerToken.Endfunction, ADLexerToken.Lib_Endfunction
                        ParseEndSubFunctionDeclaration()
                        ParseIndent(eParseIndent.Endfunction, Indent, LastY, False)

                    Case ADLexerToken.Function
                        ParseFunctionDeclaration()
                        ParseIndent(eParseIndent.Function, Indent, LastY, False)
                    Case ADLexerToken.Lib_Function
                        ParseLibFunctionDeclaration()

                        ParseIndent(eParseIndent.Function, Indent, LastY, False)
                    Case ADLexerToken.define
                        ParseDefineDeclaration()
                    Case ADLexerToken.include

                        ParseIncludeDeclaration()
                    Case ADLexerToken.CompilerDirektive

                        Select Case Me.TokenString.ToUpper
                            Case "#IF"
                                ParseCompilerDirectiveIf()
                                ' Directive lines are always placed at indent 0, whatever the
                                ' surrounding block depth.
                                Me.Indent_Eintragen(LastY, 0, 0, cIndentpunkte.eTyp.Text)

                            Case "#ELSE"
                                ParseCompilerDirectiveElse()
                                Me.Indent_Eintragen(LastY, 0, 0, cIndentpunkte.eTyp.Text)

                            Case "#ENDIF"
                                ParseCompilerDirectiveEndif()
                                Me.Indent_Eintragen(LastY, 0, 0, cIndentpunkte.eTyp.Text)
                            Case Else
                                MoveNext()

                        End Select
                        ' After every directive, whether this parser's processor is active is
                        ' recomputed from the stack, stored in the shared ClassStrukturEintrag
                        ' flag, and used to switch include collection.
                        ClassStruktur.ClassStrukturEintrag.SharedFuerDiesenProzessor = Prozessor_aktiv(Prozessor)

                        AddIncludes = ClassStruktur.ClassStrukturEintrag.SharedFuerDiesenProzessor
                    Case ADLexerToken.If

                        ParseIndent(eParseIndent.If, Indent, LastY)
                    Case ADLexerToken.Else
                        ParseIndent(eParseIndent.Else, Indent, LastY)


                    Case ADLexerToken.Endif
                        ParseIndent(eParseIndent.Endif, Indent, LastY)

                    Case ADLexerToken.Selectcase
                        ParseIndent(eParseIndent.Select, Indent, LastY)

                    Case ADLexerToken.Case, ADLexerToken.CCase, ADLexerToken.CaseElse
                        ParseIndent(eParseIndent.Case, Indent, LastY)
                        'Während select-case
                    Case ADLexerToken.Endselect
                        ParseIndent(eParseIndent.Endselect, Indent, LastY)

                    Case ADLexerToken.For
                        ParseIndent(eParseIndent.For, Indent, LastY)
                    Case ADLexerToken.Next

                        ParseIndent(eParseIndent.Next, Indent, LastY)
                    Case ADLexerToken.Do

                        ParseIndent(eParseIndent.Do, Indent, LastY)
                    Case ADLexerToken.Until
                        ParseIndent(eParseIndent.Until, Indent, LastY)

                    Case ADLexerToken.ReserviertesWort
                        MoveNext()
                    Case ADLexerToken.ADbasicAbschnitt
                        ParseIndent(eParseIndent.Abschnitte, Indent, LastY)
                    Case ADLexerToken.[Rem]


                        ' REGION markers are looked for only inside comment tokens.
                        REGION_Outline_Suchen()

                        MoveNext()


                    Case Else
                        MoveNext()
                End Select 'Select Case Token
            End If
        End While

        Return ok
    End Function
#End Region
#Region "ParParFFars"
    ''' <summary>
    ''' A separate pass over the tokens that marks which numbered global variables appear.
    ''' MyBase.Reset is called rather than Reset, so the declaration structure and include names are
    ''' kept. Table values up to 100 set Par at that index, values from 101 to 200 set FPar at the
    ''' value minus 100, so 105 sets FPar(5); both arrays need at least 101 elements.
    ''' </summary>
    Public Sub ParseParFPars(ByRef Par() As Boolean, ByRef FPar() As Boolean)
        MyBase.Reset()

        Dim akt As Integer

        While Not Eof
            If Me.Token = ADLexerToken.GlobaleVariable Then
                If ParseTico Then

                    classHTGlobaleVariablenTiCo.inTable(TokenString, akt)
                Else
                    classHTGlobaleVariablen.inTable(TokenString, akt)
                End If
                If akt <= 100 Then
                    Par(akt) = True
                Else
                    If akt <= 200 Then FPar(akt - 100) = True
                End If
            End If
            MoveNext()
        End While
    End Sub
#End Region

    ''' <summary>
    ''' When handed a different processor it adopts it and reparses, and that reparse raises the
    ''' events with this parser's own lists; it then raises eventOpenInclude once per collected
    ''' include name with the lists passed in.
    ''' </summary>
    Public Sub OpenIncludes(ByVal Includeliste As List(Of String), ByVal IncludeStrukturListe As List(Of ClassStruktur), ByVal Prozessor As String)
        Dim aktDatei As String

        If Me.Prozessor <> Prozessor Then


            Me.Prozessor = Prozessor
            Me.ReparseText()
        End If
        For Each aktDatei In Me.ArrayListIncludes

            RaiseEvent eventOpenInclude(aktDatei, Includeliste, IncludeStrukturListe, Prozessor)
        Next
    End Sub

#Region "Undo Redo"
    Public Sub Undo()
        Me.pSyntaxedit.Source.Undo()

    End Sub

    Public Sub Redo()
        Me.pSyntaxedit.Source.Redo()
    End Sub
#End Region

#Region " Repositor / Reflection ?"
    ''' <summary>
    ''' Code completion is served by the editor library's reflection repository, created with this
    ''' parser's case sensitivity and syntax tree.
    ''' </summary>
    Public Overrides Function CreateRepository() As ICodeCompletionRepository
        Return New QWhale.Syntax.Parsers.ReflectionRepository(Me.CaseSensitive, Me.SyntaxTree)
    End Function


    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SoldeVia))
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList.Images.SetKeyName(0, "VSObject_Field.bmp")
        Me.ImageList.Images.SetKeyName(1, "VSObject_Method.bmp")
        Me.ImageList.Images.SetKeyName(2, "VSObject_Macro.bmp")
        Me.ImageList.Images.SetKeyName(3, "questionBubble.bmp")

    End Sub
#End Region

#Region " Control Block markieren "

    ''' <summary>
    ''' Removes any earlier block band first, then paints every line from the block's start to its
    ''' end when CodeBlock finds a block around the given line.
    ''' </summary>
    Public Sub Mark_Controlblock(ByVal ZeilenNr As Integer)
        Dim Start As Integer
        Dim Ende As Integer

        Unmark_ControlBlock()


        Dim z As Integer
        If Me.CodeBlock(ZeilenNr, Start, Ende) Then
            For z = Start To Ende
                Me.Syntaxedit.Source.LineStyles.SetLineStyle(z, IDBlock)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Visits every line and removes the Block style where it is set; the LStyle items are cast to
    ''' BookMark to read the style id.
    ''' </summary>
    Public Sub Unmark_ControlBlock()
        Dim zz As Integer
        For zz = 0 To Me.Syntaxedit.Lines.Count - 1
            Dim blist As New ArrayList
            Me.Syntaxedit.Source.LineStyles.GetLineStyles(zz, blist)
            If blist.Count > 0 Then
                For Each x As LStyle In blist
                    If CType(x, BookMark).Index = Me.IDBlock Then


                        Me.Syntaxedit.Source.LineStyles.ToggleLineStyle(zz, IDBlock)
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub
#End Region

#Region "Blockweise einrücken & kommentieren"

    ''' <summary>
    ''' Smallest leading whitespace over the non-empty selected lines, measured by the first
    ''' ChangeBlock pass and used by comment in the second.
    ''' </summary>
    Private Commentindent As Integer

    ''' <summary>
    ''' Copies the bookmark lines first and puts them back in the Finally, each spanning its whole
    ''' line, whatever happens in between. With an empty selection the current line is selected and
    ''' the caret restored afterwards. The first pass measures the common indent and the second
    ''' prefixes each line with an apostrophe after removing it, so "    a" and "  b" become "'  a"
    ''' and "'b".
    ''' </summary>
    Public Overloads Sub Comment_Block(ByVal TS As ITextSource)

        Dim list As New Generic.List(Of Integer)
        Dim b As Point
        Try
            For Each bm As BookMark In TS.BookMarks
                list.Add(bm.Line)
            Next

            Commentindent = Integer.MaxValue
            Dim SelectionEmpty As Boolean = False
            If Me.Syntaxedit.Selection.SelectedText = "" Then
                b = Me.Syntaxedit.Position
                Me.Syntaxedit.Selection.SelectLine()
                SelectionEmpty = True
            End If

            Me.Syntaxedit.Selection.ChangeBlock(New StringEvent(AddressOf GetcommentIndent), False, True)
            Me.Syntaxedit.Selection.ChangeBlock(New StringEvent(AddressOf comment), False, True)
            Me.Syntaxedit.Selection.SmartFormatDocument()

            If SelectionEmpty Then
                Me.Syntaxedit.Selection.Clear()
                Me.Syntaxedit.Position = b
            End If

        Finally
            TS.BookMarks.Clear()
            For Each line As Integer In list
                TS.BookMarks.Add(New BookMark(line, 0, Integer.MaxValue))
            Next
            list.Clear()
        End Try


    End Sub
    Private Function GetcommentIndent(ByVal s As String) As String
        ' Empty lines do not count toward the common indent.
        If s.Length = 0 Then Return s
        Dim sl As Integer = s.Length
        Dim sll As Integer = s.TrimStart.Length
        Dim ci As Integer = sl - sll
        Me.Commentindent = Math.Min(Me.Commentindent, ci)
        Return s
    End Function

    ''' <summary>
    ''' If every selected line was empty the indent stays at Integer.MaxValue, and this branch
    ''' simply prefixes each line.
    ''' </summary>
    Private Function comment(ByVal s As String) As String
        If s.Length < Commentindent Then
            Return "'" + s
        End If
        Return "'" + s.Substring(Commentindent)
    End Function
    ''' <summary>
    ''' Drops leading whitespace and one apostrophe: "   'x = 1" becomes "x = 1" and a lone "'"
    ''' becomes empty. Lines that do not start with an apostrophe keep their whitespace.
    ''' </summary>
    Private Function uncomment(ByVal s As String) As String
        Dim ss As String = s.TrimStart
        If ss.Length > 0 Then
            If ss.Chars(0) = "'"c Then
                If ss.Length > 1 Then
                    Return ss.Substring(1)
                End If
                Return ""
            End If
        End If
        Return s
    End Function

    ''' <summary>
    ''' Same bookmark and selection handling as Comment_Block, with a single pass that removes one
    ''' leading apostrophe per line.
    ''' </summary>
    Public Overloads Sub UnComment_Block(ByVal TS As ITextSource)
        Dim list As New Generic.List(Of Integer)
        Dim b As Point
        Try
            For Each bm As BookMark In TS.BookMarks
                list.Add(bm.Line)
            Next

            Dim SelectionEmpty As Boolean = False
            If Me.Syntaxedit.Selection.SelectedText = "" Then
                b = Me.Syntaxedit.Position
                Me.Syntaxedit.Selection.SelectLine()
                SelectionEmpty = True
            End If

            Me.Syntaxedit.Selection.ChangeBlock(New StringEvent(AddressOf uncomment), False, True)
            Me.Syntaxedit.Selection.SmartFormatDocument()

            If SelectionEmpty Then
                Me.Syntaxedit.Selection.Clear()
                Me.Syntaxedit.Position = b
            End If

        Finally
            TS.BookMarks.Clear()
            For Each line As Integer In list
                TS.BookMarks.Add(New BookMark(line, 0, Integer.MaxValue))

            Next
            list.Clear()
        End Try
    End Sub

#End Region

#Region "Fehlermarkierung im Sourcecode"

    Private IDNr As Integer = -1
    ''' <summary>
    ''' Takes a 1-based line number, as reported for errors, and converts it to the editor's 0-based
    ''' index.
    ''' </summary>
    Public Sub Mark_Error(ByVal Line As Integer)
        Me.Syntaxedit.Source.LineStyles.SetLineStyle(Line - 1, IDFehler)
    End Sub
    ''' <summary>
    ''' Same walk as Unmark_ControlBlock, removing the Fehler style instead of the Block style.
    ''' </summary>
    Public Sub Unmark_Errors()
        Dim zz As Integer
        For zz = 0 To Me.Syntaxedit.Lines.Count - 1
            Dim blist As New ArrayList
            Me.Syntaxedit.Source.LineStyles.GetLineStyles(zz, blist)
            If blist.Count > 0 Then
                For Each x As LStyle In blist
                    If CType(x, BookMark).Index = Me.IDFehler Then


                        Me.Syntaxedit.Source.LineStyles.ToggleLineStyle(zz, IDFehler)
                        Exit For
                    End If
                Next
            End If
        Next

    End Sub
#End Region

    ''' <summary>
    ''' Clears every line style at once, block and error bands alike, inside one update, then
    ''' repaints.
    ''' </summary>
    Public Sub Unmark_All()
        Me.Syntaxedit.Source.BeginUpdate()
        Me.Syntaxedit.Source.LineStyles.Clear()
        Me.Syntaxedit.Source.EndUpdate()
        Me.Syntaxedit.Refresh()
    End Sub

    ''' <summary>
    ''' Searches the structures in order, giving the cursor line only to the first. The first
    ''' structure that returns a list decides: the result is that structure's isSystemInclude for
    ''' the first visible sub or function, or for a define or Dim with VonZeile -1, meaning a global
    ''' one; if none qualifies the result is False and later structures are not tried.
    ''' </summary>
    Public Function Suche_System_Declaration(ByVal Text As String, ByVal CursorZeile As Integer) As Boolean

        Dim Z As Integer = CursorZeile
        For Each s As ClassStruktur In Me.IncludeStrukturListe
            Dim eintraege As List(Of ClassStruktur.ClassStrukturEintrag) = s.sucheEintraege(Text, Z)
            If eintraege Is Nothing = False Then


                For Each pEintrag As ClassStruktur.ClassStrukturEintrag In eintraege

                    If pEintrag.Hide = False Then
                        If pEintrag.EintragTyp = ClassStruktur.eStrukturEintragTyp.Define Or pEintrag.EintragTyp = ClassStruktur.eStrukturEintragTyp.Dim Then

                            If pEintrag.VonZeile = -1 Then
                                Return s.isSystemInclude
                            End If
                        Else
                            Return s.isSystemInclude

                        End If
                    End If
                Next
                Return False
            End If
            Z = -1 'wenn es einmal gefunden wurde, nimmt er mit ver-1 an, daß es das ist
        Next
        Return False
    End Function
    ' Überprüfte nur ob text in der Struktur vorhanden ist
    Public Function Suche_Declaration(ByVal Text As String, ByVal CursorZeile As Integer, ByRef Zeilennummer As Integer, ByRef Datei As String, ByVal AuchSystemIncludes As Boolean) As Boolean
        Zeilennummer = 0
        Datei = ""
        Dim Z As Integer = CursorZeile
        For Each s As ClassStruktur In Me.IncludeStrukturListe
            Dim e As String = System.IO.Path.GetExtension(s.Filename).ToUpper

            If s Is Me.IncludeStrukturListe(0) = False Then
                If (e <> ".INC" And e <> ".BAS") Then Continue For

            End If
            If s.isSystemInclude = False Or AuchSystemIncludes Then
                Dim eintraege As List(Of ClassStruktur.ClassStrukturEintrag) = s.sucheEintraege(Text, Z)
                If Not eintraege Is Nothing Then


                    For Each pEintrag As ClassStruktur.ClassStrukturEintrag In eintraege
                        If Zeilennummer = 0 Then
                            If pEintrag.ZeilenNr > 0 Then Zeilennummer = pEintrag.ZeilenNr
                        Else
                            If pEintrag.VonZeile <> -1 Then
                                If CursorZeile >= pEintrag.VonZeile And CursorZeile <= pEintrag.BisZeile Then
                                    If pEintrag.ZeilenNr > 0 Then Zeilennummer = pEintrag.ZeilenNr
                                    Exit For
                                End If
                            End If

                        End If

                    Next

                    Datei = System.IO.Path.Combine(s.Pfad, s.Filename)
                    Return True
                End If
            End If
            Z = -1 'wenn es einmal gefunden wurde, nimmt er mit ver-1 an, daß es das ist
        Next
        Return False
    End Function


    ' für Syntaxcoloring
    Private Function SucheIdentifier(ByVal Text As String, ByVal ZeilenNr As Integer) As Integer

        Dim Definition As ClassStruktur.eStrukturEintragTyp
        For Each pStruktur As ClassStruktur In Me.IncludeStrukturListe
            If pStruktur.inListe(Text, Definition, ZeilenNr) = True Then


                Select Case Definition
                    Case ClassStruktur.eStrukturEintragTyp.Define
                        Return ADLexerToken.DeklarationDefines
                    Case ClassStruktur.eStrukturEintragTyp.Dim
                        Return ADLexerToken.Variable

                    Case ClassStruktur.eStrukturEintragTyp.Sub
                        If pStruktur.isSystemInclude Then
                            Return ADLexerToken.DeklarationExternalKeyword
                        End If
                        Return ADLexerToken.DeklarationSub


                    Case ClassStruktur.eStrukturEintragTyp.Function
                        If pStruktur.isSystemInclude Then
                            Return ADLexerToken.DeklarationExternalKeyword
                        End If
                        Return ADLexerToken.DeklarationFunction

                End Select
            End If


            ZeilenNr = -1
        Next

        Return -1
    End Function


#Region "Custom draw"

    ''' <summary>
    ''' Used when BenutzeCustomDraw is on. For text painted in the plain-text style it takes the
    ''' word under the drawn character, lower-cased, converts the display position to a text line
    ''' and looks the word up. A Dim name maps to Variable, then through Stylestable to Variablen,
    ''' index 11, and is painted with that style's colour and font.
    ''' </summary>
    Private Sub syntaxEdit_CustomDraw(ByVal sender As Object, ByVal e As CustomDrawEventArgs)

        If e.DrawStage = DrawStage.Before And ((e.DrawState And DrawState.Text) <> 0 And (e.DrawState And DrawState.Gutter) = 0) Then

            Dim aktStyle As AlreviaStyles
            aktStyle = e.DrawInfo.Style - 1 'REM: die TokenNr entspricht der Style-Nr + 1
            If aktStyle = AlreviaStyles.NormalerText Then

                If pSyntaxedit Is Nothing Then Exit Sub

                Dim Text As String
                Dim StartWort As Integer
                Dim EndeWort As Integer

                Text = Me.pSyntaxedit.DisplayLines(e.DrawInfo.Line).ToLower()

                Try
                    ' GetWord gives inclusive start and end indexes, hence the +1 in the length.
                    If (Syntaxedit.Lines.GetWord(Text, e.DrawInfo.Char, StartWort, EndeWort)) Then
                        Text = Text.Substring(StartWort, EndeWort - StartWort + 1)
                    Else : Text = e.DrawInfo.Text
                    End If
                Catch ex As Exception : Text = e.DrawInfo.Text
                End Try

                Dim Punkt As Point = Me.pSyntaxedit.DisplayLines.DisplayPointToPoint(e.DrawInfo.Char, e.DrawInfo.Line)

                Dim Position As Integer = Me.SucheIdentifier(Text, Punkt.Y)

                Try

                    If Position > -1 Then
                        Position = Me.GetLexerStyle(Position)

                        e.Painter.TextColor = Scheme.LexStyles(Position).ForeColor
                        e.Painter.FontStyle = Scheme.LexStyles(Position).FontStyle

                        Return
                    End If

                Catch ex As Exception

                End Try

            End If

        End If


    End Sub

#End Region

#Region " Code Completion"

    ''' <summary>
    ''' Builds the parameter tip: with parameters x and y and CurrentParamIndex 1 it returns "(x,
    ''' &lt;b&gt;y&lt;/b&gt;) " followed by the qualifier. An index past the end gives "() " for a
    ''' member without parameters and a bold warning otherwise.
    ''' </summary>
    Public Class AlreviaListMember
        Inherits QWhale.Syntax.ListMember

        Public Overrides Function GetParamText(ByVal useFormatting As Boolean) As String
            Dim s As String
            If Parameters Is Nothing Then
                Return "() " + Qualifier
            Else
                If CurrentParamIndex < Parameters.GetLength(0) Then
                    s = "("
                    For i As Integer = 0 To Parameters.GetLength(0) - 1
                        If i > 0 Then s &= ", "
                        If i = CurrentParamIndex Then
                            s = s + "<b>" + Parameters(i).Text + "</b>"
                        Else
                            s &= Parameters(i).Text
                        End If
                    Next
                    s = s + ") " + Qualifier
                    Return s
                Else
                    If Parameters.GetLength(0) = 0 Then
                        Return "() " + Qualifier
                    Else
                        Return "<b>too many parameters !</b>"
                    End If
                End If
            End If
        End Function
    End Class

    ''' <summary>
    ''' The editor's quick info and parameter info: filled from this file's declarations at the
    ''' line, then from the includes without a line, as SucheIdentifier searches them.
    ''' </summary>
    Public Overrides Sub CodeCompletion(ByVal e As CodeCompletionArgs)
        ' Parameter requests and word lists get their own provider; each structure adds its
        ' matches in order, and only the first is given the line, so local declarations are
        ' offered only from this file.
        Dim Zeile As Integer = e.Line
        If e.ParameterInfo Then e.Provider = New AlreViaParameterInfo Else e.Provider = New AlreViaListMembers(Syntaxedit)
        For Each pStruktur As ClassStruktur In IncludeStrukturListe
            If e.ParameterInfo Then pStruktur.FillParameterInfo(e.Provider, e.Word, e.ParamIndex, Zeile) Else pStruktur.erzeugeListe(e.Provider, e.Word, Zeile)
            Zeile = -1
        Next
    End Sub

    ''' <summary>
    ''' Word-list provider that creates AlreviaListMember items and keeps the editor it was made
    ''' for.
    ''' </summary>
    Public Class AlreViaListMembers
        Inherits QWhale.Syntax.ListMembers

        Public SytaxEdit As QWhale.Editor.SyntaxEdit

        Public Sub New(ByVal SytaxEdit As QWhale.Editor.SyntaxEdit)
            Me.SytaxEdit = SytaxEdit
        End Sub

        Public Overrides Function CreateListMember() As IListMember
            Return New AlreviaListMember
        End Function
    End Class

    ''' <summary>
    ''' Parameter-info provider that creates AlreviaListMember items, so parameter tips use the bold
    ''' formatting of GetParamText.
    ''' </summary>
    Public Class AlreViaParameterInfo
        Inherits QWhale.Syntax.ParameterInfo

        Public Overrides Function CreateListMember() As IListMember
            Return New AlreviaListMember
        End Function
    End Class

#End Region


End Class
