' Stand-in for the editor component: the selection of a SyntaxEdit and the block operations on it.
Namespace QWhale.Editor

    Public Class Selection
        Private ReadOnly mOwner As SyntaxEdit
        Private mAnchor As Point
        Private mEnd As Point

        Friend Sub New(ByVal owner As SyntaxEdit)
            mOwner = owner
        End Sub

        Public Property Options As SelectionOptions
        Public Property BackColor As Color = SystemColors.Highlight
        Public Property ForeColor As Color = SystemColors.HighlightText
        Public Property InActiveBackColor As Color = SystemColors.Highlight
        Public Property InActiveForeColor As Color = SystemColors.HighlightText

        Private ReadOnly Property Source() As TextSource
            Get
                Return mOwner.Src
            End Get
        End Property

#Region "Range"

        ''' <summary>Start of the selection (the smaller point), clamped to the text.</summary>
        Friend ReadOnly Property First() As Point
            Get
                Dim a As Point = Source.Clamp(mAnchor), b As Point = Source.Clamp(mEnd)
                Return If(Less(a, b), a, b)
            End Get
        End Property

        Friend ReadOnly Property Last() As Point
            Get
                Dim a As Point = Source.Clamp(mAnchor), b As Point = Source.Clamp(mEnd)
                Return If(Less(a, b), b, a)
            End Get
        End Property

        Friend Shared Function Less(ByVal a As Point, ByVal b As Point) As Boolean
            Return a.Y < b.Y OrElse (a.Y = b.Y AndAlso a.X < b.X)
        End Function

        Public ReadOnly Property IsEmpty() As Boolean
            Get
                Return First = Last
            End Get
        End Property

        ''' <summary>Selects from anchor to the end point and puts the caret at the end point.</summary>
        Friend Sub SetRange(ByVal anchor As Point, ByVal endPoint As Point)
            mAnchor = Source.Clamp(anchor)
            mEnd = Source.Clamp(endPoint)
            mOwner.SetCaret(mEnd)
            mOwner.Invalidate()
        End Sub

        ''' <summary>Moves the caret; with extend the anchor stays, else the selection collapses.</summary>
        Friend Sub MoveTo(ByVal p As Point, ByVal extend As Boolean)
            If Not extend Then
                mAnchor = Source.Clamp(p)
            ElseIf IsEmpty Then
                mAnchor = Source.Position
            End If
            mEnd = Source.Clamp(p)
            mOwner.SetCaret(mEnd)
            mOwner.Invalidate()
        End Sub

        ''' <summary>Unselects (the text stays).</summary>
        Public Sub Clear()
            mAnchor = Source.Position
            mEnd = mAnchor
            mOwner.Invalidate()
        End Sub

        Public Sub SelectAll()
            Dim last As Integer = Source.Lines.Count - 1
            SetRange(Point.Empty, New Point(Source.Lines(last).Length, last))
        End Sub

        ''' <summary>Selects the caret line with its line break.</summary>
        Public Sub SelectLine()
            Dim y As Integer = Source.Position.Y
            If y + 1 < Source.Lines.Count Then
                SetRange(New Point(0, y), New Point(0, y + 1))
            Else
                SetRange(New Point(0, y), New Point(Source.Lines(y).Length, y))
            End If
        End Sub

        Public ReadOnly Property SelectedText() As String
            Get
                If IsEmpty Then Return ""
                Return Source.GetText(First, Last)
            End Get
        End Property

        ''' <summary>Bounds of the selection (or the caret) in client pixels.</summary>
        Public Function GetSelectionRectInPixels() As Rectangle
            Dim a As Point = If(IsEmpty, Source.Position, First)
            Dim b As Point = If(IsEmpty, Source.Position, Last)
            Dim pa As Point = mOwner.TextToClient(a)
            Dim pb As Point = mOwner.TextToClient(b)
            Dim h As Integer = mOwner.LineHeight
            If pa.Y = pb.Y Then Return New Rectangle(pa.X, pa.Y, Math.Max(1, pb.X - pa.X), h)
            Dim left As Integer = mOwner.TextLeft
            Return New Rectangle(left, pa.Y, Math.Max(1, mOwner.ClientSize.Width - left), pb.Y - pa.Y + h)
        End Function

#End Region

