' Stand-in for the editor component: the SyntaxEdit control (text, caret, keyboard and mouse, painting, folding, loading and saving).
Namespace QWhale.Editor

    Partial Public Class SyntaxEdit
        Inherits Control

        ''' <summary>A scroll bar that never takes the focus from the editor.</summary>
        Private Class NoFocusVScrollBar
            Inherits VScrollBar
            Public Sub New()
                SetStyle(ControlStyles.Selectable, False)
                TabStop = False
            End Sub
        End Class

        Private Class NoFocusHScrollBar
            Inherits HScrollBar
            Public Sub New()
                SetStyle(ControlStyles.Selectable, False)
                TabStop = False
            End Sub
        End Class

        Private mSource As TextSource
        Private mSelection As Selection
        Private mLexer As QWhale.Syntax.SyntaxParser
        Private ReadOnly mOutlining As Outlining
        Private ReadOnly mDisplayLines As DisplayLines
        Private ReadOnly mGutter As Gutter
        Private ReadOnly mEditMargin As EditMargin
        Private ReadOnly mLineStyles As New LineStyleTable()
        Private ReadOnly mPainter As New Painter()
        Private ReadOnly mPrinting As Printing
        Private mSearchDialog As QWhale.Editor.Dialogs.SearchDialog
        Private ReadOnly mVScroll As New NoFocusVScrollBar()
        Private ReadOnly mHScroll As New NoFocusHScrollBar()
        Private ReadOnly mReparseTimer As New Timer() With {.Interval = 400}
        Private ReadOnly mCaretTimer As New Timer() With {.Interval = 500}
        Private ReadOnly mFonts As New Dictionary(Of FontStyle, Font)
        Private mTopRow As Integer
        Private mLeftCol As Integer
        Private mScrollPending As Boolean
        Private mCaretOn As Boolean = True
        Private mDesiredCol As Integer = -1
        Private mMouseSelecting As Boolean
        Private mUpdatingScroll As Boolean
        Private mReadOnly As Boolean
        Private ReadOnly mTip As New ToolTip()
        Friend mTipText As String = ""
        Private mChordK As Boolean
        Friend mSnippetMenu As ContextMenuStrip

        Public Event ModifiedChanged As EventHandler
        Public Event SourceStateChanged As EventHandler(Of NotifyEventArgs)
        Public Event CustomDraw As EventHandler(Of CustomDrawEventArgs)

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            mOutlining = New Outlining(Me)
            mDisplayLines = New DisplayLines(Me)
            mGutter = New Gutter(Me)
            mEditMargin = New EditMargin(Me)
            mPrinting = New Printing(Me)
            mSelection = New Selection(Me)
            Source = New TextSource()
            BackColor = SystemColors.Window
            ForeColor = SystemColors.WindowText
            Cursor = Cursors.IBeam
            AllowDrop = True
            TabStop = True
            Font = New Font("Courier New", 10.0F)
            mVScroll.Dock = DockStyle.Right
            mHScroll.Dock = DockStyle.Bottom
            Controls.Add(mVScroll)
            Controls.Add(mHScroll)
            AddHandler mVScroll.ValueChanged, AddressOf OnScrollBar
            AddHandler mHScroll.ValueChanged, AddressOf OnScrollBar
            AddHandler mReparseTimer.Tick, AddressOf OnReparseTimer
            AddHandler mCaretTimer.Tick, AddressOf OnCaretTimer
        End Sub

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

#Region "Properties"

        ''' <summary>The text source; one source can be shared by several editors.</summary>
        Public Property Source() As ITextSource
            Get
                Return mSource
            End Get
            Set(ByVal value As ITextSource)
                If value Is Nothing Then value = New TextSource()
                If mSource IsNot Nothing Then
                    RemoveHandler mSource.Changed, AddressOf OnSourceChanged
                    RemoveHandler mSource.FormatRequested, AddressOf OnFormatRequested
                    RemoveHandler mSource.LinesMoved, AddressOf OnLinesMoved
                End If
                mSource = DirectCast(value, TextSource)
                AddHandler mSource.Changed, AddressOf OnSourceChanged
                AddHandler mSource.FormatRequested, AddressOf OnFormatRequested
                AddHandler mSource.LinesMoved, AddressOf OnLinesMoved
                If mLexer IsNot Nothing Then mLexer.Strings = mSource.Lines
                Invalidate()
            End Set
        End Property

        Friend ReadOnly Property Src() As TextSource
            Get
                Return mSource
            End Get
        End Property

        Public ReadOnly Property Lines() As TextLines
            Get
                Return mSource.Lines
            End Get
        End Property

        ''' <summary>The document text (lines joined by CR LF). Setting it loads the text.</summary>
        Public Overrides Property Text() As String
            Get
                If mSource Is Nothing Then Return ""
                Return mSource.Lines.Text
            End Get
            Set(ByVal value As String)
                If mSource Is Nothing Then Return
                LoadText(value)
            End Set
        End Property

        Public Property Selection() As Selection
            Get
                Return mSelection
            End Get
            Set(ByVal value As Selection)
                If value IsNot Nothing Then mSelection = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The parser that colours, folds and indents the text; Nothing for plain text.</summary>
        Public Property Lexer() As QWhale.Syntax.SyntaxParser
            Get
                Return mLexer
            End Get
            Set(ByVal value As QWhale.Syntax.SyntaxParser)
                If mLexer Is value Then Return
                If mLexer IsNot Nothing Then
                    RemoveHandler mLexer.Notified, AddressOf OnLexerNotified
                    RemoveHandler mLexer.OutlinesReady, AddressOf OnOutlinesReady
                End If
                mLexer = value
                mSource.Lexer = value
                If mLexer IsNot Nothing Then
                    mLexer.Strings = mSource.Lines
                    AddHandler mLexer.Notified, AddressOf OnLexerNotified
                    AddHandler mLexer.OutlinesReady, AddressOf OnOutlinesReady
                    ScheduleReparse()
                End If
                Invalidate()
            End Set
        End Property

        ''' <summary>The caret: X = character, Y = line. Setting it clears the selection.</summary>
        Public Property Position() As Point
            Get
                Return mSource.Position
            End Get
            Set(ByVal value As Point)
                mDesiredCol = -1
                mSelection.MoveTo(value, False)
            End Set
        End Property

        Public Property Modified() As Boolean
            Get
                Return mSource.Modified
            End Get
            Set(ByVal value As Boolean)
                mSource.Modified = value
            End Set
        End Property

        Public ReadOnly Property Outlining() As Outlining
            Get
                Return mOutlining
            End Get
        End Property

        Public ReadOnly Property DisplayLines() As DisplayLines
            Get
                Return mDisplayLines
            End Get
        End Property

        Public ReadOnly Property Printing() As Printing
            Get
                Return mPrinting
            End Get
        End Property

        Public ReadOnly Property LineStyles() As LineStyleTable
            Get
                Return mLineStyles
            End Get
        End Property

        Public ReadOnly Property Gutter() As Gutter
            Get
                Return mGutter
            End Get
        End Property

        Public ReadOnly Property EditMargin() As EditMargin
            Get
                Return mEditMargin
            End Get
        End Property

        Public ReadOnly Property Painter() As Painter
            Get
                Return mPainter
            End Get
        End Property

        Public ReadOnly Property SearchDialog() As QWhale.Editor.Dialogs.SearchDialog
            Get
                If mSearchDialog Is Nothing OrElse mSearchDialog.IsDisposed Then mSearchDialog = New QWhale.Editor.Dialogs.SearchDialog()
                Return mSearchDialog
            End Get
        End Property

        ''' <summary>Edits by keyboard, mouse and the selection commands are refused while set.</summary>
        Public Property [ReadOnly]() As Boolean
            Get
                Return mReadOnly
            End Get
            Set(ByVal value As Boolean)
                mReadOnly = value
            End Set
        End Property

        Public ReadOnly Property CodeCompletionHint As New CodeCompletionHint()
        Public ReadOnly Property Braces As New Braces()
        Public ReadOnly Property Scroll As New ScrollSettings()
        Public Property NavigateOptions As NavigateOptions
        Public Property AutoCorrectDelimiters As Char() = New Char() {}
        Public Property AutoCorrection As Boolean
        Public Property BorderStyle As QWhale.Common.EditBorderStyle
        Public Property DrawColumnsIndent As Boolean
        Public Property UseDefaultMenu As Boolean = True

#End Region

#Region "Source, lexer and parsing"

        Private Sub OnSourceChanged(ByVal state As NotifyState)
            If (state And NotifyState.TextChanged) <> 0 AndAlso (state And NotifyState.UndoChanged) <> 0 Then ScheduleReparse()
            If (state And NotifyState.PositionChanged) <> 0 Then
                mOutlining.EnsureVisible(mSource.Position.Y)
                ScrollToCaret()
            End If
            RaiseEvent SourceStateChanged(Me, New NotifyEventArgs(state))
            If (state And NotifyState.ModifiedChanged) <> 0 Then RaiseEvent ModifiedChanged(Me, EventArgs.Empty)
            Invalidate()
        End Sub

        Private Sub OnLinesMoved(ByVal line As Integer, ByVal delta As Integer)
            mOutlining.LinesMoved(line, delta)
        End Sub

        Private Sub OnFormatRequested(ByVal sender As Object, ByVal e As EventArgs)
            Reparse()
            Invalidate()
        End Sub

        Private Sub OnLexerNotified(ByVal sender As Object, ByVal e As EventArgs)
            Invalidate()
        End Sub

        Private Sub OnOutlinesReady(ByVal sender As Object, ByVal e As QWhale.Syntax.OutlinesEventArgs)
            mOutlining.ApplyParsed(e.Ranges)
        End Sub

        ''' <summary>Reparses after edits once typing pauses.</summary>
        Private Sub ScheduleReparse()
            If mLexer Is Nothing Then Return
            mReparseTimer.Stop()
            mReparseTimer.Start()
        End Sub

        Private Sub OnReparseTimer(ByVal sender As Object, ByVal e As EventArgs)
            Try
                Reparse()
            Catch ex As Exception
                Debug.WriteLine(ex.ToString())
            End Try
            Invalidate()
        End Sub

        ''' <summary>Lets the lexer parse the whole text now.</summary>
        Friend Sub Reparse()
            mReparseTimer.Stop()
            If mLexer IsNot Nothing Then mLexer.ReparseText()
        End Sub

        ''' <summary>Reparses, then re-indents all lines by the lexer's smart indent when its options ask for it.</summary>
        Friend Sub SmartFormat()
            If mLexer Is Nothing Then Return
            Reparse()
            If (mLexer.Options And QWhale.Syntax.SyntaxOptions.SmartIndent) = 0 OrElse mReadOnly Then
                Invalidate()
                Return
            End If
            Dim caret As Point = mSource.Position
            mSource.BeginGroup(True)
            Try
                For i As Integer = 0 To mSource.Lines.Count - 1
                    Dim s As String = mSource.Lines(i)
                    Dim body As String = s.TrimStart(" "c, ControlChars.Tab)
                    Dim indent As String = If(body.Length = 0, "", Lines.IndentString(mLexer.GetSmartIndent(i, True) * Lines.TabSize))
                    Dim oldIndent As Integer = s.Length - body.Length
                    If indent.Length = oldIndent AndAlso s.StartsWith(indent) Then Continue For
                    mSource.ReplaceText(New Point(0, i), New Point(oldIndent, i), indent)
                    If caret.Y = i Then caret.X = Math.Max(indent.Length, caret.X + indent.Length - oldIndent)
                Next
            Finally
                mSource.EndGroup()
            End Try
            If caret <> mSource.Position Then mSelection.MoveTo(caret, False)
            Invalidate()
        End Sub

