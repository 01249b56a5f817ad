' Stand-in for the editor component: the lines of a text source (IEnumerable(Of String), word breaking, tab settings).
Namespace QWhale.Editor

    Public Class TextLines
        Implements IEnumerable(Of String), IWordBreak

        Private ReadOnly mOwner As TextSource
        Friend ReadOnly Items As New List(Of String)
        Private mTabStops As Integer() = New Integer() {4}

        Friend Sub New(ByVal owner As TextSource)
            mOwner = owner
            Items.Add("")
        End Sub

        ''' <summary>Indent with spaces (True) or tab characters.</summary>
        Public Property UseSpaces As Boolean

        ''' <summary>Tab widths in columns; the live array (element writes take effect).</summary>
        Public Property TabStops() As Integer()
            Get
                Return mTabStops
            End Get
            Set(ByVal value As Integer())
                If value Is Nothing OrElse value.Length = 0 Then value = New Integer() {4}
                mTabStops = value
                mOwner.RaiseChanged(NotifyState.TextChanged)
            End Set
        End Property

        ''' <summary>Width of one indent level in columns (TabStops(0), at least 1).</summary>
        Friend ReadOnly Property TabSize() As Integer
            Get
                Return Math.Max(1, mTabStops(0))
            End Get
        End Property

        ''' <summary>Leading whitespace for an indent of the given number of columns.</summary>
        Friend Function IndentString(ByVal columns As Integer) As String
            If columns <= 0 Then Return ""
            If UseSpaces Then Return New String(" "c, columns)
            Return New String(ControlChars.Tab, columns \ TabSize) & New String(" "c, columns Mod TabSize)
        End Function

        ''' <summary>The whole text, lines joined by CR LF.</summary>
        Public Property Text() As String
            Get
                Return String.Join(ControlChars.CrLf, Items)
            End Get
            Set(ByVal value As String)
                mOwner.SetText(value)
            End Set
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As String
            Get
                Return Items(index)
            End Get
        End Property

        ''' <summary>Removes all text (one empty line stays), with marks and undo.</summary>
        Public Sub Clear()
            mOwner.SetText("")
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of String) Implements IEnumerable(Of String).GetEnumerator
            Return Items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function

        ''' <summary>
        ''' Bounds (inclusive) of the run at pos: a word of letters, digits and "_", a run of blanks,
        ''' or a single other character. False when pos is outside s.
        ''' </summary>
        Public Function GetWord(ByVal s As String, ByVal pos As Integer, ByRef left As Integer, ByRef right As Integer) As Boolean Implements IWordBreak.GetWord
            If s Is Nothing OrElse pos < 0 OrElse pos >= s.Length Then Return False
            Dim kind As Integer = CharKind(s.Chars(pos))
            left = pos
            right = pos
            If kind = 2 Then Return True
            While left > 0 AndAlso CharKind(s.Chars(left - 1)) = kind
                left -= 1
            End While
            While right < s.Length - 1 AndAlso CharKind(s.Chars(right + 1)) = kind
                right += 1
            End While
            Return True
        End Function

        ''' <summary>0 = word character, 1 = blank, 2 = anything else.</summary>
        Friend Shared Function CharKind(ByVal c As Char) As Integer
            If Char.IsLetterOrDigit(c) OrElse c = "_"c Then Return 0
            If c = " "c OrElse c = ControlChars.Tab Then Return 1
            Return 2
        End Function

    End Class

End Namespace
