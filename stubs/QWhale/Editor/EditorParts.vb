' Stand-in for the editor component: the small settings objects of SyntaxEdit (gutter, margin, braces, scrolling, line styles, code completion hint).
Namespace QWhale.Editor

    Public Class Gutter
        Private ReadOnly mOwner As SyntaxEdit
        Private mOptions As GutterOptions = GutterOptions.ShowGutter
        Private mWidth As Integer = 20
        Private mForeColor As Color = Color.Teal

        Friend Sub New(ByVal owner As SyntaxEdit)
            mOwner = owner
        End Sub

        Public Property Options() As GutterOptions
            Get
                Return mOptions
            End Get
            Set(ByVal value As GutterOptions)
                mOptions = value
                mOwner.Invalidate()
            End Set
        End Property

        Public Property Width() As Integer
            Get
                Return mWidth
            End Get
            Set(ByVal value As Integer)
                mWidth = Math.Max(0, value)
                mOwner.Invalidate()
            End Set
        End Property

        Public Property LineNumbersForeColor() As Color
            Get
                Return mForeColor
            End Get
            Set(ByVal value As Color)
                mForeColor = value
                mOwner.Invalidate()
            End Set
        End Property

        Public Property LineNumbersLeftIndent As Integer = 18
        Public Property LineNumbersRightIndent As Integer = 3
        Public Property BackColor As Color = SystemColors.Control
    End Class

    ''' <summary>Column marks drawn as vertical lines in the text area.</summary>
    Public Class EditMargin
        Private ReadOnly mOwner As SyntaxEdit
        Private mColumnsVisible As Boolean

        Friend Sub New(ByVal owner As SyntaxEdit)
            mOwner = owner
        End Sub

        Public Property ColumnsVisible() As Boolean
            Get
                Return mColumnsVisible
            End Get
            Set(ByVal value As Boolean)
                mColumnsVisible = value
                mOwner.Invalidate()
            End Set
        End Property

        ''' <summary>The live array of mark columns.</summary>
        Public Property ColumnPositions As Integer() = New Integer() {80}
        Public Property ColumnsColor As Color = Color.Silver
    End Class

    Public Class Braces
        Public Property BracesOptions As BracesOptions
        Public Property ForeColor As Color = Color.Maroon
    End Class

    Public Class ScrollSettings
        Public Property Options As ScrollingOptions = ScrollingOptions.Auto
    End Class

    Public Class CodeCompletionHint
        Public Property CompletionFlags As CodeCompletionFlags = CodeCompletionFlags.ShowParameterTip
    End Class

    ''' <summary>A line style registered with AddLineStyle.</summary>
    Public Class LineStyleInfo
        Public Property Name As String
        Public Property ForeColor As Color
        Public Property BackColor As Color
        Public Property BorderColor As Color
        Public Property ImageIndex As Integer
        Public Property Options As LineStyleOptions
    End Class

    ''' <summary>The line styles known to an editor; the id is the index.</summary>
    Public Class LineStyleTable
        Friend ReadOnly Items As New List(Of LineStyleInfo)

        Public Function AddLineStyle(ByVal name As String, ByVal foreColor As Color, ByVal backColor As Color, ByVal borderColor As Color, ByVal imageIndex As Integer, ByVal options As LineStyleOptions) As Integer
            Items.Add(New LineStyleInfo With {.Name = name, .ForeColor = foreColor, .BackColor = backColor,
                                              .BorderColor = borderColor, .ImageIndex = imageIndex, .Options = options})
            Return Items.Count - 1
        End Function

        Friend Function GetStyle(ByVal id As Integer) As LineStyleInfo
            If id < 0 OrElse id >= Items.Count Then Return Nothing
            Return Items(id)
        End Function
    End Class

End Namespace
