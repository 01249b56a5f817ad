' Lazily creates one editor window for printing on first read and returns that same instance
' afterwards.
Partial Public Class FHauptform
    Inherits System.Windows.Forms.Form

    Public ReadOnly Property PrintEditFenster As FEditorFenster
        Get
            If _PrintEditFenster Is Nothing Then
                _PrintEditFenster = neues_Editorfenster("", False, False)
                ' Runs only at creation, so callers later receive whatever page range was last
                ' stored.
                _PrintEditFenster.SyntaxEdit.Printing.PrinterSettings.ToPage = 1
                _PrintEditFenster.SyntaxEdit.Printing.PrinterSettings.FromPage = 1
            End If
            Return _PrintEditFenster
        End Get
    End Property

End Class