#Region "Editing"

        ''' <summary>Deletes the selected text; False when nothing is selected or the editor is read-only.</summary>
        Public Function Delete() As Boolean
            If IsEmpty OrElse mOwner.ReadOnly Then Return False
            Dim a As Point = First
            Source.DeleteText(a, Last)
            MoveTo(a, False)
            Return True
        End Function

        Public ReadOnly Property CanCopy() As Boolean
            Get
                Return Not IsEmpty
            End Get
        End Property

        Public ReadOnly Property CanCut() As Boolean
            Get
                Return Not IsEmpty AndAlso Not mOwner.ReadOnly
            End Get
        End Property

        Public ReadOnly Property CanPaste() As Boolean
            Get
                If mOwner.ReadOnly Then Return False
                Try
                    Return Clipboard.ContainsText()
                Catch
                    Return False
                End Try
            End Get
        End Property

        Public Sub Copy()
            If IsEmpty Then Return
            Try
                Clipboard.SetText(SelectedText)
            Catch
            End Try
        End Sub

        Public Sub Cut()
            If Not CanCut Then Return
            Copy()
            Delete()
        End Sub

        Public Sub Paste()
            If mOwner.ReadOnly Then Return
            Dim s As String = ""
            Try
                s = Clipboard.GetText()
            Catch
            End Try
            If String.IsNullOrEmpty(s) Then Return
            InsertString(s)
        End Sub

        ''' <summary>Replaces the selection (if any) with s; the caret goes after it.</summary>
        Friend Sub InsertString(ByVal s As String)
            If mOwner.ReadOnly Then Return
            Source.BeginGroup()
            Try
                Delete()
                Dim e As Point = Source.InsertText(Source.Position, s)
                MoveTo(e, False)
            Finally
                Source.EndGroup()
            End Try
        End Sub

        ''' <summary>First and last line of the block: the selected lines (a last line selected only up to column 0 is left out), else the caret line.</summary>
        Private Sub BlockLines(ByRef firstLine As Integer, ByRef lastLine As Integer)
            If IsEmpty Then
                firstLine = Source.Position.Y
                lastLine = firstLine
                Return
            End If
            firstLine = First.Y
            lastLine = Last.Y
            If Last.X = 0 AndAlso lastLine > firstLine Then lastLine -= 1
        End Sub

        ''' <summary>Selects the whole lines from firstLine to lastLine (up to the start of the next line).</summary>
        Private Sub SelectLines(ByVal firstLine As Integer, ByVal lastLine As Integer)
            If lastLine + 1 < Source.Lines.Count Then
                SetRange(New Point(0, firstLine), New Point(0, lastLine + 1))
            Else
                SetRange(New Point(0, firstLine), New Point(Source.Lines(lastLine).Length, lastLine))
            End If
        End Sub

        ''' <summary>
        ''' Replaces the text of each line of the block by what the delegate returns for it. The
        ''' flags are accepted for compatibility; the block is always made of whole lines. The
        ''' changed lines stay selected.
        ''' </summary>
        Public Sub ChangeBlock(ByVal action As StringEvent, ByVal allText As Boolean, ByVal wholeLines As Boolean)
            If action Is Nothing OrElse mOwner.ReadOnly Then Return
            Dim firstLine, lastLine As Integer
            If allText AndAlso IsEmpty Then
                firstLine = 0
                lastLine = Source.Lines.Count - 1
            Else
                BlockLines(firstLine, lastLine)
            End If
            Source.BeginGroup()
            Try
                For i As Integer = firstLine To lastLine
                    Dim s As String = Source.Lines(i)
                    Dim t As String = action(s)
                    If t Is Nothing Then t = ""
                    If t <> s Then Source.ReplaceText(New Point(0, i), New Point(s.Length, i), t)
                Next
            Finally
                Source.EndGroup(True)
            End Try
            SelectLines(firstLine, lastLine)
        End Sub

        ''' <summary>Adds one indent level (TabStops(0) columns) in front of each line of the block.</summary>
        Public Sub Indent()
            Dim unit As String = If(Source.Lines.UseSpaces, New String(" "c, Source.Lines.TabSize), ControlChars.Tab)
            ChangeBlock(Function(s) If(s.Length = 0, s, unit & s), False, True)
        End Sub

        ''' <summary>Removes one indent level (a tab or up to TabStops(0) spaces) from each line of the block.</summary>
        Public Sub UnIndent()
            Dim n As Integer = Source.Lines.TabSize
            ChangeBlock(Function(s)
                            If s.StartsWith(ControlChars.Tab) Then Return s.Substring(1)
                            Dim i As Integer = 0
                            While i < n AndAlso i < s.Length AndAlso s.Chars(i) = " "c
                                i += 1
                            End While
                            Return s.Substring(i)
                        End Function, False, True)
        End Sub

        ''' <summary>Reparses, then (when the lexer has SmartIndent) re-indents every line by the lexer's indent level; right after a ChangeBlock both are one undo step.</summary>
        Public Sub SmartFormatDocument()
            mOwner.SmartFormat()
        End Sub

#End Region

    End Class

End Namespace
