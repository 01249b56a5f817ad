' Scans one file for Par and FPar usage through a private SyntaxEdit whose lexer is a SoldeVia
' parser, reusing both for every Parse call.
Imports QWhale.Editor
Imports QWhale.Common
Imports SoldeVia.AlreVia
Imports SoldeVia.AlreVia.Common

''' <summary>'Diese Klasse dient dazu nach Par und FPar in Includes zu scannen.
''' </summary>
Public Class ClassParFParScan

    Private Syntaxedit As SyntaxEdit
    Private Parser As SoldeVia.AlreVia.SoldeVia

    Public Sub New()

        Syntaxedit = New SyntaxEdit()
        Parser = New SoldeVia.AlreVia.SoldeVia()
        ' Editor and parser are linked both ways so the parser works on the text this editor
        ' loads.
        Syntaxedit.Lexer = Parser
        Parser.Syntaxedit = Syntaxedit

    End Sub

    Public Sub Parse(ByVal Datei As String, ByRef Par() As Boolean, ByRef FPar() As Boolean)

        ' A missing file leaves Par and FPar as the caller passed them.
        If FileExists(Datei) Then

            Syntaxedit.LoadFile(Datei)
            Parser.ParseParFPars(Par, FPar)
            Syntaxedit.Lines.Clear()

        End If

    End Sub

End Class
