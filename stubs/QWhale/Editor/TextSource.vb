' Stand-in for the editor component: the text source (lines, caret, bookmarks, line styles, undo and redo).
Namespace QWhale.Editor

    Public Class TextSource
        Implements ITextSource

        ''' <summary>The lexer of the editor that set it last: editors sharing this source colour the text with it (printing).</summary>
        Friend Lexer As QWhale.Syntax.SyntaxParser

        ''' <summary>One edit: Text inserted at Start (IsInsert) or removed from Start.</summary>
        Private Class UndoRecord
            Public IsInsert As Boolean
            Public Start As Point
            Public Text As String
            Public Group As Integer
            Public Caret As Point
        End Class

        Private ReadOnly mLines As TextLines
        Private ReadOnly mBookMarks As BookMarkList
        Private ReadOnly mLineStyles As SourceLineStyles
        Private mPosition As Point
        Private mState As NotifyState
        Private mModified As Boolean
        Private mUpdateCount As Integer
        Private mPending As NotifyState
        Private ReadOnly mUndo As New List(Of UndoRecord)
        Private ReadOnly mRedo As New List(Of UndoRecord)
        Private mGroupDepth As Integer
        Private mGroup As Integer
        Private mUndoing As Boolean
        Private mTyping As Boolean
        Private mSavedTop As UndoRecord
        Private mBlockGroup As Integer

        ''' <summary>Raised with what changed (deferred while BeginUpdate is open).</summary>
        Friend Event Changed(ByVal state As NotifyState)
        ''' <summary>Raised by FormatText: editors reparse and repaint.</summary>
        Friend Event FormatRequested As EventHandler
        ''' <summary>Raised after an edit: first line, lines added (negative = removed), column of the edit.</summary>
        Friend Event LinesMoved(ByVal line As Integer, ByVal delta As Integer)

        Public Sub New()
            mLines = New TextLines(Me)
            mBookMarks = New BookMarkList(Me)
            mLineStyles = New SourceLineStyles(Me)
        End Sub

        Public ReadOnly Property Lines() As TextLines Implements ITextSource.Lines
            Get
                Return mLines
            End Get
        End Property

        Public ReadOnly Property BookMarks() As IBookMarks Implements ITextSource.BookMarks
            Get
                Return mBookMarks
            End Get
        End Property

        Public ReadOnly Property LineStyles() As SourceLineStyles Implements ITextSource.LineStyles
            Get
                Return mLineStyles
            End Get
        End Property

        ''' <summary>The caret: X = character, Y = line. Kept inside the text.</summary>
        Public Property Position() As Point Implements ITextSource.Position
            Get
                Return mPosition
            End Get
            Set(ByVal value As Point)
                value = Clamp(value)
                If value = mPosition Then Return
                mPosition = value
                mTyping = False
                RaiseChanged(NotifyState.TextChanged Or NotifyState.PositionChanged)
            End Set
        End Property

        Public Property State() As NotifyState Implements ITextSource.State
            Get
                Return mState
            End Get
            Set(ByVal value As NotifyState)
                mState = value
            End Set
        End Property

        Public Property Modified() As Boolean
            Get
                Return mModified
            End Get
            Set(ByVal value As Boolean)
                mSavedTop = If(value, New UndoRecord(), TopRecord())
                SetModified(value)
            End Set
        End Property

        Private Sub SetModified(ByVal value As Boolean)
            If value = mModified Then Return
            mModified = value
            RaiseChanged(NotifyState.ModifiedChanged)
        End Sub

        Public Function BeginUpdate() As Integer Implements ITextSource.BeginUpdate
            mUpdateCount += 1
            Return mUpdateCount
        End Function

        Public Function EndUpdate() As Integer Implements ITextSource.EndUpdate
            If mUpdateCount > 0 Then mUpdateCount -= 1
            If mUpdateCount = 0 AndAlso mPending <> NotifyState.None Then
                Dim s As NotifyState = mPending
                mPending = NotifyState.None
                RaiseChanged(s)
            End If
            Return mUpdateCount
        End Function

        Friend Sub RaiseChanged(ByVal state As NotifyState)
            mState = mState Or state
            If mUpdateCount > 0 Then
                mPending = mPending Or state
            Else
                RaiseEvent Changed(state)
            End If
        End Sub

        Public Sub FormatText() Implements ITextSource.FormatText
            RaiseEvent FormatRequested(Me, EventArgs.Empty)
        End Sub

