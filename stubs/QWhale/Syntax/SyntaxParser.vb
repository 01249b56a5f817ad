' Stand-in for the editor component: syntax parser engine (line-based lexer, token stream, styles, outlining hooks).
Namespace QWhale.Syntax

    ''' <summary>A lexer procedure: moves currentPos on from the token start and returns the token id.</summary>
    Public Delegate Function LexerProc() As Integer

    ''' <summary>
    ''' Base of a language parser. The constructor runs InitStyles, InitLexer, InitLanguage and the
    ''' Reset* methods. Lexing is line-based: for each position the character selects a registered
    ''' proc (single char, then char set, then range, else the default proc). Strings is the text.
    ''' </summary>
    Public Class SyntaxParser
        Protected source As String = ""
        Protected currentPos As Integer
        Protected lineIndex As Integer

        Private ReadOnly charProcs As New Dictionary(Of Char, LexerProc)
        Private ReadOnly setProcs As New Dictionary(Of Char, LexerProc)
        Private ReadOnly rangeProcs As New Dictionary(Of Char, LexerProc)
        Private defaultProc As LexerProc
        Private tokenStart As Integer
        Private fToken As Integer = -1
        Private fEof As Boolean
        Private nextLine As Integer
        Private nextPos As Integer

        Public Event Notified As EventHandler
        Public Event OutlinesReady As EventHandler(Of OutlinesEventArgs)

        Public ReadOnly Property Scheme As New LexScheme
        Public Property Options As SyntaxOptions
        Public Property Strings As QWhale.Editor.TextLines
        Public Property CodeCompletionChars As Char() = New Char() {}
        Public Property CodeCompletionStopChars As Char() = New Char() {}
        Public Property AutoIndentChars As Char() = New Char() {}
        Public Property CaseSensitive As Boolean
        Public ReadOnly Property SyntaxTree As New QWhale.Syntax.AbstractSyntaxTree.SyntaxTree
        Public ReadOnly Property CodeSnippets As New CodeSnippetCollection

        Public Sub New()
            InitStyles()
            InitLexer()
            InitLanguage()
            ResetOptions()
            ResetCodeCompletionChars()
            ResetCodeCompletionStopChars()
            ResetAutoIndentChars()
        End Sub