#End Region

#Region "Loading and saving"

        ''' <summary>Replaces the text; marks, undo and Modified are reset and the lexer reparses at once.</summary>
        Private Sub LoadText(ByVal s As String)
            mSource.SetText(s)
            mSelection.Clear()
            mTopRow = 0
            mLeftCol = 0
            Reparse()
            Invalidate()
        End Sub

        ''' <summary>Loads the rest of the reader as the text.</summary>
        Public Sub LoadStream(ByVal reader As System.IO.TextReader)
            LoadText(reader.ReadToEnd())
        End Sub

        ''' <summary>Writes the text (lines joined by CR LF) to the writer.</summary>
        Public Sub SaveStream(ByVal writer As System.IO.TextWriter)
            writer.Write(mSource.Lines.Text)
            writer.Flush()
        End Sub

        ''' <summary>Loads a file (Latin-1 unless it has a byte order mark).</summary>
        Public Sub LoadFile(ByVal fileName As String)
            Using reader As New System.IO.StreamReader(fileName, System.Text.Encoding.GetEncoding("iso-8859-1"), True)
                LoadStream(reader)
            End Using
        End Sub

#End Region

#Region "Caret and words"

        ''' <summary>Moves the caret to the start of the line and scrolls it into view.</summary>
        Public Sub MoveToLine(ByVal line As Integer)
            Position = New Point(0, line)
        End Sub

        ''' <summary>Sets the caret without touching the selection (used by Selection).</summary>
        Friend Sub SetCaret(ByVal p As Point)
            mSource.Position = p
            mCaretOn = True
            ScrollToCaret()
        End Sub

        ''' <summary>The word (letters, digits, "_") at or just before the caret, or "".</summary>
        Public Function GetTextAtCursor() As String
            Dim p As Point = mSource.Position
            Dim s As String = Lines(p.Y)
            Dim l, r As Integer
            For Each x As Integer In New Integer() {p.X, p.X - 1}
                If Lines.GetWord(s, x, l, r) AndAlso TextLines.CharKind(s.Chars(x)) = 0 Then Return s.Substring(l, r - l + 1)
            Next
            Return ""
        End Function

        ''' <summary>Client coordinates to display position (X = character, Y = display row).</summary>
        Public Function ScreenToDisplay(ByVal x As Integer, ByVal y As Integer) As Point
            Dim row As Integer = mTopRow + Math.Max(0, y) \ LineHeight
            Dim line As Integer = mDisplayLines.DisplayPointToPoint(0, row).Y
            Dim col As Integer = mLeftCol + CInt(Math.Round((x - TextLeft) / CharWidth))
            Return New Point(CharAtColumn(Lines(line), Math.Max(0, col)), row)
        End Function

        ''' <summary>Client coordinates to a text position inside the text.</summary>
        Friend Function ClientToText(ByVal x As Integer, ByVal y As Integer) As Point
            Dim rows As Integer = mDisplayLines.Count
            Dim row As Integer = Math.Max(0, Math.Min(rows - 1, mTopRow + CInt(Math.Floor(y / LineHeight))))
            Dim line As Integer = mDisplayLines.DisplayPointToPoint(0, row).Y
            Dim col As Integer = mLeftCol + CInt(Math.Round((x - TextLeft) / CharWidth))
            Return New Point(CharAtColumn(Lines(line), Math.Max(0, col)), line)
        End Function

        ''' <summary>Top-left client pixel of a text position.</summary>
        Friend Function TextToClient(ByVal p As Point) As Point
            Dim row As Integer = mOutlining.LineToDisplay(p.Y)
            Dim col As Integer = ColumnOf(Lines(Math.Min(p.Y, Lines.Count - 1)), p.X)
            Return New Point(TextLeft + (col - mLeftCol) * CharWidth, (row - mTopRow) * LineHeight)
        End Function

        ''' <summary>Display column of a character index (tabs expanded).</summary>
        Friend Function ColumnOf(ByVal s As String, ByVal index As Integer) As Integer
            Dim col As Integer = 0
            Dim tab As Integer = Lines.TabSize
            For i As Integer = 0 To Math.Min(index, s.Length) - 1
                If s.Chars(i) = ControlChars.Tab Then col = (col \ tab + 1) * tab Else col += 1
            Next
            Return col + Math.Max(0, index - s.Length)
        End Function

        ''' <summary>Character index nearest to a display column.</summary>
        Friend Function CharAtColumn(ByVal s As String, ByVal column As Integer) As Integer
            Dim col As Integer = 0
            Dim tab As Integer = Lines.TabSize
            For i As Integer = 0 To s.Length - 1
                Dim nextCol As Integer = If(s.Chars(i) = ControlChars.Tab, (col \ tab + 1) * tab, col + 1)
                If column < nextCol Then Return If(column - col <= nextCol - column, i, i + 1)
                col = nextCol
            Next
            Return s.Length
        End Function