#Region "Text and edits"

        Friend Function Clamp(ByVal p As Point) As Point
            Dim y As Integer = Math.Max(0, Math.Min(p.Y, mLines.Items.Count - 1))
            Dim x As Integer = Math.Max(0, Math.Min(p.X, mLines.Items(y).Length))
            Return New Point(x, y)
        End Function

        ''' <summary>Splits text into lines at CR LF, LF or CR.</summary>
        Friend Shared Function SplitLines(ByVal s As String) As String()
            If s Is Nothing Then s = ""
            Return s.Replace(ControlChars.CrLf, ControlChars.Lf).Replace(ControlChars.Cr, ControlChars.Lf).Split(ControlChars.Lf)
        End Function

        ''' <summary>Replaces the whole text: caret, marks and undo are reset, Modified becomes False.</summary>
        Friend Sub SetText(ByVal s As String)
            mLines.Items.Clear()
            mLines.Items.AddRange(SplitLines(s))
            mBookMarks.Items.Clear()
            mLineStyles.Items.Clear()
            mUndo.Clear()
            mRedo.Clear()
            mPosition = Point.Empty
            RaiseEvent LinesMoved(0, Integer.MinValue)
            RaiseChanged(NotifyState.TextChanged Or NotifyState.UndoChanged Or NotifyState.PositionChanged)
            Modified = False
        End Sub

        Friend Function GetText(ByVal a As Point, ByVal b As Point) As String
            If a.Y = b.Y Then Return mLines.Items(a.Y).Substring(a.X, b.X - a.X)
            Dim sb As New System.Text.StringBuilder(mLines.Items(a.Y).Substring(a.X))
            For i As Integer = a.Y + 1 To b.Y - 1
                sb.Append(ControlChars.CrLf).Append(mLines.Items(i))
            Next
            sb.Append(ControlChars.CrLf).Append(mLines.Items(b.Y).Substring(0, b.X))
            Return sb.ToString()
        End Function

        ''' <summary>Inserts s (may hold line breaks) at p and returns the point after it.</summary>
        Friend Function InsertText(ByVal p As Point, ByVal s As String) As Point
            p = Clamp(p)
            If String.IsNullOrEmpty(s) Then Return p
            Dim parts As String() = SplitLines(s)
            Dim line As String = mLines.Items(p.Y)
            Dim head As String = line.Substring(0, p.X)
            Dim tail As String = line.Substring(p.X)
            Dim endPoint As Point
            If parts.Length = 1 Then
                mLines.Items(p.Y) = head & parts(0) & tail
                endPoint = New Point(p.X + parts(0).Length, p.Y)
            Else
                mLines.Items(p.Y) = head & parts(0)
                Dim added As New List(Of String)
                For i As Integer = 1 To parts.Length - 1
                    added.Add(parts(i))
                Next
                added(added.Count - 1) &= tail
                mLines.Items.InsertRange(p.Y + 1, added)
                endPoint = New Point(parts(parts.Length - 1).Length, p.Y + parts.Length - 1)
                ' Marks on the line move down with its text when the break comes before any text.
                Dim first As Integer = If(p.X = 0 AndAlso line.Length > 0, p.Y, p.Y + 1)
                ShiftMarks(first, parts.Length - 1)
                RaiseEvent LinesMoved(first, parts.Length - 1)
            End If
            Record(True, p, String.Join(ControlChars.CrLf, parts))
            If mPosition.Y > p.Y OrElse (mPosition.Y = p.Y AndAlso mPosition.X >= p.X) Then
                If mPosition.Y = p.Y Then
                    mPosition = New Point(endPoint.X + (mPosition.X - p.X), endPoint.Y)
                Else
                    mPosition = New Point(mPosition.X, mPosition.Y + parts.Length - 1)
                End If
            End If
            AfterEdit()
            Return endPoint
        End Function

        ''' <summary>Removes the text from a to b and returns it.</summary>
        Friend Function DeleteText(ByVal a As Point, ByVal b As Point) As String
            a = Clamp(a)
            b = Clamp(b)
            If b.Y < a.Y OrElse (b.Y = a.Y AndAlso b.X < a.X) Then
                Dim t As Point = a : a = b : b = t
            End If
            If a = b Then Return ""
            Dim removed As String = GetText(a, b)
            Dim wholeLines As Boolean = (a.X = 0 AndAlso b.X = 0)
            mLines.Items(a.Y) = mLines.Items(a.Y).Substring(0, a.X) & mLines.Items(b.Y).Substring(b.X)
            If b.Y > a.Y Then
                mLines.Items.RemoveRange(a.Y + 1, b.Y - a.Y)
                If wholeLines Then
                    DropMarks(a.Y, b.Y - 1)
                    ShiftMarks(b.Y, a.Y - b.Y)
                    RaiseEvent LinesMoved(b.Y, a.Y - b.Y)
                Else
                    DropMarks(a.Y + 1, b.Y)
                    ShiftMarks(b.Y + 1, a.Y - b.Y)
                    RaiseEvent LinesMoved(b.Y + 1, a.Y - b.Y)
                End If
            End If
            Record(False, a, removed)
            If mPosition.Y > b.Y OrElse (mPosition.Y = b.Y AndAlso mPosition.X >= b.X) Then
                If mPosition.Y = b.Y Then
                    mPosition = New Point(a.X + mPosition.X - b.X, a.Y)
                Else
                    mPosition = New Point(mPosition.X, mPosition.Y - (b.Y - a.Y))
                End If
            ElseIf mPosition.Y > a.Y OrElse (mPosition.Y = a.Y AndAlso mPosition.X > a.X) Then
                mPosition = a
            End If
            AfterEdit()
            Return removed
        End Function

        Friend Function ReplaceText(ByVal a As Point, ByVal b As Point, ByVal s As String) As Point
            BeginGroup()
            Try
                DeleteText(a, b)
                Return InsertText(a, s)
            Finally
                EndGroup()
            End Try
        End Function

        Private Sub AfterEdit()
            If mUndoing Then Return
            mRedo.Clear()
            UpdateModified()
            RaiseChanged(NotifyState.TextChanged Or NotifyState.UndoChanged)
        End Sub

        Private Sub ShiftMarks(ByVal fromLine As Integer, ByVal delta As Integer)
            For Each m As BookMark In mBookMarks.Items
                If m.Line >= fromLine Then m.Line += delta
            Next
            For Each m As BookMark In mLineStyles.Items
                If m.Line >= fromLine Then m.Line += delta
            Next
        End Sub

        Private Sub DropMarks(ByVal firstLine As Integer, ByVal lastLine As Integer)
            mBookMarks.Items.RemoveAll(Function(m) m.Line >= firstLine AndAlso m.Line <= lastLine)
            mLineStyles.Items.RemoveAll(Function(m) m.Line >= firstLine AndAlso m.Line <= lastLine)
        End Sub

