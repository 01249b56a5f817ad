' Stand-in for the editor component: lexer styles and the scheme that holds them.
Namespace QWhale.Syntax

    ''' <summary>Colours and font style of one token class. PlainText marks text such as comments and strings.</summary>
    Public Class LexStyle
        Public Property Name As String
        Public Property ForeColor As Color
        Public Property BackColor As Color
        Public Property FontStyle As FontStyle
        Public Property PlainText As Boolean

        Public Sub Assign(ByVal source As LexStyle)
            Name = source.Name
            ForeColor = source.ForeColor
            BackColor = source.BackColor
            FontStyle = source.FontStyle
            PlainText = source.PlainText
        End Sub
    End Class

    ''' <summary>Styles in the order they were added; a style index is a position here.</summary>
    Public Class LexStyles
        Inherits List(Of LexStyle)

        Public Function FindLexStyle(ByVal name As String) As LexStyle
            For Each style As LexStyle In Me
                If String.Equals(style.Name, name, StringComparison.OrdinalIgnoreCase) Then Return style
            Next
            Return Nothing
        End Function
    End Class

    Public Class LexScheme
        Public ReadOnly Property LexStyles As New LexStyles
        Public Property FileType As String = ""
    End Class

    <Flags()> Public Enum SyntaxOptions
        None = 0
        Outline = 1
        SmartIndent = 2
        CodeCompletion = 4
        QuickInfoTips = 8
        PasteSmartIndent = 16
    End Enum

    ''' <summary>A foldable text range: X is the character, Y the line. Visible = False means collapsed.</summary>
    Public Class OutlineRange
        Public Property StartPoint As Point
        Public Property EndPoint As Point
        Public Property Level As Integer
        Public Property Text As String
        Public Property Visible As Boolean = True

        Public Sub New(ByVal start As Point, ByVal [end] As Point, ByVal level As Integer, ByVal text As String)
            StartPoint = start
            EndPoint = [end]
            Me.Level = level
            Me.Text = text
        End Sub
    End Class

    Public Class OutlinesEventArgs
        Inherits EventArgs
        Public ReadOnly Property Ranges As System.Collections.IList

        Public Sub New(ByVal ranges As System.Collections.IList)
            Me.Ranges = ranges
        End Sub
    End Class

    ''' <summary>One lexed piece of a line, for painting. Style is an index into Scheme.LexStyles, -1 for default text.</summary>
    Public Class LexToken
        Public Start As Integer
        Public Length As Integer
        Public Token As Integer
        Public Style As Integer
    End Class

End Namespace