#End Region

#Region "Layout and scrolling"

        Friend ReadOnly Property CharWidth() As Integer
            Get
                Return Math.Max(1, mPainter.FontWidth)
            End Get
        End Property

        Friend ReadOnly Property LineHeight() As Integer
            Get
                Return Math.Max(1, mPainter.FontHeight)
            End Get
        End Property

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            For Each f As Font In mFonts.Values
                f.Dispose()
            Next
            mFonts.Clear()
            Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp)
                Dim w As SizeF = g.MeasureString(New String("M"c, 40), Font, PointF.Empty, StringFormat.GenericTypographic)
                mPainter.FontWidth = Math.Max(1, CInt(Math.Round(w.Width / 40)))
            End Using
            mPainter.FontHeight = Math.Max(1, CInt(Math.Ceiling(Font.GetHeight())) + 1)
            Invalidate()
        End Sub

        Private Function GetFont(ByVal style As FontStyle) As Font
            Dim f As Font = Nothing
            If Not mFonts.TryGetValue(style, f) Then
                f = New Font(Font, style)
                mFonts(style) = f
            End If
            Return f
        End Function

        Private ReadOnly Property GutterWidth() As Integer
            Get
                Dim o As GutterOptions = mGutter.Options
                Dim w As Integer = 0
                If (o And GutterOptions.ShowGutter) <> 0 Then w = mGutter.Width
                If (o And GutterOptions.PaintLineNumbers) <> 0 Then
                    Dim digits As Integer = Math.Max(2, Lines.Count.ToString().Length)
                    w = Math.Max(mGutter.Width, mGutter.LineNumbersLeftIndent + digits * CharWidth + mGutter.LineNumbersRightIndent)
                End If
                Return w
            End Get
        End Property

        Private ReadOnly Property OutlineWidth() As Integer
            Get
                Return If(mOutlining.AllowOutlining, 12, 0)
            End Get
        End Property

        Friend ReadOnly Property TextLeft() As Integer
            Get
                Return GutterWidth + OutlineWidth + 3
            End Get
        End Property

        Private ReadOnly Property TextAreaHeight() As Integer
            Get
                Return ClientSize.Height - If(mHScroll.Visible, mHScroll.Height, 0)
            End Get
        End Property

        Private ReadOnly Property TextAreaWidth() As Integer
            Get
                Return ClientSize.Width - If(mVScroll.Visible, mVScroll.Width, 0)
            End Get
        End Property

        Private ReadOnly Property VisibleRows() As Integer
            Get
                Return Math.Max(1, TextAreaHeight \ LineHeight)
            End Get
        End Property

        Private ReadOnly Property VisibleColumns() As Integer
            Get
                Return Math.Max(1, (TextAreaWidth - TextLeft) \ CharWidth)
            End Get
        End Property

        ''' <summary>Scrolls so that the caret is inside the visible rows and columns; a view without room for a character does so once it has its size.</summary>
        Friend Sub ScrollToCaret()
            If Not IsHandleCreated Then Return
            mScrollPending = TextAreaHeight < LineHeight OrElse TextAreaWidth - TextLeft < CharWidth
            If mScrollPending Then Return
            Dim p As Point = mSource.Position
            Dim row As Integer = mOutlining.LineToDisplay(p.Y)
            If row < mTopRow Then mTopRow = row
            If row >= mTopRow + VisibleRows Then mTopRow = row - VisibleRows + 1
            Dim col As Integer = ColumnOf(Lines(p.Y), p.X)
            If col < mLeftCol Then mLeftCol = Math.Max(0, col - 4)
            If col >= mLeftCol + VisibleColumns Then mLeftCol = col - VisibleColumns + 4
            UpdateScrollBars()
            Invalidate()
        End Sub

        Private Sub UpdateScrollBars()
            If mUpdatingScroll Then Return
            mUpdatingScroll = True
            Try
                Dim rows As Integer = mDisplayLines.Count
                mTopRow = Math.Max(0, Math.Min(mTopRow, rows - 1))
                mVScroll.Minimum = 0
                mVScroll.LargeChange = VisibleRows
                mVScroll.Maximum = Math.Max(0, rows - 1 + VisibleRows - 1)
                mVScroll.Value = Math.Min(mTopRow, mVScroll.Maximum)
                Dim cols As Integer = 0
                For Each s As String In Lines
                    If s.Length > cols Then cols = s.Length
                Next
                cols = Math.Max(cols + 8, mLeftCol + VisibleColumns)
                mHScroll.Minimum = 0
                mHScroll.LargeChange = VisibleColumns
                mHScroll.Maximum = cols
                mHScroll.Value = Math.Min(mLeftCol, mHScroll.Maximum)
            Finally
                mUpdatingScroll = False
            End Try
        End Sub

        Private Sub OnScrollBar(ByVal sender As Object, ByVal e As EventArgs)
            If mUpdatingScroll Then Return
            mTopRow = mVScroll.Value
            mLeftCol = mHScroll.Value
            Invalidate()
        End Sub

        Private Sub ScrollRows(ByVal delta As Integer)
            mTopRow = Math.Max(0, Math.Min(mDisplayLines.Count - 1, mTopRow + delta))
            UpdateScrollBars()
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            If mScrollPending Then ScrollToCaret() Else UpdateScrollBars()
        End Sub

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            OnFontChanged(EventArgs.Empty)
            UpdateScrollBars()
        End Sub

#End Region

#Region "Keyboard"

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Left, Keys.Right, Keys.Up, Keys.Down, Keys.Tab, Keys.Enter, Keys.Home, Keys.End,
                     Keys.PageUp, Keys.PageDown, Keys.Escape
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>Typed characters belong to the editor, never to mnemonics of the form's menus and tool bars.</summary>
        Protected Overrides Function IsInputChar(ByVal charCode As Char) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Ctrl+K X opens the code snippets. The shortcut keys of the editor's context menu are
        ''' offered to its items, as Mono leaves them unprocessed for a control's menu.
        ''' </summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If mChordK Then
                mChordK = False
                If (keyData And Keys.KeyCode) = Keys.X Then
                    CodeSnippets()
                    Return True
                End If
            ElseIf keyData = (Keys.Control Or Keys.K) Then
                mChordK = True
                Return True
            End If
            If ContextMenuStrip IsNot Nothing Then
                For Each item As ToolStripItem In ContextMenuStrip.Items
                    Dim mi As ToolStripMenuItem = TryCast(item, ToolStripMenuItem)
                    If mi IsNot Nothing AndAlso mi.Enabled AndAlso mi.ShortcutKeys = keyData AndAlso keyData <> Keys.None Then
                        mi.PerformClick()
                        Return True
                    End If
                Next
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            Dim p As Point = mSource.Position
            Dim shift As Boolean = e.Shift
            Dim handled As Boolean = True
            Select Case e.KeyCode
                Case Keys.Left
                    If e.Control Then
                        MoveCaret(WordLeft(p), shift)
                    ElseIf p.X > 0 Then
                        MoveCaret(New Point(p.X - 1, p.Y), shift)
                    ElseIf p.Y > 0 Then
                        Dim prev As Integer = mDisplayLines.DisplayPointToPoint(0, mOutlining.LineToDisplay(p.Y) - 1).Y
                        MoveCaret(New Point(Lines(prev).Length, prev), shift)
                    End If
                Case Keys.Right
                    If e.Control Then
                        MoveCaret(WordRight(p), shift)
                    ElseIf p.X < Lines(p.Y).Length Then
                        MoveCaret(New Point(p.X + 1, p.Y), shift)
                    Else
                        Dim row As Integer = mOutlining.LineToDisplay(p.Y) + 1
                        If row < mDisplayLines.Count Then MoveCaret(New Point(0, mDisplayLines.DisplayPointToPoint(0, row).Y), shift)
                    End If
                Case Keys.Up
                    If e.Control Then ScrollRows(-1) Else MoveRows(-1, shift)
                Case Keys.Down
                    If e.Control Then ScrollRows(1) Else MoveRows(1, shift)
                Case Keys.PageUp
                    MoveRows(-VisibleRows, shift)
                Case Keys.PageDown
                    MoveRows(VisibleRows, shift)
                Case Keys.Home
                    If e.Control Then
                        MoveCaret(Point.Empty, shift)
                    Else
                        Dim s As String = Lines(p.Y)
                        Dim first As Integer = s.Length - s.TrimStart(" "c, ControlChars.Tab).Length
                        MoveCaret(New Point(If(p.X = first, 0, first), p.Y), shift)
                    End If
                Case Keys.End
                    If e.Control Then
                        Dim last As Integer = Lines.Count - 1
                        MoveCaret(New Point(Lines(last).Length, last), shift)
                    Else
                        MoveCaret(New Point(Lines(p.Y).Length, p.Y), shift)
                    End If
                Case Keys.Back
                    If Not mSelection.Delete() AndAlso Not mReadOnly Then
                        If p.X > 0 Then
                            mSource.DeleteText(New Point(p.X - 1, p.Y), p)
                        ElseIf p.Y > 0 Then
                            mSource.DeleteText(New Point(Lines(p.Y - 1).Length, p.Y - 1), p)
                        End If
                        mSelection.Clear()
                    End If
                Case Keys.Delete
                    If e.Shift Then
                        mSelection.Cut()
                    ElseIf Not mSelection.Delete() AndAlso Not mReadOnly Then
                        If p.X < Lines(p.Y).Length Then
                            mSource.DeleteText(p, New Point(p.X + 1, p.Y))
                        ElseIf p.Y < Lines.Count - 1 Then
                            mSource.DeleteText(p, New Point(0, p.Y + 1))
                        End If
                        mSelection.Clear()
                    End If
                Case Keys.Enter
                    NewLine()
                Case Keys.Tab
                    If mSelection.First.Y <> mSelection.Last.Y Then
                        If shift Then mSelection.UnIndent() Else mSelection.Indent()
                    ElseIf Not shift AndAlso Not mReadOnly Then
                        Dim col As Integer = ColumnOf(Lines(p.Y), p.X)
                        Dim tab As Integer = Lines.TabSize
                        mSelection.InsertString(If(Lines.UseSpaces, New String(" "c, tab - col Mod tab), ControlChars.Tab))
                    End If
                Case Keys.Insert
                    If e.Control Then
                        mSelection.Copy()
                    ElseIf shift Then
                        mSelection.Paste()
                    End If
                Case Keys.A
                    If e.Control Then mSelection.SelectAll() Else handled = False
                Case Keys.C
                    If e.Control Then mSelection.Copy() Else handled = False
                Case Keys.X
                    If e.Control Then mSelection.Cut() Else handled = False
                Case Keys.V
                    If e.Control Then mSelection.Paste() Else handled = False
                Case Keys.Z
                    If e.Control AndAlso Not mReadOnly Then mSource.Undo() Else handled = False
                Case Keys.Y
                    If e.Control AndAlso Not mReadOnly Then mSource.Redo() Else handled = False
                Case Else
                    handled = False
            End Select
            If handled Then
                e.Handled = True
                If e.KeyCode <> Keys.Up AndAlso e.KeyCode <> Keys.Down AndAlso e.KeyCode <> Keys.PageUp AndAlso e.KeyCode <> Keys.PageDown Then mDesiredCol = -1
                mCaretOn = True
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse mReadOnly OrElse e.KeyChar < " "c OrElse e.KeyChar = ChrW(127) Then Return
            If Not mSelection.IsEmpty Then
                mSelection.InsertString(e.KeyChar.ToString())
            Else
                mSource.TypeText(mSource.Position, e.KeyChar.ToString())
                mSelection.Clear()
            End If
            mDesiredCol = -1
            e.Handled = True
            ' The parser's completion characters open parameter info, its stop characters close it.
            If mLexer IsNot Nothing AndAlso (mLexer.Options And QWhale.Syntax.SyntaxOptions.CodeCompletion) <> 0 Then
                If Array.IndexOf(mLexer.CodeCompletionChars, e.KeyChar) >= 0 Then
                    ShowTip(TypedParameterTip())
                ElseIf Array.IndexOf(mLexer.CodeCompletionStopChars, e.KeyChar) >= 0 Then
                    ShowTip("")
                End If
            End If
        End Sub

        Private Sub MoveCaret(ByVal p As Point, ByVal extend As Boolean)
            mSelection.MoveTo(p, extend)
        End Sub

        ''' <summary>Moves the caret by display rows, keeping the column.</summary>
        Private Sub MoveRows(ByVal delta As Integer, ByVal extend As Boolean)
            Dim p As Point = mSource.Position
            If mDesiredCol < 0 Then mDesiredCol = ColumnOf(Lines(p.Y), p.X)
            Dim row As Integer = Math.Max(0, Math.Min(mDisplayLines.Count - 1, mOutlining.LineToDisplay(p.Y) + delta))
            Dim line As Integer = mDisplayLines.DisplayPointToPoint(0, row).Y
            If Math.Abs(delta) > 1 Then
                mTopRow = Math.Max(0, Math.Min(mDisplayLines.Count - 1, mTopRow + delta))
                UpdateScrollBars()
            End If
            Dim col As Integer = mDesiredCol
            MoveCaret(New Point(CharAtColumn(Lines(line), col), line), extend)
            mDesiredCol = col
        End Sub

        Private Function WordLeft(ByVal p As Point) As Point
            If p.X = 0 Then Return If(p.Y > 0, New Point(Lines(p.Y - 1).Length, p.Y - 1), p)
            Dim s As String = Lines(p.Y)
            Dim x As Integer = p.X
            While x > 0 AndAlso TextLines.CharKind(s.Chars(x - 1)) = 1
                x -= 1
            End While
            If x > 0 Then
                Dim kind As Integer = TextLines.CharKind(s.Chars(x - 1))
                While x > 0 AndAlso TextLines.CharKind(s.Chars(x - 1)) = kind
                    x -= 1
                End While
            End If
            Return New Point(x, p.Y)
        End Function

        Private Function WordRight(ByVal p As Point) As Point
            Dim s As String = Lines(p.Y)
            If p.X >= s.Length Then Return If(p.Y < Lines.Count - 1, New Point(0, p.Y + 1), p)
            Dim x As Integer = p.X
            Dim kind As Integer = TextLines.CharKind(s.Chars(x))
            While x < s.Length AndAlso TextLines.CharKind(s.Chars(x)) = kind
                x += 1
            End While
            While x < s.Length AndAlso TextLines.CharKind(s.Chars(x)) = 1
                x += 1
            End While
            Return New Point(x, p.Y)
        End Function

        ''' <summary>
        ''' Breaks the line at the caret. The new line is indented by the lexer's smart indent
        ''' (level × TabStops(0)) when its options have SmartIndent, else like the line above.
        ''' </summary>
        Private Sub NewLine()
            If mReadOnly Then Return
            mSource.BeginGroup()
            Try
                mSelection.Delete()
                Dim p As Point = mSource.Position
                Dim above As String = Lines(p.Y)
                Dim tail As String = above.Substring(p.X)
                Dim blanks As Integer = tail.Length - tail.TrimStart(" "c, ControlChars.Tab).Length
                If blanks > 0 Then mSource.DeleteText(p, New Point(p.X + blanks, p.Y))
                mSource.InsertText(p, ControlChars.CrLf)
                Dim columns As Integer
                If mLexer IsNot Nothing AndAlso (mLexer.Options And QWhale.Syntax.SyntaxOptions.SmartIndent) <> 0 Then
                    columns = mLexer.GetSmartIndent(p.Y + 1, True) * Lines.TabSize
                Else
                    columns = ColumnOf(above, above.Length - above.TrimStart(" "c, ControlChars.Tab).Length)
                End If
                Dim e As Point = mSource.InsertText(New Point(0, p.Y + 1), Lines.IndentString(columns))
                mSelection.MoveTo(e, False)
            Finally
                mSource.EndGroup()
            End Try
        End Sub

