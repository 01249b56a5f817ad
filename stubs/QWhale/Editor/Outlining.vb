' Stand-in for the editor component: folding (Outlining) and the display lines that folding leaves visible.
Namespace QWhale.Editor

    ''' <summary>The fold ranges of an editor; a range with Visible = False hides its lines after the first.</summary>
    Public Class Outlining
        Implements ICollapsable

        Private ReadOnly mOwner As SyntaxEdit
        Friend ReadOnly Ranges As New List(Of QWhale.Syntax.OutlineRange)
        Private mMap As New List(Of Integer)
        Private mLineToDisplay As Integer() = New Integer() {0}
        Private mKey As Long = -1
        Private mVersion As Integer
        ''' <summary>Lines added or removed above a range's start (X) and end (Y) since the parser delivered it.</summary>
        Private ReadOnly mMoved As New Dictionary(Of QWhale.Syntax.OutlineRange, Point)

        Friend Sub New(ByVal owner As SyntaxEdit)
            mOwner = owner
        End Sub

        Public Property AllowOutlining As Boolean

        ''' <summary>Fills ranges with the live range objects, in start-line order.</summary>
        Public Function GetOutlineRanges(ByVal ranges As IList) As Integer Implements ICollapsable.GetOutlineRanges
            ranges.Clear()
            For Each r As QWhale.Syntax.OutlineRange In Me.Ranges
                ranges.Add(r)
            Next
            Return ranges.Count
        End Function

        ''' <summary>Takes the given range objects as they are.</summary>
        Public Sub SetOutlineRanges(ByVal ranges As IList) Implements ICollapsable.SetOutlineRanges
            Me.Ranges.Clear()
            If ranges IsNot Nothing Then
                For Each r As Object In ranges
                    If TypeOf r Is QWhale.Syntax.OutlineRange Then Me.Ranges.Add(DirectCast(r, QWhale.Syntax.OutlineRange))
                Next
            End If
            Me.Ranges.Sort(AddressOf CompareRanges)
            mMoved.Clear()
            Changed()
        End Sub

        ''' <summary>Lines were inserted (delta &gt; 0) or removed at line: ranges below move with their text until the next parse.</summary>
        Friend Sub LinesMoved(ByVal line As Integer, ByVal delta As Integer)
            If delta = Integer.MinValue Then
                Ranges.Clear()
                mMoved.Clear()
            Else
                For Each r As QWhale.Syntax.OutlineRange In Ranges
                    Dim d As Point = Nothing
                    mMoved.TryGetValue(r, d)
                    If r.StartPoint.Y + d.X >= line Then d.X += delta
                    If r.EndPoint.Y + d.Y >= line Then d.Y += delta
                    mMoved(r) = d
                Next
            End If
            Changed()
        End Sub

        ''' <summary>Current start line of a range (its parsed line moved by later edits).</summary>
        Friend Function StartOf(ByVal r As QWhale.Syntax.OutlineRange) As Integer
            Dim d As Point = Nothing
            mMoved.TryGetValue(r, d)
            Return r.StartPoint.Y + d.X
        End Function

        Friend Function EndOf(ByVal r As QWhale.Syntax.OutlineRange) As Integer
            Dim d As Point = Nothing
            mMoved.TryGetValue(r, d)
            Return r.EndPoint.Y + d.Y
        End Function

        ''' <summary>New ranges from the parser: a range keeps its collapsed state when one started on the same line before.</summary>
        Friend Sub ApplyParsed(ByVal ranges As IList)
            Dim collapsed As New HashSet(Of Integer)
            For Each r As QWhale.Syntax.OutlineRange In Me.Ranges
                If Not r.Visible Then collapsed.Add(StartOf(r))
            Next
            SetOutlineRanges(ranges)
            For Each r As QWhale.Syntax.OutlineRange In Me.Ranges
                If collapsed.Contains(r.StartPoint.Y) Then r.Visible = False
            Next
            Changed()
        End Sub

        Private Shared Function CompareRanges(ByVal a As QWhale.Syntax.OutlineRange, ByVal b As QWhale.Syntax.OutlineRange) As Integer
            If a.StartPoint.Y <> b.StartPoint.Y Then Return a.StartPoint.Y.CompareTo(b.StartPoint.Y)
            Return b.EndPoint.Y.CompareTo(a.EndPoint.Y)
        End Function

        Public Sub Assign(ByVal source As Outlining)
            If source Is Nothing Then Return
            AllowOutlining = source.AllowOutlining
        End Sub

        ''' <summary>Collapses or expands the innermost range starting on (else containing) the caret line.</summary>
        Public Sub ToggleOutlining()
            Dim r As QWhale.Syntax.OutlineRange = RangeAt(mOwner.Position.Y, False)
            If r Is Nothing Then r = RangeAt(mOwner.Position.Y, True)
            If r Is Nothing Then Return
            r.Visible = Not r.Visible
            If Not r.Visible Then mOwner.Position = New Point(0, StartOf(r))
            Changed()
        End Sub

        ''' <summary>The innermost foldable range that starts on the line (inside = or contains it).</summary>
        Friend Function RangeAt(ByVal line As Integer, ByVal inside As Boolean) As QWhale.Syntax.OutlineRange
            Dim found As QWhale.Syntax.OutlineRange = Nothing
            For Each r As QWhale.Syntax.OutlineRange In Ranges
                Dim a As Integer = StartOf(r), b As Integer = EndOf(r)
                If b <= a Then Continue For
                If a = line OrElse (inside AndAlso a < line AndAlso b >= line) Then found = r
            Next
            Return found
        End Function

        ''' <summary>Expands every collapsed range that hides the line.</summary>
        Friend Sub EnsureVisible(ByVal line As Integer)
            Dim any As Boolean = False
            For Each r As QWhale.Syntax.OutlineRange In Ranges
                If Not r.Visible AndAlso line > StartOf(r) AndAlso line <= EndOf(r) Then
                    r.Visible = True
                    any = True
                End If
            Next
            If any Then Changed()
        End Sub

        Friend Sub Changed()
            mVersion += 1
            mOwner.Invalidate()
        End Sub

        ''' <summary>Display row to text line; rebuilt when the line count, ranges or their Visible flags change.</summary>
        Friend Function Map() As List(Of Integer)
            Dim count As Integer = mOwner.Lines.Count
            Dim key As Long = count * 1000003L + mVersion
            For Each r As QWhale.Syntax.OutlineRange In Ranges
                If Not r.Visible Then key = key * 31 + StartOf(r) * 7919L + EndOf(r)
            Next
            If key = mKey AndAlso mMap.Count > 0 Then Return mMap
            Dim hidden(count - 1) As Boolean
            For Each r As QWhale.Syntax.OutlineRange In Ranges
                If r.Visible Then Continue For
                For l As Integer = Math.Max(0, StartOf(r) + 1) To Math.Min(EndOf(r), count - 1)
                    hidden(l) = True
                Next
            Next
            Dim rows As New List(Of Integer)(count)
            Dim toDisplay(count - 1) As Integer
            For l As Integer = 0 To count - 1
                If Not hidden(l) Then rows.Add(l)
                toDisplay(l) = Math.Max(0, rows.Count - 1)
            Next
            mMap = rows
            mLineToDisplay = toDisplay
            mKey = key
            Return mMap
        End Function

        Friend Function LineToDisplay(ByVal line As Integer) As Integer
            Map()
            If line < 0 Then Return 0
            If line >= mLineToDisplay.Length Then Return mMap.Count - 1
            Return mLineToDisplay(line)
        End Function

        Friend Function IsCollapsedStart(ByVal line As Integer) As Boolean
            For Each r As QWhale.Syntax.OutlineRange In Ranges
                If Not r.Visible AndAlso StartOf(r) = line AndAlso EndOf(r) > line Then Return True
            Next
            Return False
        End Function
    End Class

    ''' <summary>The lines as displayed (collapsed lines left out).</summary>
    Public Class DisplayLines
        Implements ICollapsable

        Private ReadOnly mOwner As SyntaxEdit

        Friend Sub New(ByVal owner As SyntaxEdit)
            mOwner = owner
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return mOwner.Outlining.Map().Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As String
            Get
                Dim map As List(Of Integer) = mOwner.Outlining.Map()
                If index < 0 OrElse index >= map.Count Then Return ""
                Return mOwner.Lines(map(index))
            End Get
        End Property

        ''' <summary>Display position (x = char, y = display row) to text position.</summary>
        Public Function DisplayPointToPoint(ByVal x As Integer, ByVal y As Integer) As Point
            Dim map As List(Of Integer) = mOwner.Outlining.Map()
            If map.Count = 0 Then Return New Point(x, 0)
            y = Math.Max(0, Math.Min(y, map.Count - 1))
            Return New Point(x, map(y))
        End Function

        Public Function GetOutlineRanges(ByVal ranges As IList) As Integer Implements ICollapsable.GetOutlineRanges
            Return mOwner.Outlining.GetOutlineRanges(ranges)
        End Function

        Public Sub SetOutlineRanges(ByVal ranges As IList) Implements ICollapsable.SetOutlineRanges
            mOwner.Outlining.SetOutlineRanges(ranges)
        End Sub
    End Class

End Namespace