#End Region

#Region "Undo"

        ''' <summary>
        ''' Edits until the matching EndGroup are undone as one step; with afterBlock they join the
        ''' step on top when that is a block change (EndGroup(True)) and nothing came after it.
        ''' </summary>
        Friend Sub BeginGroup(Optional ByVal afterBlock As Boolean = False)
            Dim join As Boolean = afterBlock AndAlso mBlockGroup = mGroup AndAlso TopRecord() IsNot Nothing AndAlso TopRecord().Group = mGroup
            If mGroupDepth = 0 AndAlso Not join Then mGroup += 1
            mGroupDepth += 1
            mTyping = False
        End Sub

        Friend Sub EndGroup(Optional ByVal isBlock As Boolean = False)
            If mGroupDepth > 0 Then mGroupDepth -= 1
            If isBlock AndAlso mGroupDepth = 0 Then mBlockGroup = mGroup
        End Sub

        ''' <summary>Typed characters: consecutive ones are undone together.</summary>
        Friend Sub TypeText(ByVal p As Point, ByVal s As String)
            Dim last As UndoRecord = If(mUndo.Count > 0, mUndo(mUndo.Count - 1), Nothing)
            Dim join As Boolean = mTyping AndAlso last IsNot Nothing AndAlso last.IsInsert AndAlso
                last.Start.Y = p.Y AndAlso last.Start.X + last.Text.Length = p.X AndAlso s <> " "
            If mGroupDepth = 0 AndAlso Not join Then mGroup += 1
            mGroupDepth += 1
            InsertText(p, s)
            mGroupDepth -= 1
            mTyping = True
        End Sub

        Private Sub Record(ByVal isInsert As Boolean, ByVal p As Point, ByVal s As String)
            If mUndoing Then Return
            If mGroupDepth = 0 Then mGroup += 1
            mTyping = False
            mUndo.Add(New UndoRecord With {.IsInsert = isInsert, .Start = p, .Text = s, .Group = mGroup, .Caret = mPosition})
        End Sub

        Public ReadOnly Property CanUndo() As Boolean Implements ITextSource.CanUndo
            Get
                Return mUndo.Count > 0
            End Get
        End Property

        Public ReadOnly Property CanRedo() As Boolean Implements ITextSource.CanRedo
            Get
                Return mRedo.Count > 0
            End Get
        End Property

        Public Function Undo() As Boolean Implements ITextSource.Undo
            Return Replay(mUndo, mRedo, True)
        End Function

        Public Function Redo() As Boolean Implements ITextSource.Redo
            Return Replay(mRedo, mUndo, False)
        End Function

        ''' <summary>
        ''' Takes the top group from one stack, applies it (undo: inverted, newest first; redo: as
        ''' recorded, oldest first, as the records lie reversed on the redo stack) and pushes the
        ''' records onto the other stack.
        ''' </summary>
        Private Function Replay(ByVal fromStack As List(Of UndoRecord), ByVal toStack As List(Of UndoRecord), ByVal reverse As Boolean) As Boolean
            If fromStack.Count = 0 Then Return False
            Dim group As Integer = fromStack(fromStack.Count - 1).Group
            Dim caret As Point = mPosition
            mUndoing = True
            Try
                While fromStack.Count > 0 AndAlso fromStack(fromStack.Count - 1).Group = group
                    Dim r As UndoRecord = fromStack(fromStack.Count - 1)
                    fromStack.RemoveAt(fromStack.Count - 1)
                    If r.IsInsert = reverse Then
                        Dim parts As String() = SplitLines(r.Text)
                        Dim e As Point = If(parts.Length = 1, New Point(r.Start.X + r.Text.Length, r.Start.Y),
                                            New Point(parts(parts.Length - 1).Length, r.Start.Y + parts.Length - 1))
                        DeleteText(r.Start, e)
                        caret = If(reverse, r.Caret, r.Start)
                    Else
                        Dim e As Point = InsertText(r.Start, r.Text)
                        caret = If(reverse, r.Caret, e)
                    End If
                    toStack.Add(r)
                End While
            Finally
                mUndoing = False
            End Try
            mTyping = False
            mBlockGroup = 0
            Position = caret
            UpdateModified()
            RaiseChanged(NotifyState.UndoChanged Or NotifyState.TextChanged)
            Return True
        End Function

        Private Function TopRecord() As UndoRecord
            If mUndo.Count = 0 Then Return Nothing
            Return mUndo(mUndo.Count - 1)
        End Function

        ''' <summary>Modified = the undo stack differs from the one at the last save point.</summary>
        Private Sub UpdateModified()
            SetModified(TopRecord() IsNot mSavedTop)
        End Sub

#End Region

    End Class

    ''' <summary>The bookmarks of a source, kept in line order.</summary>
    Public Class BookMarkList
        Implements IBookMarks

        Private ReadOnly mOwner As TextSource
        Friend ReadOnly Items As New List(Of BookMark)

        Friend Sub New(ByVal owner As TextSource)
            mOwner = owner
        End Sub

        Public ReadOnly Property Count() As Integer Implements IBookMarks.Count
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As BookMark Implements IBookMarks.Item
            Get
                Return Items(index)
            End Get
        End Property

        ''' <summary>Adds in line order; a bookmark already on that line is replaced.</summary>
        Public Sub Add(ByVal bookMark As BookMark) Implements IBookMarks.Add
            Items.RemoveAll(Function(m) m.Line = bookMark.Line)
            Dim i As Integer = 0
            While i < Items.Count AndAlso Items(i).Line < bookMark.Line
                i += 1
            End While
            Items.Insert(i, bookMark)
            mOwner.RaiseChanged(NotifyState.BookMarkChanged)
        End Sub

        Public Sub Clear() Implements IBookMarks.Clear
            Items.Clear()
            mOwner.RaiseChanged(NotifyState.BookMarkChanged)
        End Sub

        Public Sub ToggleBookMark(ByVal position As Point, ByVal index As Integer) Implements IBookMarks.ToggleBookMark
            If Items.RemoveAll(Function(m) m.Line = position.Y) > 0 Then
                mOwner.RaiseChanged(NotifyState.BookMarkChanged)
            Else
                Add(New BookMark(position.Y, position.X, index))
            End If
        End Sub

        Friend Function FindLine(ByVal line As Integer) As BookMark
            Return Items.Find(Function(m) m.Line = line)
        End Function

        Public Function GetEnumerator() As IEnumerator(Of BookMark) Implements IEnumerable(Of BookMark).GetEnumerator
            Return Items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class

    ''' <summary>The line styles set on the lines of a source (ids from SyntaxEdit.LineStyles).</summary>
    Public Class SourceLineStyles
        Private ReadOnly mOwner As TextSource
        Friend ReadOnly Items As New List(Of BookMark)

        Friend Sub New(ByVal owner As TextSource)
            mOwner = owner
        End Sub

        Public Sub SetLineStyle(ByVal line As Integer, ByVal styleId As Integer)
            If Items.Exists(Function(m) m.Line = line AndAlso m.Index = styleId) Then Return
            Items.Add(New LStyle(line, styleId))
            mOwner.RaiseChanged(NotifyState.BookMarkChanged)
        End Sub

        Public Sub ToggleLineStyle(ByVal line As Integer, ByVal styleId As Integer)
            If Items.RemoveAll(Function(m) m.Line = line AndAlso m.Index = styleId) = 0 Then
                Items.Add(New LStyle(line, styleId))
            End If
            mOwner.RaiseChanged(NotifyState.BookMarkChanged)
        End Sub

        ''' <summary>Fills list with the LStyle objects of the line and returns their number.</summary>
        Public Function GetLineStyles(ByVal line As Integer, ByVal list As IList) As Integer
            list.Clear()
            For Each m As BookMark In Items
                If m.Line = line Then list.Add(m)
            Next
            Return list.Count
        End Function

        ''' <summary>Id of the last style set on the line, or -1.</summary>
        Friend Function GetLineStyle(ByVal line As Integer) As Integer
            Dim id As Integer = -1
            For Each m As BookMark In Items
                If m.Line = line Then id = m.Index
            Next
            Return id
        End Function

        Public Sub Clear()
            Items.Clear()
            mOwner.RaiseChanged(NotifyState.BookMarkChanged)
        End Sub
    End Class

End Namespace