#End Region

#Region "Mouse"

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If CanFocus AndAlso Not Focused Then Focus()
            If e.Button <> MouseButtons.Left Then
                If e.Button = MouseButtons.Right AndAlso mSelection.IsEmpty AndAlso e.X >= TextLeft Then Position = ClientToText(e.X, e.Y)
                Return
            End If
            Dim p As Point = ClientToText(e.X, e.Y)
            If e.X < TextLeft Then
                If mOutlining.AllowOutlining AndAlso e.X >= GutterWidth Then
                    Dim r As QWhale.Syntax.OutlineRange = mOutlining.RangeAt(p.Y, False)
                    If r IsNot Nothing Then
                        r.Visible = Not r.Visible
                        mOutlining.Changed()
                        UpdateScrollBars()
                        Return
                    End If
                End If
                mSelection.SetRange(New Point(0, p.Y), If(p.Y + 1 < Lines.Count, New Point(0, p.Y + 1), New Point(Lines(p.Y).Length, p.Y)))
                Return
            End If
            If e.Clicks = 2 Then
                Dim l, r As Integer
                If Lines.GetWord(Lines(p.Y), Math.Min(p.X, Math.Max(0, Lines(p.Y).Length - 1)), l, r) Then
                    mSelection.SetRange(New Point(l, p.Y), New Point(r + 1, p.Y))
                End If
                Return
            End If
            mDesiredCol = -1
            MoveCaret(p, (ModifierKeys And Keys.Shift) <> 0)
            mMouseSelecting = True
            Capture = True
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If mMouseSelecting AndAlso e.Button = MouseButtons.Left Then
                If e.Y < 0 Then ScrollRows(-1)
                If e.Y > TextAreaHeight Then ScrollRows(1)
                MoveCaret(ClientToText(e.X, e.Y), True)
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            mMouseSelecting = False
            Capture = False
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            ScrollRows(-Math.Sign(e.Delta) * 3)
        End Sub

        ''' <summary>Dragged text may be dropped (copied if the source allows it, else moved); other data is left to the handlers.</summary>
        Protected Overrides Sub OnDragOver(ByVal e As DragEventArgs)
            MyBase.OnDragOver(e)
            If mReadOnly OrElse Not e.Data.GetDataPresent(GetType(String)) Then Return
            e.Effect = If((e.AllowedEffect And DragDropEffects.Copy) <> 0, DragDropEffects.Copy, e.AllowedEffect And DragDropEffects.Move)
        End Sub

        ''' <summary>Inserts dropped text at the text position under the mouse, as one undo step.</summary>
        Protected Overrides Sub OnDragDrop(ByVal e As DragEventArgs)
            MyBase.OnDragDrop(e)
            If mReadOnly OrElse Not e.Data.GetDataPresent(GetType(String)) Then Return
            Dim p As Point = PointToClient(New Point(e.X, e.Y))
            Position = ClientToText(p.X, p.Y)
            mSelection.InsertString(CStr(e.Data.GetData(GetType(String))))
            If CanFocus Then Focus()
        End Sub

