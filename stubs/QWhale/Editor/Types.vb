' Stand-in for the editor component: delegates, event arguments, bookmarks and the small interfaces of the editor.
Namespace QWhale.Editor

    ''' <summary>Changes one line of text (Selection.ChangeBlock).</summary>
    Public Delegate Function StringEvent(ByVal s As String) As String

    Public Class NotifyEventArgs
        Inherits EventArgs

        Private ReadOnly mState As NotifyState

        Public Sub New(ByVal state As NotifyState)
            mState = state
        End Sub

        Public ReadOnly Property State() As NotifyState
            Get
                Return mState
            End Get
        End Property
    End Class

    ''' <summary>What is being drawn: Line and Char in display coordinates, Style = lexer style index + 1.</summary>
    Public Class DrawInfo
        Public Property Style As Integer
        Public Property Line As Integer
        Public Property [Char] As Integer
        Public Property Text As String = ""
    End Class

    Public Class CustomDrawEventArgs
        Inherits EventArgs

        Public Sub New(ByVal stage As DrawStage, ByVal state As DrawState, ByVal info As DrawInfo, ByVal painter As Painter)
            DrawStage = stage
            DrawState = state
            DrawInfo = info
            Me.Painter = painter
        End Sub

        Public ReadOnly Property DrawStage As DrawStage
        Public ReadOnly Property DrawState As DrawState
        Public ReadOnly Property DrawInfo As DrawInfo
        Public ReadOnly Property Painter As Painter
    End Class

    ''' <summary>Colour and font style of the text chunk being drawn, and the character width.</summary>
    Public Class Painter
        Public Property TextColor As Color = SystemColors.WindowText
        Public Property FontStyle As FontStyle = FontStyle.Regular
        Public Property FontWidth As Integer = 8
        Public Property FontHeight As Integer = 16
    End Class

    ''' <summary>A mark on a text line; Index is free for the caller (line styles keep their style id there).</summary>
    Public Class BookMark
        Private mLine As Integer
        Private mChar As Integer
        Private ReadOnly mIndex As Integer

        Public Sub New(ByVal line As Integer, ByVal [char] As Integer, ByVal index As Integer)
            mLine = line
            mChar = [char]
            mIndex = index
        End Sub

        Public Property Line() As Integer
            Get
                Return mLine
            End Get
            Friend Set(ByVal value As Integer)
                mLine = value
            End Set
        End Property

        Public ReadOnly Property Position() As Point
            Get
                Return New Point(mChar, mLine)
            End Get
        End Property

        Public ReadOnly Property Index() As Integer
            Get
                Return mIndex
            End Get
        End Property
    End Class

    ''' <summary>A line style set on a line; Index is the id returned by AddLineStyle.</summary>
    Public Class LStyle
        Inherits BookMark

        Public Sub New(ByVal line As Integer, ByVal styleId As Integer)
            MyBase.New(line, 0, styleId)
        End Sub
    End Class

    Public Interface IBookMarks
        Inherits IEnumerable(Of BookMark)
        ReadOnly Property Count() As Integer
        Default ReadOnly Property Item(ByVal index As Integer) As BookMark
        Sub Add(ByVal bookMark As BookMark)
        Sub Clear()
        Sub ToggleBookMark(ByVal position As Point, ByVal index As Integer)
    End Interface

    ''' <summary>Access to the fold ranges (QWhale.Syntax.OutlineRange objects).</summary>
    Public Interface ICollapsable
        Function GetOutlineRanges(ByVal ranges As IList) As Integer
        Sub SetOutlineRanges(ByVal ranges As IList)
    End Interface

    Public Interface IWordBreak
        ''' <summary>Bounds of the word (or run of blanks or delimiter) at pos, both inclusive; False past the end.</summary>
        Function GetWord(ByVal s As String, ByVal pos As Integer, ByRef left As Integer, ByRef right As Integer) As Boolean
    End Interface

    ''' <summary>The text of an editor with its caret, marks and undo; can be shared by two editors.</summary>
    Public Interface ITextSource
        ReadOnly Property Lines() As TextLines
        ReadOnly Property BookMarks() As IBookMarks
        ReadOnly Property LineStyles() As SourceLineStyles
        Property Position() As Point
        Property State() As NotifyState
        Function BeginUpdate() As Integer
        Function EndUpdate() As Integer
        ReadOnly Property CanUndo() As Boolean
        ReadOnly Property CanRedo() As Boolean
        Function Undo() As Boolean
        Function Redo() As Boolean
        Sub FormatText()
    End Interface

    ''' <summary>Search settings kept between searches by the search dialog.</summary>
    Public Class SearchSettings
        Public Property SearchOptions As SearchOptions = SearchOptions.FindTextAtCursor
        Public Property ClearBookmarks As Boolean
        Public ReadOnly Property SearchList As IList = New ArrayList()
        Public ReadOnly Property ReplaceList As IList = New ArrayList()
    End Class

End Namespace
