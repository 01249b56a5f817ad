Option Explicit On

Imports System.IO
Imports QWhale.Editor
Imports QWhale.Common
Imports QWhale.Syntax
Imports SoldeVia.AlreVia
Imports SoldeVia.AlreVia.Common
Imports System.Runtime.InteropServices

<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2213")> _
Public Class FEditorFenster
    Public DateiInfo As ClassDateiInfo
    Public Parser As New SoldeVia.AlreVia.SoldeVia()
    Private _Reiter As ToolStripButton
    Public FensterIstSichtbar As Boolean = True
    ''' <summary>
    ''' Indices 0 to 80 give 81 flags; Par_FPar_Benutzung_loeschen loops over the same range, so
    ''' both must change together.
    ''' </summary>
    Public Par_Benutzung As Boolean() = New Boolean(0 To 80) {}
    Public FPar_Benutzung As Boolean() = New Boolean(0 To 80) {}
    Private LastYPos As Integer = 0
    Public imProjekt As Boolean = False

#Region "Methoden und Eigenschaften"

    Public Sub Par_FPar_Benutzung_loeschen()

        For pc As Integer = 0 To 80

            Par_Benutzung(pc) = False
            FPar_Benutzung(pc) = False

        Next

    End Sub

    Public Property Reiter() As ToolStripButton
        Get
            Return _Reiter
        End Get
        Set(value As ToolStripButton)
            _Reiter = value
            ReitertextEintragen()
        End Set
    End Property

#End Region

    Private Sub SyntaxEdit_ModifiedChanged(sender As Object, e As EventArgs) Handles SyntaxEdit.ModifiedChanged

        ReitertextEintragen()

    End Sub

    Public Sub ReitertextEintragen()

        'Wenn noch kein Reiter festgelegt wurde, gleich wieder zurück
        If _Reiter Is Nothing Then
            ' Before a button is assigned there is nothing to update; the Reiter setter calls this
            ' again.
            Return
        Else

            'Der Text für den Reiter wird festgelegt
            If DateiInfo.Geaendert Then
                ' The asterisk marks unsaved changes; the spaces pad the caption, e.g. "  a.bas*
                ' ".
                _Reiter.Text = "  " + DateiInfo.Dateiname + "*  "
            Else
                _Reiter.Text = "  " + DateiInfo.Dateiname + "  "
            End If
            If DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.LIB Then
                _Reiter.Text += " (Lib)"
            End If

            'Nun noch die Toltiptext festlegen
            If DateiInfo.Pfad <> "" Then
                ' Without a directory the tooltip shows only the file name.
                _Reiter.ToolTipText = DateiInfo.Pfad & "\" & DateiInfo.Dateiname
            Else
                _Reiter.ToolTipText = DateiInfo.Dateiname
            End If

        End If

    End Sub

#Region "Konstruktor"

    ''' <summary>
    ''' Legt ein neues Editor-Fenster an
    ''' </summary>
    ''' <param name="wirdSichtbar">Ist das Editor-Fenster sichtbar?</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal wirdSichtbar As Boolean)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        FensterIstSichtbar = wirdSichtbar

        DateiInfo = New ClassDateiInfo(Me)

        ' Display options apply only to visible windows; hidden ones keep the editor defaults.
        If wirdSichtbar Then

            Me.WindowState = FormWindowState.Maximized
            SyntaxEdit.Lines.UseSpaces = True
            SyntaxEdit.Lines.TabStops = New Integer() {2}

        End If

        ' The lexer is attached for hidden windows too, so their text is still parsed.
        SyntaxEdit.Lexer = Parser
        Parser.Syntaxedit = SyntaxEdit

        If wirdSichtbar Then

            Parser.Options = SyntaxOptions.PasteSmartIndent

            SyntaxEdit.Printing.Header.FontColor = Color.Black
            SyntaxEdit.Printing.Footer.FontColor = Color.Black

            If FileExists(CodeSnippetsDatei) Then
                Parser.CodeSnippets.LoadFile(CodeSnippetsDatei)
            End If

        End If

        ' Include requests from the parser are re-raised with this window added as sender.
        AddHandler Me.Parser.eventOpenInclude, AddressOf doOpenInclude

        'Flags und Action-lists setzen
        If wirdSichtbar Then

            ' Clears only the parameter-tip flag and keeps the other completion flags.
            SyntaxEdit.CodeCompletionHint.CompletionFlags = SyntaxEdit.CodeCompletionHint.CompletionFlags And Not CodeCompletionFlags.ShowParameterTip

            'enable navigation in reverse
            SyntaxEdit.NavigateOptions = SyntaxEdit.NavigateOptions Or NavigateOptions.Reverse

            ' Enter (13), Tab (9), opening parenthesis, equals, space and angle brackets trigger
            ' auto-correction.
            SyntaxEdit.AutoCorrectDelimiters = New Char() {ChrW(13), ChrW(9), "("c, "="c, " "c, "<"c, ">"c}

            SyntaxEdit.Selection.Options = SyntaxEdit.Selection.Options Or SelectionOptions.ViewSelection

        End If

    End Sub

    Public Event eventOpenInclude(ByVal Editorfenster As FEditorFenster, ByVal Datei As String, ByVal Includeliste As List(Of String), ByVal IncludeStrukturListe As List(Of ClassStruktur), ByVal Prozessor As String)

    Private Sub doOpenInclude(ByVal Datei As String, ByVal Includeliste As List(Of String), ByVal IncludeStrukturListe As List(Of ClassStruktur), ByVal Prozessor As String)
        RaiseEvent eventOpenInclude(Me, Datei, Includeliste, IncludeStrukturListe, Prozessor)
    End Sub

