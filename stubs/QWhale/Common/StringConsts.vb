' Stand-in for the editor component: shared captions, error reporting, string helpers, border style.
Namespace QWhale.Common

    ''' <summary>
    ''' Captions of the search dialog. Localize switches them between English and German. A regular
    ''' expression menu item's caption begins with its token and a space, which the dialog inserts.
    ''' </summary>
    Public Class StringConsts
        Public Shared Property DlgSearchCaption As String
        Public Shared Property DlgReplaceCaption As String
        Public Shared Property ReplaceCaption As String
        Public Shared Property FindWhatCaption As String
        Public Shared Property ReplaceWithCaption As String
        Public Shared Property MatchCaseCaption As String
        Public Shared Property MatchWholeWordCaption As String
        Public Shared Property SearchHiddenTextCaption As String
        Public Shared Property SearchUpCaption As String
        Public Shared Property UseRegularExpressionsCaption As String
        Public Shared Property PromptOnReplaceCaption As String
        Public Shared Property SearchCaption As String
        Public Shared Property FromCursorCaption As String
        Public Shared Property EntireScopeCaption As String
        Public Shared Property SelectionOnlyCaption As String
        Public Shared Property FindNextCaption As String
        Public Shared Property ReplaceAllCaption As String
        Public Shared Property MarkAllCaption As String
        Public Shared Property CloseCaption As String
        Public Shared Property HelpCaption As String
        Public Shared Property SingleCharCaption As String
        Public Shared Property ZeroOrMoreCaption As String
        Public Shared Property OneOrMoreCaption As String
        Public Shared Property BeginLineCaption As String
        Public Shared Property EndLineCaption As String
        Public Shared Property LineBreakCaption As String
        Public Shared Property OneCharInSetCaption As String
        Public Shared Property OneCharNotInSetCaption As String
        Public Shared Property OrCaption As String
        Public Shared Property EscapeCaption As String
        Public Shared Property TagCaption As String
        Public Shared Property FindWhatTextCaption As String
        Public Shared Property TagExpressionCaption As String
        Public Shared Property OccurencesReplaced As String
        Public Shared Property StringNotFound As String
        Public Shared Property SearchReachedStartPos As String

        Shared Sub New()
            Apply(False)
        End Sub

        ''' <summary>German for a "de" culture, English for any other.</summary>
        Public Shared Sub Localize(ByVal culture As System.Globalization.CultureInfo)
            Apply(culture IsNot Nothing AndAlso culture.TwoLetterISOLanguageName = "de")
        End Sub

        Private Shared Sub Apply(ByVal de As Boolean)
            DlgSearchCaption = If(de, "Suchen", "Find")
            DlgReplaceCaption = If(de, "Ersetzen", "Replace")
            ReplaceCaption = If(de, "&Ersetzen", "&Replace")
            FindWhatCaption = If(de, "Suchen &nach:", "Fi&nd what:")
            ReplaceWithCaption = If(de, "Ersetzen &durch:", "Re&place with:")
            MatchCaseCaption = If(de, "&Groß-/Kleinschreibung beachten", "Match &case")
            MatchWholeWordCaption = If(de, "Nur ganzes &Wort", "Match &whole word")
            SearchHiddenTextCaption = If(de, "&Ausgeblendeten Text durchsuchen", "Search &hidden text")
            SearchUpCaption = If(de, "Nach &oben suchen", "Search &up")
            UseRegularExpressionsCaption = If(de, "&Reguläre Ausdrücke", "Use r&egular expressions")
            PromptOnReplaceCaption = If(de, "Vor dem Ersetzen &fragen", "&Prompt on replace")
            SearchCaption = If(de, "Suchen", "Search")
            FromCursorCaption = If(de, "Ab &Cursor", "From &cursor")
            EntireScopeCaption = If(de, "&Ganzer Text", "&Entire scope")
            SelectionOnlyCaption = If(de, "Nur &Markierung", "&Selection only")
            FindNextCaption = If(de, "&Weitersuchen", "&Find Next")
            ReplaceAllCaption = If(de, "&Alle ersetzen", "Replace &All")
            MarkAllCaption = If(de, "Alle &markieren", "&Mark All")
            CloseCaption = If(de, "Schließen", "Close")
            HelpCaption = If(de, "&Hilfe", "&Help")
            SingleCharCaption = If(de, ". Ein beliebiges Zeichen", ". Any single character")
            ZeroOrMoreCaption = If(de, "* Null oder mehr", "* Zero or more")
            OneOrMoreCaption = If(de, "+ Eins oder mehr", "+ One or more")
            BeginLineCaption = If(de, "^ Zeilenanfang", "^ Beginning of line")
            EndLineCaption = If(de, "$ Zeilenende", "$ End of line")
            LineBreakCaption = If(de, "\n Zeilenumbruch", "\n Line break")
            OneCharInSetCaption = If(de, "[] Ein Zeichen aus der Menge", "[] Any one character in the set")
            OneCharNotInSetCaption = If(de, "[^] Ein Zeichen nicht aus der Menge", "[^] Any one character not in the set")
            OrCaption = If(de, "| Oder", "| Or")
            EscapeCaption = If(de, "\ Escape-Zeichen", "\ Escape")
            TagCaption = If(de, "() Ausdruck markieren", "() Tag expression")
            FindWhatTextCaption = If(de, "$0 Suchtext", "$0 Find what text")
            TagExpressionCaption = If(de, "Markierter Ausdruck", "Tagged expression")
            OccurencesReplaced = If(de, "{0} Vorkommen ersetzt.", "{0} occurrence(s) replaced.")
            StringNotFound = If(de, "Der Text ""{0}"" wurde nicht gefunden.", "The text ""{0}"" was not found.")
            SearchReachedStartPos = If(de, "Die Suche hat die Startposition erreicht. ""{0}"" wurde nicht mehr gefunden.", "The search reached its starting point. ""{0}"" was not found again.")
        End Sub
    End Class

    ''' <summary>Reports an exception to the user.</summary>
    Public Class ErrorHandler
        Public Shared Sub [Error](ByVal ex As Exception)
            System.Diagnostics.Trace.WriteLine(ex.ToString())
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub
    End Class

    Public Class StrItem
        ''' <summary>Splits text into lines at CR LF, LF or CR; "a" & vbCrLf gives {"a", ""}.</summary>
        Public Shared Function Split(ByVal s As String) As String()
            If s Is Nothing Then Return New String() {}
            Return s.Split(New String() {vbCrLf, vbLf, vbCr}, StringSplitOptions.None)
        End Function
    End Class

    Public Enum EditBorderStyle
        None
        FixedSingle
    End Enum

End Namespace