#End Region

#Region "Focus and caret"

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            mCaretOn = True
            mCaretTimer.Start()
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e)
            mCaretTimer.Stop()
            Invalidate()
        End Sub

        Private Sub OnCaretTimer(ByVal sender As Object, ByVal e As EventArgs)
            mCaretOn = Not mCaretOn
            Dim p As Point = TextToClient(mSource.Position)
            Invalidate(New Rectangle(p.X - 1, p.Y, 3, LineHeight))
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                mReparseTimer.Dispose()
                mTip.Dispose()
                mCaretTimer.Dispose()
                For Each f As Font In mFonts.Values
                    f.Dispose()
                Next
                mFonts.Clear()
            End If
            MyBase.Dispose(disposing)
        End Sub

#End Region

#Region "Painting"

        ''' <summary>Raises CustomDraw for one chunk of text; the handler may change the painter's colour and font style.</summary>
        Friend Sub RaiseCustomDraw(ByVal e As CustomDrawEventArgs)
            RaiseEvent CustomDraw(Me, e)
        End Sub

        ''' <summary>Splits a line into coloured chunks: the tokens of the source's lexer (of the editor that set it), or one chunk of plain text.</summary>
        Friend Function LexLine(ByVal line As Integer, ByVal s As String) As List(Of QWhale.Syntax.LexToken)
            Dim lexer As QWhale.Syntax.SyntaxParser = If(mSource.Lexer, mLexer)
            If lexer IsNot Nothing Then
                Try
                    Dim tokens As List(Of QWhale.Syntax.LexToken) = lexer.LexLine(line, s)
                    If tokens IsNot Nothing Then Return tokens
                Catch ex As Exception
                    Debug.WriteLine(ex.ToString())
                End Try
            End If
            Dim plain As New List(Of QWhale.Syntax.LexToken)
            If s.Length > 0 Then plain.Add(New QWhale.Syntax.LexToken With {.Start = 0, .Length = s.Length, .Token = -1, .Style = -1})
            Return plain
        End Function

        ''' <summary>The lexer style with this index, or Nothing.</summary>
        Friend Function GetLexStyle(ByVal index As Integer) As QWhale.Syntax.LexStyle
            Dim lexer As QWhale.Syntax.SyntaxParser = If(mSource.Lexer, mLexer)
            If lexer Is Nothing OrElse index < 0 Then Return Nothing
            Try
                If index >= lexer.Scheme.LexStyles.Count Then Return Nothing
                Return lexer.Scheme.LexStyles(index)
            Catch
                Return Nothing
            End Try
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim lh As Integer = LineHeight, cw As Integer = CharWidth
            Dim textLeft As Integer = Me.TextLeft
            Dim width As Integer = TextAreaWidth, height As Integer = TextAreaHeight
            g.Clear(BackColor)
            Dim map As List(Of Integer) = mOutlining.Map()
            mTopRow = Math.Max(0, Math.Min(mTopRow, map.Count - 1))
            Dim selFirst As Point = mSelection.First, selLast As Point = mSelection.Last
            Dim format As StringFormat = StringFormat.GenericTypographic
            g.SetClip(New Rectangle(textLeft - 2, 0, Math.Max(0, width - textLeft + 2), height))
            For row As Integer = mTopRow To Math.Min(map.Count - 1, mTopRow + VisibleRows)
                Dim line As Integer = map(row)
                Dim s As String = Lines(line)
                Dim y As Integer = (row - mTopRow) * lh
                Dim endX As Integer = textLeft + (ColumnOf(s, s.Length) - mLeftCol) * cw
                ' Line style background (past the end of line for BeyondEol).
                Dim ls As LineStyleInfo = mLineStyles.GetStyle(mSource.LineStyles.GetLineStyle(line))
                If ls IsNot Nothing AndAlso Not ls.BackColor.IsEmpty Then
                    Dim right As Integer = If((ls.Options And LineStyleOptions.BeyondEol) <> 0, width, Math.Max(endX, textLeft + cw))
                    Using b As New SolidBrush(ls.BackColor)
                        g.FillRectangle(b, textLeft - 2, y, right - textLeft + 2, lh)
                    End Using
                End If
                ' Selection background.
                Dim sa As Integer = -1, sb As Integer = -1
                If selFirst <> selLast AndAlso line >= selFirst.Y AndAlso line <= selLast.Y Then
                    sa = If(line = selFirst.Y, selFirst.X, 0)
                    sb = If(line = selLast.Y, selLast.X, s.Length)
                    Dim x1 As Integer = textLeft + (ColumnOf(s, sa) - mLeftCol) * cw
                    Dim x2 As Integer = textLeft + (ColumnOf(s, sb) - mLeftCol) * cw + If(line < selLast.Y, cw, 0)
                    Using b As New SolidBrush(If(Focused, mSelection.BackColor, mSelection.InActiveBackColor))
                        g.FillRectangle(b, x1, y, x2 - x1, lh)
                    End Using
                End If
                ' Text, chunk by chunk, in the lexer's styles as changed by CustomDraw handlers.
                For Each tok As QWhale.Syntax.LexToken In LexLine(line, s)
                    If tok.Length <= 0 OrElse tok.Start >= s.Length Then Continue For
                    Dim chunk As String = s.Substring(tok.Start, Math.Min(tok.Length, s.Length - tok.Start))
                    Dim style As QWhale.Syntax.LexStyle = GetLexStyle(tok.Style)
                    mPainter.TextColor = If(style IsNot Nothing AndAlso Not style.ForeColor.IsEmpty, style.ForeColor, ForeColor)
                    mPainter.FontStyle = If(style IsNot Nothing, style.FontStyle, FontStyle.Regular)
                    Dim x As Integer = textLeft + (ColumnOf(s, tok.Start) - mLeftCol) * cw
                    If style IsNot Nothing AndAlso Not style.BackColor.IsEmpty AndAlso style.BackColor <> BackColor AndAlso style.BackColor.A > 0 Then
                        Using b As New SolidBrush(style.BackColor)
                            g.FillRectangle(b, x, y, (ColumnOf(s, tok.Start + chunk.Length) - ColumnOf(s, tok.Start)) * cw, lh)
                        End Using
                    End If
                    Dim info As New DrawInfo With {.Style = tok.Style + 1, .Line = row, .Char = tok.Start, .Text = chunk}
                    RaiseCustomDraw(New CustomDrawEventArgs(DrawStage.Before, DrawState.Text, info, mPainter))
                    DrawChunk(g, s, tok.Start, chunk, y, mPainter.TextColor, mPainter.FontStyle, sa, sb)
                Next
                ' Collapsed fold marker.
                If mOutlining.IsCollapsedStart(line) Then
                    Dim bx As Integer = endX + cw
                    g.DrawRectangle(Pens.Gray, bx, y + 1, 3 * cw + 2, lh - 3)
                    Using f As Font = New Font(Font, FontStyle.Regular)
                        g.DrawString("...", f, Brushes.Gray, bx + 1, y, format)
                    End Using
                End If
            Next
            ' Column marks.
            If mEditMargin.ColumnsVisible AndAlso mEditMargin.ColumnPositions IsNot Nothing Then
                Using pen As New Pen(mEditMargin.ColumnsColor)
                    For Each c As Integer In mEditMargin.ColumnPositions
                        Dim x As Integer = textLeft + (c - mLeftCol) * cw
                        If x > textLeft Then g.DrawLine(pen, x, 0, x, height)
                    Next
                End Using
            End If
            ' Caret.
            If Focused AndAlso mCaretOn Then
                Dim cp As Point = TextToClient(mSource.Position)
                g.FillRectangle(Brushes.Black, cp.X, cp.Y, 2, lh)
            End If
            g.ResetClip()
            PaintGutter(g, map, height)
            If BorderStyle <> QWhale.Common.EditBorderStyle.None Then ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            If Not mUpdatingScroll AndAlso (mVScroll.LargeChange <> VisibleRows OrElse mVScroll.Maximum <> Math.Max(0, map.Count - 1 + VisibleRows - 1)) Then UpdateScrollBars()
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>Draws a chunk at its columns (tabs expanded); the part inside [selStart, selEnd) in the selection colour.</summary>
        Private Sub DrawChunk(ByVal g As Graphics, ByVal s As String, ByVal start As Integer, ByVal chunk As String, ByVal y As Integer,
                              ByVal color As Color, ByVal style As FontStyle, ByVal selStart As Integer, ByVal selEnd As Integer)
            Dim f As Font = GetFont(style)
            Dim cw As Integer = CharWidth
            Dim left As Integer = TextLeft
            Dim i As Integer = 0
            While i < chunk.Length
                ' Runs of characters without tabs and with the same selection state are drawn at once.
                Dim inSel As Boolean = start + i >= selStart AndAlso start + i < selEnd
                Dim j As Integer = i
                While j < chunk.Length AndAlso chunk.Chars(j) <> ControlChars.Tab AndAlso (start + j >= selStart AndAlso start + j < selEnd) = inSel
                    j += 1
                End While
                If j = i Then
                    i += 1
                    Continue While
                End If
                Dim x As Integer = left + (ColumnOf(s, start + i) - mLeftCol) * cw
                If x < ClientSize.Width AndAlso x + (j - i) * cw > left - cw Then
                    Using b As New SolidBrush(If(inSel, If(Focused, mSelection.ForeColor, mSelection.InActiveForeColor), color))
                        g.DrawString(chunk.Substring(i, j - i), f, b, x, y, StringFormat.GenericTypographic)
                    End Using
                End If
                i = j
            End While
        End Sub

        Private Sub PaintGutter(ByVal g As Graphics, ByVal map As List(Of Integer), ByVal height As Integer)
            Dim gw As Integer = GutterWidth, ow As Integer = OutlineWidth, lh As Integer = LineHeight
            If gw + ow = 0 Then Return
            Using b As New SolidBrush(mGutter.BackColor)
                g.FillRectangle(b, 0, 0, gw, height)
            End Using
            If gw > 0 Then g.DrawLine(SystemPens.ControlDark, gw - 1, 0, gw - 1, height)
            Dim numbers As Boolean = (mGutter.Options And GutterOptions.PaintLineNumbers) <> 0
            Using numberBrush As New SolidBrush(mGutter.LineNumbersForeColor), f As New Font(Font, FontStyle.Regular)
                For row As Integer = mTopRow To Math.Min(map.Count - 1, mTopRow + VisibleRows)
                    Dim line As Integer = map(row)
                    Dim y As Integer = (row - mTopRow) * lh
                    If gw > 0 AndAlso DirectCast(mSource.BookMarks, BookMarkList).FindLine(line) IsNot Nothing Then
                        Dim size As Integer = Math.Min(lh - 4, 12)
                        Dim r As New Rectangle(3, y + (lh - size) \ 2, size, size)
                        g.FillRectangle(Brushes.SteelBlue, r)
                        g.DrawRectangle(Pens.Navy, r)
                    End If
                    If numbers Then
                        Dim text As String = (line + 1).ToString()
                        Dim x As Integer = gw - mGutter.LineNumbersRightIndent - text.Length * CharWidth - 2
                        g.DrawString(text, f, numberBrush, x, y, StringFormat.GenericTypographic)
                    End If
                    If ow > 0 Then
                        Dim r As QWhale.Syntax.OutlineRange = mOutlining.RangeAt(line, False)
                        If r IsNot Nothing Then
                            Dim box As New Rectangle(gw + 2, y + (lh - 9) \ 2, 8, 8)
                            g.FillRectangle(Brushes.White, box)
                            g.DrawRectangle(Pens.Gray, box)
                            g.DrawLine(Pens.Black, box.Left + 2, box.Top + 4, box.Right - 2, box.Top + 4)
                            If Not r.Visible Then g.DrawLine(Pens.Black, box.Left + 4, box.Top + 2, box.Left + 4, box.Bottom - 2)
                        End If
                    End If
                Next
            End Using
        End Sub

#End Region

#Region "Other commands"

        ''' <summary>Asks for a line number and moves the caret there.</summary>
        Public Function DisplayGotoLineDialog(ByVal owner As IWin32Window) As DialogResult
            Using dlg As New QWhale.Editor.Dialogs.GotoLineDialog(Lines.Count, Position.Y + 1)
                Dim result As DialogResult = dlg.ShowDialog(owner)
                If result = DialogResult.OK Then
                    MoveToLine(dlg.LineNumber - 1)
                    Focus()
                End If
                Return result
            End Using
        End Function

        ''' <summary>Shows the declaration of the word at the caret: the parser's parameter info for a Sub or Function, else the declarations of that name.</summary>
        Public Sub QuickInfo()
            Dim word As String = GetTextAtCursor()
            Dim text As String = ParameterTip(word, -1)
            If text = "" Then
                Dim members As QWhale.Syntax.ListMembers = AskParser(word, -1, False)
                Dim lines As New List(Of String)
                For i As Integer = 0 To If(members Is Nothing, 0, members.Count) - 1
                    Dim m As QWhale.Syntax.ListMember = TryCast(members(i), QWhale.Syntax.ListMember)
                    If m IsNot Nothing AndAlso String.Equals(m.Name, word, StringComparison.OrdinalIgnoreCase) Then lines.Add(m.Description)
                Next
                text = String.Join(ControlChars.CrLf, lines)
            End If
            ShowTip(text)
        End Sub

        ''' <summary>The members the parser gives for word at the caret line; Nothing without a parser or word.</summary>
        Private Function AskParser(ByVal word As String, ByVal paramIndex As Integer, ByVal parameterInfo As Boolean) As QWhale.Syntax.ListMembers
            If mLexer Is Nothing OrElse String.IsNullOrEmpty(word) Then Return Nothing
            Dim e As New QWhale.Syntax.CodeCompletionArgs With {.Word = word, .Line = Position.Y, .ParamIndex = paramIndex, .ParameterInfo = parameterInfo}
            mLexer.CodeCompletion(e)
            Return e.Provider
        End Function

        ''' <summary>
        ''' The parser's parameter info for word, a line per declaration (tags of the current
        ''' parameter dropped); with ShowParameterTip the current parameter follows on its own line.
        ''' </summary>
        Private Function ParameterTip(ByVal word As String, ByVal paramIndex As Integer) As String
            Dim members As QWhale.Syntax.ListMembers = AskParser(word, paramIndex, True)
            Dim lines As New List(Of String)
            For i As Integer = 0 To If(members Is Nothing, 0, members.Count) - 1
                Dim m As QWhale.Syntax.ListMember = TryCast(members(i), QWhale.Syntax.ListMember)
                If m Is Nothing Then Continue For
                lines.Add(m.DisplayText & m.GetParamText(True).Replace("<b>", "").Replace("</b>", ""))
                If (CodeCompletionHint.CompletionFlags And CodeCompletionFlags.ShowParameterTip) <> 0 AndAlso m.Parameters IsNot Nothing AndAlso
                   paramIndex >= 0 AndAlso paramIndex < m.Parameters.Length Then lines.Add(m.Parameters(paramIndex).Text)
            Next
            Return String.Join(ControlChars.CrLf, lines)
        End Function

        ''' <summary>Parameter info for the call the caret is in: the name before the open bracket, the parameter by the commas after it.</summary>
        Private Function TypedParameterTip() As String
            Dim p As Point = mSource.Position
            Dim s As String = Lines(p.Y)
            Dim depth As Integer = 0, commas As Integer = 0
            For i As Integer = Math.Min(p.X, s.Length) - 1 To 0 Step -1
                Select Case s.Chars(i)
                    Case ")"c
                        depth += 1
                    Case ","c
                        If depth = 0 Then commas += 1
                    Case "("c
                        If depth > 0 Then
                            depth -= 1
                        Else
                            Dim j As Integer = s.Substring(0, i).TrimEnd().Length - 1
                            Dim l, r As Integer
                            If j >= 0 AndAlso Lines.GetWord(s, j, l, r) Then Return ParameterTip(s.Substring(l, r - l + 1), commas)
                            Return ""
                        End If
                End Select
            Next
            Return ""
        End Function

        ''' <summary>Shows text as a tip below the caret ("" hides the tip).</summary>
        Private Sub ShowTip(ByVal text As String)
            mTipText = text
            If text = "" Then
                mTip.Hide(Me)
            ElseIf Visible Then
                Dim p As Point = TextToClient(mSource.Position)
                mTip.Show(text, Me, p.X, p.Y + LineHeight, 8000)
            End If
        End Sub

        ''' <summary>Offers the lexer's code snippets in a menu at the caret; the chosen one is inserted, its lines indented like the caret's line.</summary>
        Public Sub CodeSnippets()
            If mLexer Is Nothing OrElse mReadOnly Then Return
            Dim snippets = mLexer.CodeSnippets
            If snippets Is Nothing OrElse snippets.Items.Count = 0 Then Return
            Dim menu As New ContextMenuStrip()
            mSnippetMenu = menu
            Dim line As String = Lines(mSource.Position.Y)
            Dim indent As String = line.Substring(0, line.Length - line.TrimStart(" "c, ControlChars.Tab).Length)
            For Each snippet In snippets.Items
                Dim code As String = TextSource.SplitLines(snippet.Code).Aggregate(Function(a, b) a & ControlChars.CrLf & indent & b)
                menu.Items.Add(snippet.Title, Nothing, Sub(s, e) mSelection.InsertString(code))
            Next
            Dim p As Point = TextToClient(mSource.Position)
            menu.Show(Me, New Point(p.X, p.Y + LineHeight))
        End Sub

#End Region

    End Class

End Namespace
