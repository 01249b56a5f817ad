' Stand-in for the editor component: code-completion types (the member lists a parser fills for the editor's quick info and parameter info).
Namespace QWhale.Syntax

    Public Interface IListMember
    End Interface

    Public Interface ICodeCompletionRepository
    End Interface

    Public Class ParameterMember
        Public Property Text As String = ""
    End Class

    Public Class ListMember
        Implements IListMember

        Public Property Name As String = ""
        Public Property Description As String = ""
        Public Property DisplayText As String = ""
        Public Property Qualifier As String = ""
        Public Property ImageIndex As Integer = -1
        Public Property Parameters As ParameterMember()
        Public Property CurrentParamIndex As Integer

        ''' <summary>The parameter list in brackets, then the qualifier.</summary>
        Public Overridable Function GetParamText(ByVal useFormatting As Boolean) As String
            Dim texts As New List(Of String)
            If Parameters IsNot Nothing Then
                For Each p As ParameterMember In Parameters
                    texts.Add(p.Text)
                Next
            End If
            Return "(" & String.Join(", ", texts) & ") " & Qualifier
        End Function
    End Class

    ''' <summary>A list of members; AddMember creates each one through CreateListMember.</summary>
    Public Class ListMembers
        Private ReadOnly members As New List(Of IListMember)

        Public Overridable Function CreateListMember() As IListMember
            Return New ListMember()
        End Function

        Public Function AddMember() As IListMember
            Dim member As IListMember = CreateListMember()
            members.Add(member)
            Return member
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return members.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As IListMember
            Get
                Return members(index)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A request of the editor to its parser: the members for Word at Line, either parameter info
    ''' (ParamIndex is the current parameter, -1 none) or the declared names that Word begins.
    ''' </summary>
    Public Class CodeCompletionArgs
        Inherits EventArgs
        Public Property Word As String = ""
        Public Property Line As Integer
        Public Property ParamIndex As Integer = -1
        Public Property ParameterInfo As Boolean
        ''' <summary>Filled by the parser; Nothing when it has no members.</summary>
        Public Property Provider As ListMembers
    End Class

    Public Class ParameterInfo
        Inherits ListMembers
    End Class

End Namespace

Namespace QWhale.Syntax.AbstractSyntaxTree
    Public Class SyntaxTree
    End Class
End Namespace

Namespace QWhale.Syntax.Parsers
    Public Class ReflectionRepository
        Implements QWhale.Syntax.ICodeCompletionRepository

        Public Sub New(ByVal caseSensitive As Boolean, ByVal tree As QWhale.Syntax.AbstractSyntaxTree.SyntaxTree)
        End Sub
    End Class
End Namespace