#Region "Overridables"
        Protected Overridable Sub InitStyles()
        End Sub

        ''' <summary>Forgets all registered lexer procs.</summary>
        Protected Overridable Sub InitLexer()
            charProcs.Clear()
            setProcs.Clear()
            rangeProcs.Clear()
            defaultProc = Nothing
        End Sub

        Protected Overridable Sub InitLanguage()
        End Sub

        ''' <summary>Style index of a token; by default the token itself when such a style exists, else -1.</summary>
        Protected Overridable Function GetLexerStyle(ByVal token As Integer) As Integer
            If token >= 0 AndAlso token < Scheme.LexStyles.Count Then Return token
            Return -1
        End Function

        Public Overridable Sub ResetCodeCompletionChars()
            CodeCompletionChars = New Char() {}
        End Sub
        Public Overridable Sub ResetCodeCompletionStopChars()
            CodeCompletionStopChars = New Char() {}
        End Sub
        Public Overridable Sub ResetOptions()
            Options = SyntaxOptions.None
        End Sub
        Public Overridable Sub ResetAutoIndentChars()
            AutoIndentChars = New Char() {}
        End Sub

        ''' <summary>Indent level for line index; the base knows no blocks.</summary>
        Public Overridable Function GetSmartIndent(ByVal index As Integer, ByVal autoIndent As Boolean) As Integer
            Return 0
        End Function

        ''' <summary>Fills ranges with the fold ranges of the text; returns their number.</summary>
        Public Overridable Function Outline(ByVal ranges As System.Collections.IList) As Integer
            ranges.Clear()
            Return 0
        End Function

        ''' <summary>Gathers the folds through Outline (when Options has Outline) and hands them to the editor.</summary>
        Public Overridable Sub ReparseText()
            If (Options And SyntaxOptions.Outline) = 0 Then Exit Sub
            Dim ranges As New List(Of OutlineRange)
            Outline(ranges)
            RaiseEvent OutlinesReady(Me, New OutlinesEventArgs(ranges))
        End Sub

        ''' <summary>Rewinds the token stream to the start of the text.</summary>
        Public Overridable Sub Reset()
            nextLine = 0
            nextPos = 0
            fEof = False
            fToken = -1
            source = ""
            currentPos = 0
            tokenStart = 0
            lineIndex = 0
        End Sub

        ''' <summary>Fills e.Provider with the members the editor asks for (quick info, parameter info); the base knows none.</summary>
        Public Overridable Sub CodeCompletion(ByVal e As CodeCompletionArgs)
        End Sub

        Public Overridable Function CreateRepository() As ICodeCompletionRepository
            Return New QWhale.Syntax.Parsers.ReflectionRepository(CaseSensitive, SyntaxTree)
        End Function
#End Region

#Region "Styles"
        Public Function AddStyle(ByVal name As String, ByVal foreColor As Color) As Integer
            Return AddStyle(name, foreColor, Color.Empty, FontStyle.Regular, False)
        End Function

        Public Function AddStyle(ByVal name As String, ByVal foreColor As Color, ByVal fontStyle As FontStyle, ByVal plainText As Boolean) As Integer
            Return AddStyle(name, foreColor, Color.Empty, fontStyle, plainText)
        End Function

        ''' <summary>Appends a style and returns its index.</summary>
        Public Function AddStyle(ByVal name As String, ByVal foreColor As Color, ByVal backColor As Color, ByVal fontStyle As FontStyle, ByVal plainText As Boolean) As Integer
            Dim style As New LexStyle()
            style.Name = name
            style.ForeColor = foreColor
            style.BackColor = backColor
            style.FontStyle = fontStyle
            style.PlainText = plainText
            Scheme.LexStyles.Add(style)
            Return Scheme.LexStyles.Count - 1
        End Function
#End Region