#End Region

    Public Sub Infos_Setzen(ByVal Dateiname As String)

        ' A full name such as "dir\a.bas" is split into "a.bas" and "dir"; Datei_Speichern joins
        ' them back with "\".
        DateiInfo.Dateiname = Path.GetFileName(Dateiname)
        DateiInfo.Pfad = Path.GetDirectoryName(Dateiname)
        Me.Text = Me.DateiInfo.Dateiname

        DateiInfo.StatusBar_Aktualisieren()
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As EventArgs)

        Close()

    End Sub

    Public Sub MarkError(ByVal ZeileNr As Integer)

        Parser.Mark_Error(ZeileNr)

    End Sub

#Region "Datei laden und speichern"

    ''' <summary>
    ''' Lädt die Datei mit dem Namen "Dateiname" in das Editorfenster
    ''' </summary>
    ''' <param name="Dateiname">Die Datei, die geladen werden soll.</param>
    ''' <param name="NurHeader">Soll nur der Header geladen werden?</param>
    ''' <remarks></remarks>
    Public Sub Datei_Laden(ByVal Dateiname As String, ByVal NurHeader As Boolean)

        ' Without a Catch, errors from loading still reach the caller, but the Finally part
        ' formats and names the window first.
        Try

            'Die Position des Vorläufers ist nun beendet
            SyntaxEdit.Lexer = Nothing

            'Editorfläche löschen
            SyntaxEdit.Lines.Clear()

            'Infos im Editorfenster setzen
            Infos_Setzen(Dateiname)
            ' The lexer is attached again before the text is loaded, so the lexer sees the loaded
            ' text.
            SyntaxEdit.Lexer = Parser

            DateiInfo.Datei_Laden(Dateiname, NurHeader)

        Finally
            'Syntax Highlighting
            SyntaxEdit.Selection.SmartFormatDocument()

            'Dateiname setzen
            Infos_Setzen(Dateiname)

        End Try

    End Sub

    ''' <summary>
    ''' Speichert das Aktuelle Editor-Fenster unter seinem Namen ab
    ''' </summary>
    ''' <returns>Wenn das Speichern erfolgreich ist, wird True zurückgegeben, sonst False</returns>
    ''' <remarks></remarks>
    Public Function Datei_Speichern() As Boolean

        Return Datei_SpeichernAls(DateiInfo.Pfad + "\" + DateiInfo.Dateiname, DateiInfo.DateiTyp)

    End Function

    ''' <summary>
    '''  Speichert die Datei unter neuem Namen ab
    ''' </summary>
    ''' <param name="Dateiname">Der neue Dateiname der Datei</param>
    ''' <param name="DateiTyp">Der neue Dateityp der Datei</param>
    ''' <returns>Wenn erfolgreich gespeichert wurde, wird True zurückgegeben, sonst False</returns>
    ''' <remarks></remarks>
    Public Function Datei_SpeichernAls(ByVal Dateiname As String, ByVal DateiTyp As ClassDateiInfo.eDateityp, Optional ByVal Modified_zuruecksetzen As Boolean = True) As Boolean


        DateiInfo.Datei_SpeichernAls(Dateiname, DateiTyp, Modified_zuruecksetzen)

        ' When the modified flag is kept, the window keeps its old name and path, so it still
        ' refers to the previous file.
        If Modified_zuruecksetzen Then
            Infos_Setzen(Dateiname)
        End If

        Return True

    End Function

#End Region

    Private Sub FEditorFenster_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate

    End Sub

    Private Sub FEditorFenster_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

        ' Leave can fire while the form is being disposed; then the project window and parser are
        ' not touched.
        If Not Disposing Then

            'Das Projektfenster muss sich nun aktualisieren
            FProject.Select_Eintrag(Me)

            'Beim Verlassen des Fenster wird die Vorläuferposition eingetragen
            Parser.ReparseText()

        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

End Class
