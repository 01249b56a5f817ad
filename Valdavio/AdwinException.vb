''' <summary>
''' Exception type raised by AdwinClass for library errors, range violations and wrapped internal
''' failures.
''' </summary>
Public Class AdwinException
Inherits ApplicationException

    Sub New()
        MyBase.New()
    End Sub

    Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.New(message, inner)
    End Sub

End Class
