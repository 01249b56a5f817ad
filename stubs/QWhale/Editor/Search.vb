' Stand-in for the editor component: find, replace and mark-all of SyntaxEdit (line by line over the text).
Namespace QWhale.Editor

    Partial Public Class SyntaxEdit

        Private mFirstSearch As Boolean = True
        Private mSearchOptions As SearchOptions
        Private mSearchRegex As System.Text.RegularExpressions.Regex
        Private mSearchScopeFirst As Point
        Private mSearchScopeLast As Point
        Private mMatchStart As Point = New Point(-1, -1)
        Private mMatchEnd As Point = New Point(-1, -1)
        Private mSearchStart As Point
        Private mWrapped As Boolean

        ''' <summary>Options of the next search (set by the search dialog); a new search starts afresh.</summary>
        Public Property SearchOptions() As SearchOptions
            Get
                Return mSearchOptions
            End Get
            Set(ByVal value As SearchOptions)
                mSearchOptions = value
                mFirstSearch = True
            End Set
        End Property

        ''' <summary>True until Find has been called, and again after a search that found nothing.</summary>
        Public ReadOnly Property FirstSearch() As Boolean
            Get
                Return mFirstSearch
            End Get
        End Property

        ''' <summary>The expression used for a search: the given regex, or the text (escaped unless RegularExpression), case-insensitive unless MatchCase.</summary>
        Private Shared Function BuildRegex(ByVal text As String, ByVal options As SearchOptions, ByVal regex As System.Text.RegularExpressions.Regex) As System.Text.RegularExpressions.Regex
            Dim isRegex As Boolean = (options And SearchOptions.RegularExpression) <> 0
            If isRegex AndAlso regex IsNot Nothing Then Return regex
            If String.IsNullOrEmpty(text) Then Return Nothing
            Dim opts As System.Text.RegularExpressions.RegexOptions = If((options And SearchOptions.MatchCase) <> 0,
                System.Text.RegularExpressions.RegexOptions.None, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Try
                Return New System.Text.RegularExpressions.Regex(If(isRegex, text, System.Text.RegularExpressions.Regex.Escape(text)), opts)
            Catch ex As ArgumentException
                Return Nothing
            End Try
        End Function

        ''' <summary>The non-empty matches in one line (whole words only with MatchWholeWord).</summary>
        Private Function LineMatches(ByVal s As String) As List(Of System.Text.RegularExpressions.Match)
            Dim result As New List(Of System.Text.RegularExpressions.Match)
            If mSearchRegex Is Nothing Then Return result
            Dim whole As Boolean = (mSearchOptions And SearchOptions.MatchWholeWord) <> 0
            For Each m As System.Text.RegularExpressions.Match In mSearchRegex.Matches(s)
                If m.Length = 0 Then Continue For
                If whole Then
                    If m.Index > 0 AndAlso TextLines.CharKind(s.Chars(m.Index - 1)) = 0 Then Continue For
                    If m.Index + m.Length < s.Length AndAlso TextLines.CharKind(s.Chars(m.Index + m.Length)) = 0 Then Continue For
                End If
                result.Add(m)
            Next
            Return result
        End Function

        ''' <summary>The search scope: the selection with SelectionOnly, else the whole text.</summary>
        Private Sub SetScope()
            If (mSearchOptions And SearchOptions.SelectionOnly) <> 0 AndAlso Not mSelection.IsEmpty Then
                mSearchScopeFirst = mSelection.First
                mSearchScopeLast = mSelection.Last
            Else
                mSearchScopeFirst = Point.Empty
                mSearchScopeLast = New Point(Lines(Lines.Count - 1).Length, Lines.Count - 1)
            End If
        End Sub

        Private Function InScope(ByVal line As Integer, ByVal m As System.Text.RegularExpressions.Match) As Boolean
            Dim a As New Point(m.Index, line), b As New Point(m.Index + m.Length, line)
            Return Not Selection.Less(a, mSearchScopeFirst) AndAlso Not Selection.Less(mSearchScopeLast, b)
        End Function

        ''' <summary>
        ''' Searches from a point forward or backward and selects the match. With ContinueSearch it
        ''' goes on from the other end of the scope, until it comes back to where Find began: then
        ''' it is False (the start is reached) and the next search starts afresh, as after any search that found nothing.
        ''' </summary>
        Private Function SearchFrom(ByVal from As Point, ByVal up As Boolean) As Boolean
            If mSearchRegex Is Nothing Then Return False
            Dim line As Integer
            Dim m As System.Text.RegularExpressions.Match = NextMatch(from, up, line)
            If m Is Nothing AndAlso Not mWrapped AndAlso (mSearchOptions And SearchOptions.ContinueSearch) <> 0 Then
                mWrapped = True
                m = NextMatch(If(up, mSearchScopeLast, mSearchScopeFirst), up, line)
            End If
            If m IsNot Nothing AndAlso mWrapped AndAlso Selection.Less(New Point(m.Index, line), mSearchStart) = up Then m = Nothing
            If m Is Nothing Then
                mWrapped = False
                mFirstSearch = True
                Return False
            End If
            Return SelectMatch(line, m, up)
        End Function

        ''' <summary>The first match in the scope after from (before it when up), or Nothing; line is its line.</summary>
        Private Function NextMatch(ByVal from As Point, ByVal up As Boolean, ByRef line As Integer) As System.Text.RegularExpressions.Match
            Dim lastLine As Integer = Math.Min(mSearchScopeLast.Y, Lines.Count - 1)
            If Not up Then
                For line = Math.Max(from.Y, mSearchScopeFirst.Y) To lastLine
                    For Each m As System.Text.RegularExpressions.Match In LineMatches(Lines(line))
                        If (line > from.Y OrElse m.Index >= from.X) AndAlso InScope(line, m) Then Return m
                    Next
                Next
            Else
                For line = Math.Min(from.Y, lastLine) To Math.Max(0, mSearchScopeFirst.Y) Step -1
                    Dim matches As List(Of System.Text.RegularExpressions.Match) = LineMatches(Lines(line))
                    For i As Integer = matches.Count - 1 To 0 Step -1
                        Dim m As System.Text.RegularExpressions.Match = matches(i)
                        If (line < from.Y OrElse m.Index < from.X) AndAlso InScope(line, m) Then Return m
                    Next
                Next
            End If
            Return Nothing
        End Function

        Private Function SelectMatch(ByVal line As Integer, ByVal m As System.Text.RegularExpressions.Match, ByVal up As Boolean) As Boolean
            mMatchStart = New Point(m.Index, line)
            mMatchEnd = New Point(m.Index + m.Length, line)
            If up Then mSelection.SetRange(mMatchEnd, mMatchStart) Else mSelection.SetRange(mMatchStart, mMatchEnd)
            Return True
        End Function

        ''' <summary>Starts a search: from the caret (from the start of the scope with EntireScope or SelectionOnly), downwards or with SearchUp upwards.</summary>
        Public Function Find(ByVal text As String, ByVal options As SearchOptions, ByVal regex As System.Text.RegularExpressions.Regex) As Boolean
            mSearchOptions = options
            mSearchRegex = BuildRegex(text, options, regex)
            mFirstSearch = False
            SetScope()
            Dim up As Boolean = (options And SearchOptions.SearchUp) <> 0
            Dim from As Point
            If (options And (SearchOptions.EntireScope Or SearchOptions.SelectionOnly)) <> 0 Then
                from = If(up, mSearchScopeLast, mSearchScopeFirst)
            Else
                from = If(up, mSelection.First, mSelection.Last)
            End If
            mSearchStart = from
            mWrapped = False
            Return SearchFrom(from, up)
        End Function

        ''' <summary>Repeats the last search downwards from the caret.</summary>
        Public Function FindNext() As Boolean
            If mFirstSearch Then Return False
            Return SearchFrom(If(mSelection.IsEmpty, Position, mSelection.Last), False)
        End Function

        ''' <summary>Repeats the last search upwards from the caret.</summary>
        Public Function FindPrevious() As Boolean
            If mFirstSearch Then Return False
            Return SearchFrom(If(mSelection.IsEmpty, Position, mSelection.First), True)
        End Function

        ''' <summary>True when the selection is still the last match; match is that match (for $n replacements).</summary>
        Public Function NeedReplaceCurrent(ByRef match As System.Text.RegularExpressions.Match) As Boolean
            match = Nothing
            If mFirstSearch OrElse mSelection.IsEmpty OrElse mSearchRegex Is Nothing Then Return False
            If mSelection.First <> mMatchStart OrElse mSelection.Last <> mMatchEnd Then Return False
            For Each m As System.Text.RegularExpressions.Match In LineMatches(Lines(mMatchStart.Y))
                If m.Index = mMatchStart.X AndAlso m.Length = mMatchEnd.X - mMatchStart.X Then
                    match = m
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>Replaces the selection; with RegularExpression and a match, $n groups are expanded.</summary>
        Public Function ReplaceCurrent(ByVal text As String, ByVal options As SearchOptions, ByVal match As System.Text.RegularExpressions.Match) As Boolean
            If mSelection.IsEmpty OrElse mReadOnly Then Return False
            Dim replacement As String = If(text, "")
            If (options And SearchOptions.RegularExpression) <> 0 AndAlso match IsNot Nothing Then replacement = match.Result(replacement)
            Dim start As Point = mSelection.First
            mSelection.InsertString(replacement)
            If (options And SearchOptions.SearchUp) <> 0 Then mSelection.MoveTo(start, False)
            mMatchStart = New Point(-1, -1)
            Return True
        End Function

        ''' <summary>
        ''' Replaces every match in the scope (one undo step). With PromptOnReplace each match is
        ''' confirmed; Cancel sets [stop]. count is the number of replacements; True when any.
        ''' </summary>
        Public Function ReplaceAll(ByVal find As String, ByVal replace As String, ByVal options As SearchOptions,
                                   ByVal regex As System.Text.RegularExpressions.Regex, ByRef count As Integer, ByRef [stop] As Boolean) As Boolean
            count = 0
            [stop] = False
            If mReadOnly Then Return False
            mSearchOptions = options
            mSearchRegex = BuildRegex(find, options, regex)
            If mSearchRegex Is Nothing Then Return False
            SetScope()
            Dim isRegex As Boolean = (options And SearchOptions.RegularExpression) <> 0
            Dim prompt As Boolean = (options And SearchOptions.PromptOnReplace) <> 0
            mSource.BeginGroup()
            Try
                For line As Integer = mSearchScopeFirst.Y To Math.Min(mSearchScopeLast.Y, Lines.Count - 1)
                    Dim matches As List(Of System.Text.RegularExpressions.Match) = LineMatches(Lines(line))
                    For i As Integer = matches.Count - 1 To 0 Step -1
                        Dim m As System.Text.RegularExpressions.Match = matches(i)
                        If Not InScope(line, m) Then Continue For
                        If prompt Then
                            SelectMatch(line, m, False)
                            Refresh()
                            Dim answer As DialogResult = MessageBox.Show(Me, "Replace this occurrence?", "Replace", MessageBoxButtons.YesNoCancel)
                            If answer = DialogResult.Cancel Then
                                [stop] = True
                                Return count > 0
                            End If
                            If answer = DialogResult.No Then Continue For
                        End If
                        Dim r As String = If(isRegex, m.Result(If(replace, "")), If(replace, ""))
                        mSource.ReplaceText(New Point(m.Index, line), New Point(m.Index + m.Length, line), r)
                        If line = mSearchScopeLast.Y Then mSearchScopeLast.X += r.Length - m.Length
                        count += 1
                    Next
                Next
            Finally
                mSource.EndGroup()
            End Try
            Invalidate()
            Return count > 0
        End Function

        ''' <summary>Bookmarks each line with a match in the scope (after clearing the bookmarks if asked); True when any.</summary>
        Public Function MarkAll(ByVal find As String, ByVal options As SearchOptions, ByVal regex As System.Text.RegularExpressions.Regex, ByVal clearBookmarks As Boolean) As Boolean
            mSearchOptions = options
            mSearchRegex = BuildRegex(find, options, regex)
            If clearBookmarks Then mSource.BookMarks.Clear()
            If mSearchRegex Is Nothing Then Return False
            SetScope()
            Dim any As Boolean = False
            For line As Integer = mSearchScopeFirst.Y To Math.Min(mSearchScopeLast.Y, Lines.Count - 1)
                For Each m As System.Text.RegularExpressions.Match In LineMatches(Lines(line))
                    If InScope(line, m) Then
                        mSource.BookMarks.Add(New BookMark(line, m.Index, Integer.MaxValue))
                        any = True
                        Exit For
                    End If
                Next
            Next
            Invalidate()
            Return any
        End Function

        ''' <summary>text = the selected text; True when there is a selection.</summary>
        Public Function CanSearchSelection(ByRef text As String) As Boolean
            text = mSelection.SelectedText
            Return Not mSelection.IsEmpty
        End Function

        ''' <summary>The selected text when it is within one line, else the word at the caret.</summary>
        Public Function GetTextToSearchAtCursor() As String
            If Not mSelection.IsEmpty AndAlso mSelection.First.Y = mSelection.Last.Y Then Return mSelection.SelectedText
            Return GetTextAtCursor()
        End Function

    End Class

End Namespace