#Region "Lexer"
        ' Only lexer state 0 is used, so the state argument of the RegisterLexerProc overloads is not kept.

        ''' <summary>The default proc, taken for characters without a proc of their own.</summary>
        Public Sub RegisterLexerProc(ByVal state As Integer, ByVal proc As LexerProc)
            defaultProc = proc
        End Sub

        Public Sub RegisterLexerProc(ByVal state As Integer, ByVal ch As Char, ByVal proc As LexerProc)
            charProcs(ch) = proc
        End Sub

        Public Sub RegisterLexerProc(ByVal state As Integer, ByVal chars As Char(), ByVal proc As LexerProc)
            For Each ch As Char In chars
                setProcs(ch) = proc
            Next
        End Sub

        Public Sub RegisterLexerProc(ByVal state As Integer, ByVal first As Char, ByVal last As Char, ByVal proc As LexerProc)
            For code As Integer = AscW(first) To AscW(last)
                rangeProcs(ChrW(code)) = proc
            Next
        End Sub

        ''' <summary>Lexes one token of source at currentPos; always moves on by at least one character.</summary>
        Private Function LexOne() As Integer
            tokenStart = currentPos
            Dim ch As Char = source.Chars(currentPos)
            Dim proc As LexerProc = Nothing
            If Not charProcs.TryGetValue(ch, proc) AndAlso Not setProcs.TryGetValue(ch, proc) AndAlso Not rangeProcs.TryGetValue(ch, proc) Then proc = defaultProc
            Dim tok As Integer
            If proc Is Nothing Then
                LexSpace()
                tok = -1
            Else
                tok = proc()
            End If
            If currentPos > source.Length Then currentPos = source.Length
            If currentPos <= tokenStart Then currentPos = tokenStart + 1
            Return tok
        End Function

        ''' <summary>Tokenises one line for painting; the tokens cover every character.</summary>
        Public Function LexLine(ByVal lineIndex As Integer, ByVal text As String) As List(Of LexToken)
            Dim saved As Object() = {source, currentPos, Me.lineIndex, tokenStart}
            Dim result As New List(Of LexToken)
            Try
                source = If(text, "")
                Me.lineIndex = lineIndex
                currentPos = 0
                While currentPos < source.Length
                    Dim t As New LexToken()
                    t.Token = LexOne()
                    t.Start = tokenStart
                    t.Length = currentPos - tokenStart
                    t.Style = GetLexerStyle(t.Token)
                    result.Add(t)
                End While
            Finally
                source = CStr(saved(0)) : currentPos = CInt(saved(1)) : Me.lineIndex = CInt(saved(2)) : tokenStart = CInt(saved(3))
            End Try
            Return result
        End Function

        Private Shared Function IsIdentChar(ByVal ch As Char) As Boolean
            Return (ch >= "a"c AndAlso ch <= "z"c) OrElse (ch >= "A"c AndAlso ch <= "Z"c) OrElse (ch >= "0"c AndAlso ch <= "9"c) OrElse ch = "_"c
        End Function

        ''' <summary>Skips whitespace.</summary>
        Public Sub LexSpace()
            While currentPos < source.Length AndAlso Char.IsWhiteSpace(source.Chars(currentPos))
                currentPos += 1
            End While
        End Sub

        ''' <summary>Reads a word: the character at currentPos (which chose the proc, e.g. "#") and then [A-Za-z0-9_]*.</summary>
        Public Sub LexIdent()
            If currentPos < source.Length AndAlso Not Char.IsWhiteSpace(source.Chars(currentPos)) Then currentPos += 1
            While currentPos < source.Length AndAlso IsIdentChar(source.Chars(currentPos))
                currentPos += 1
            End While
        End Sub

        ''' <summary>Reads digits[.digits].</summary>
        Public Sub LexNum()
            While currentPos < source.Length AndAlso source.Chars(currentPos) >= "0"c AndAlso source.Chars(currentPos) <= "9"c
                currentPos += 1
            End While
            If currentPos + 1 < source.Length AndAlso source.Chars(currentPos) = "."c AndAlso source.Chars(currentPos + 1) >= "0"c AndAlso source.Chars(currentPos + 1) <= "9"c Then
                currentPos += 1
                While currentPos < source.Length AndAlso source.Chars(currentPos) >= "0"c AndAlso source.Chars(currentPos) <= "9"c
                    currentPos += 1
                End While
            End If
        End Sub
#End Region

#Region "Token stream"
        ''' <summary>Reads the next token of Strings (whitespace included); at the end Eof turns True and Token is -1.</summary>
        Public Function NextToken() As Integer
            Dim count As Integer = If(Strings Is Nothing, 0, Strings.Count)
            While nextLine < count AndAlso nextPos >= If(Strings(nextLine), "").Length
                nextLine += 1
                nextPos = 0
            End While
            If nextLine >= count Then
                fEof = True
                fToken = -1
                source = ""
                currentPos = 0
                tokenStart = 0
                lineIndex = count
                Return fToken
            End If
            lineIndex = nextLine
            source = Strings(nextLine)
            currentPos = nextPos
            fToken = LexOne()
            nextPos = currentPos
            Return fToken
        End Function

        Public ReadOnly Property Token As Integer
            Get
                Return fToken
            End Get
        End Property

        ''' <summary>Text from the token start to currentPos; also valid inside a lexer proc.</summary>
        Public ReadOnly Property TokenString As String
            Get
                Dim [end] As Integer = Math.Min(currentPos, source.Length)
                If [end] <= tokenStart Then Return ""
                Return source.Substring(tokenStart, [end] - tokenStart)
            End Get
        End Property

        ''' <summary>True once NextToken has found no token left.</summary>
        Public ReadOnly Property Eof As Boolean
            Get
                Return fEof
            End Get
        End Property

        ''' <summary>Start of the current token: X = character, Y = line.</summary>
        Public ReadOnly Property CurrentPosition As Point
            Get
                Return New Point(tokenStart, lineIndex)
            End Get
        End Property
#End Region

        ''' <summary>Tells the editor that the lexer changed: repaint and re-lex.</summary>
        Public Sub Notify()
            RaiseEvent Notified(Me, EventArgs.Empty)
        End Sub

    End Class

End Namespace
