' Tests of the TiCoBasic parser (SoldeVia.AlreVia) on the editor stand-in, joined as the IDE's editor window joins them.
Public Class ParserTests

    ''' <summary>
    ''' Zero-based indices into Sample are used throughout the tests below. Index 7 to 9 is the
    ''' region, 11 to 15 the If block, 16 to 18 the For loop, 19 to 22 Sub Clear and 23 to 25
    ''' Function Twice.
    ''' </summary>
    Private Shared ReadOnly Sample As String() = {
        "#Include .\Utils.inc",
        "Import Math.LIB",
        "#Define MaxN 100",
        "Dim Counter As Long",
        "Dim Buf[10] As Float",
        "Init:",
        "Counter = 0",
        "' <REGION> setup",
        "Par_1 = 1",
        "' <ENDREGION>",
        "Event:",
        "If Counter > MaxN Then",
        "Counter = 0",
        "Else",
        "Counter = Counter + 1",
        "EndIf",
        "For i = 1 To 10",
        "FPar_2 = Buf[i]",
        "Next i",
        "Sub Clear(a, b[])",
        "Dim tmp As Long",
        "tmp = a",
        "EndSub",
        "Function Twice(x) As Float",
        "Twice = x * 2",
        "EndFunction"}

    ''' <summary>A headless editor with a parser, wired as FEditorFenster does, holding the given text.</summary>
    Private Shared Function Open(ByVal lines As String()) As Global.SoldeVia.AlreVia.SoldeVia
        Dim se As New QWhale.Editor.SyntaxEdit()
        Dim parser As New Global.SoldeVia.AlreVia.SoldeVia()
        se.Lines.UseSpaces = True
        ' A tab stop of 2 with spaces is what gives the indent steps of 2 and 4 that
        ' SmartFormatIndentsBlocks expects.
        se.Lines.TabStops = New Integer() {2}
        se.Lexer = parser
        parser.Syntaxedit = se
        ' The text is set last, after the parser and editor point at each other, so the parse
        ' results are in place when Open returns.
        se.Text = String.Join(vbCrLf, lines)
        Return parser
    End Function

    ''' <summary>
    ''' Returns the zero-based indices of every line that carries any line style, comma-joined, or
    ''' an empty string when none does. This is how the block and error marks are observed.
    ''' </summary>
    Private Shared Function MarkedLines(ByVal parser As Global.SoldeVia.AlreVia.SoldeVia) As String
        Dim marked As New List(Of String)
        For i As Integer = 0 To parser.Syntaxedit.Lines.Count - 1
            Dim styles As New ArrayList()
            parser.Syntaxedit.Source.LineStyles.GetLineStyles(i, styles)
            If styles.Count > 0 Then marked.Add(CStr(i))
        Next
        Return String.Join(",", marked)
    End Function

    <Fact>
    Public Sub LexesLineIntoStyledTokens()
        Dim parser = Open(Sample)
        ' One line covering the token kinds: leading spaces, a hex number, an exponent float, the
        ' "?" trace symbol, a string and a trailing comment.
        Dim line As String = "  If Par_1 > 0FFh Then Counter = 1.5e-3 ? ""s"" 'c"
        Dim parts As New List(Of String)
        For Each t As QWhale.Syntax.LexToken In parser.LexLine(0, line)
            ' Whitespace-only tokens are dropped, and each kept token is recorded as its text,
            ' "=", then its style name.
            If line.Substring(t.Start, t.Length).Trim() <> "" Then parts.Add(line.Substring(t.Start, t.Length) & "=" & parser.Scheme.LexStyles(t.Style).Name)
        Next
        Assert.Equal("If=Reserved Keywords|Par_1=Global Variables|>=Symbols|0FFh=Numbers|Then=Reserved Keywords|Counter=Standard Text|" &
                     "==Symbols|1.5e-3=Numbers|?=Trace symbol|""s""=Strings|'c=Comments", String.Join("|", parts))
        Assert.Equal(Color.Yellow, parser.Scheme.LexStyles.FindLexStyle("Trace symbol").BackColor)

        ' Settings dialog: a changed style is reset from a fresh parser.
        parser.Scheme.LexStyles.FindLexStyle("Comments").ForeColor = Color.Red
        ' LoadStylesFrom copies the styles of the given parser, so a fresh one brings Comments
        ' back to DimGray.
        parser.LoadStylesFrom(New Global.SoldeVia.AlreVia.SoldeVia())
        Assert.Equal(Color.DimGray, parser.Scheme.LexStyles.FindLexStyle("Comments").ForeColor)

        ' the running flags of the processes, German and English; the TiCo table has those of processes 1 to 4
        For Each Wort In {"prozess16_running", "process1_running"}
            ' Both spellings lex as keywords while ParseTico is still off.
            Assert.Equal("Reserved Keywords", parser.Scheme.LexStyles(parser.LexLine(0, Wort)(0).Style).Name)
        Next
        ' process4_running is checked only once ParseTico is switched on.
        parser.ParseTico = True
        Assert.Equal("Reserved Keywords", parser.Scheme.LexStyles(parser.LexLine(0, "process4_running")(0).Style).Name)
    End Sub

    <Fact>
    Public Sub ReparseFindsDeclarationsAndIncludes()
        Dim parser = Open(Sample)
        ' Includes keep the path as written. The Import name comes back with "Info" appended:
        ' Math.LIB becomes Math.LIBInfo.
        Assert.Equal(New String() {".\Utils.inc", "Math.LIBInfo"}, parser.ArrayListIncludes.ToArray())
        ' Globals are looked up with line -1. The local tmp below is looked up with a line inside
        ' Sub Clear.
        Assert.Equal("100", parser.Struktur.sucheEintraege("MaxN", -1)(0).Wert)
        ' AsFileString writes a space between the name and the array bracket.
        Assert.Equal("Dim Buf [10] As Float", parser.Struktur.sucheEintraege("Buf", -1)(0).AsFileString())
        Assert.Equal("Sub Clear(a, b[])", parser.Struktur.SucheFunktionSub("Clear")(0).AsFileString())
        Assert.Equal("Function Twice(x) As Float", parser.Struktur.SucheFunktionSub("Twice")(0).AsFileString())
        Dim tmp = parser.Struktur.sucheEintraege("tmp", 20)(0)
        Assert.Equal({19, 22}, {tmp.VonZeile, tmp.BisZeile})
        ' A comment straight after the file name is not part of it.
        Assert.Equal(New String() {"Utils.inc"}, Open({"#Include Utils.inc'helpers"}).ArrayListIncludes.ToArray())
    End Sub

    <Fact>
    Public Sub ReparseAppliesOutlineRanges()
        Dim parser = Open(Sample)
        Dim ranges As New ArrayList()
        DirectCast(parser.Syntaxedit.Outlining, QWhale.Editor.ICollapsable).GetOutlineRanges(ranges)
        Dim spans As New List(Of String)
        For Each r As QWhale.Syntax.OutlineRange In ranges
            spans.Add(r.StartPoint.Y & "-" & r.EndPoint.Y)
        Next
        spans.Sort()
        ' The spans are sorted as strings, so "7-9" comes last. Only the Sub, the Function and the
        ' REGION comment pair yield ranges here; If and For do not.
        Assert.Equal("19-22,23-25,7-9", String.Join(",", spans))
    End Sub

    <Fact>
    Public Sub SmartFormatIndentsBlocks()
        Dim parser = Open(Sample)
        parser.Syntaxedit.Selection.SmartFormatDocument()
        Dim indents As New List(Of Integer)
        For i As Integer = 5 To 25
            Dim s As String = parser.Syntaxedit.Lines(i)
            indents.Add(s.Length - s.TrimStart().Length)
        Next
        Assert.Equal({0, 2, 0, 2, 0, 0, 2, 4, 2, 4, 2, 2, 4, 2, 0, 2, 2, 0, 0, 2, 0}, indents.ToArray())
        Assert.Equal(2, parser.GetSmartIndent(12, True))
    End Sub

    <Fact>
    Public Sub CommentsAndUncommentsCaretLine()
        Dim parser = Open({"Init:", "  Counter = 0", "  Par_1 = 1"})
        Dim se = parser.Syntaxedit
        se.Source.BookMarks.Add(New QWhale.Editor.BookMark(2, 0, Integer.MaxValue))
        se.Position = New Point(3, 1)
        parser.Comment_Block(se.Source)
        Assert.Equal("Init:|  'Counter = 0|  Par_1 = 1", String.Join("|", {se.Lines(0), se.Lines(1), se.Lines(2)}))
        parser.UnComment_Block(se.Source)
        Assert.Equal("Init:|  Counter = 0|  Par_1 = 1", String.Join("|", {se.Lines(0), se.Lines(1), se.Lines(2)}))
        Assert.Equal(New Point(3, 1), se.Position)
        Assert.Equal(2, se.Source.BookMarks.Item(0).Line)
    End Sub

    <Fact>
    Public Sub MarksControlBlockAndErrorLine()
        Dim parser = Open(Sample)
        parser.Mark_Controlblock(13)
        Assert.Equal("11,12,13,14,15", MarkedLines(parser))
        parser.Mark_Controlblock(22)
        Assert.Equal("19,20,21,22", MarkedLines(parser))
        parser.Unmark_ControlBlock()
        Assert.Equal("", MarkedLines(parser))
        Dim auswahl = Open({"Event:", "SelectCase Par_1", "Case 1", "Par_2 = 1", "Case 2", "Par_2 = 2", "EndSelect"})
        auswahl.Mark_Controlblock(4)
        Assert.Equal("1,2,3,4,5,6", MarkedLines(auswahl))
        ' Mark_Error(4) shows on index 3, one below its argument. It survives Unmark_ControlBlock
        ' and is removed only by Unmark_Errors.
        parser.Mark_Error(4)
        parser.Mark_Controlblock(16)
        parser.Unmark_ControlBlock()
        Assert.Equal("3", MarkedLines(parser))
        parser.Unmark_Errors()
        Assert.Equal("", MarkedLines(parser))
    End Sub

    <Fact>
    Public Sub FindsDeclarationLine()
        Dim parser = Open(Sample)
        ' Pfad and Filename are joined with Path.Combine into the file reported for a declaration
        ' in this text.
        parser.Pfad = "prj"
        parser.Filename = "Main.bas"
        Dim line As Integer, file As String = ""
        ' The search ignores case. The line comes back one-based, so Twice, declared at index 23,
        ' is reported as 24, and tmp at index 20 as 21.
        Assert.True(parser.Suche_Declaration("twice", 5, line, file, False))
        Assert.Equal({"24", System.IO.Path.Combine("prj", "Main.bas")}, {CStr(line), file})
        Assert.True(parser.Suche_Declaration("tmp", 21, line, file, False))
        Assert.Equal(21, line)
        Assert.False(parser.Suche_Declaration("Unknown", 5, line, file, False))
    End Sub

    <Fact>
    Public Sub ScansParAndFParInFile()
        ' Here the text reaches the parser by LoadFile rather than through Open. Par_1 and FPar_2
        ' set flags 1 and 2, and the arrays hold indices 0 to 100.
        Dim path As String = System.IO.Path.GetTempFileName()
        System.IO.File.WriteAllText(path, String.Join(vbCrLf, Sample))
        Try
            Dim se As New QWhale.Editor.SyntaxEdit()
            Dim parser As New Global.SoldeVia.AlreVia.SoldeVia()
            se.Lexer = parser
            parser.Syntaxedit = se
            se.LoadFile(path)
            Dim par(100) As Boolean, fpar(100) As Boolean
            parser.ParseParFPars(par, fpar)
            Assert.Equal({1}, Enumerable.Range(0, 101).Where(Function(i) par(i)).ToArray())
            Assert.Equal({2}, Enumerable.Range(0, 101).Where(Function(i) fpar(i)).ToArray())
        Finally
            ' The temp file is deleted even when an assertion fails.
            System.IO.File.Delete(path)
        End Try
    End Sub

End Class
