''' <summary>
''' Panel raising InDenHintergrund; handlers' changes to ByRef Abbruch reach the caller.
''' </summary>
Public Class PanelEx
    Inherits Panel
    Public Event InDenHintergrund(ByVal sender As Object, ByRef Abbruch As Boolean)
    Public Sub doEventInDenHintergrund(ByRef Abbruch As Boolean)
        RaiseEvent InDenHintergrund(Me, Abbruch)
    End Sub
End Class
