''' <summary>
''' Non-modal notice window that updates its text in place and hides instead of closing, except at
''' Windows shutdown.
''' </summary>
Public Class FHinweis
    Public Sub Anzeigen(ByVal Text As String)
        LInfo.Text = Text
        If Not Me.Visible Then Me.Show()
    End Sub

    Private Sub FHinweis_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Hide()
        If e.CloseReason <> CloseReason.WindowsShutDown Then
            e.Cancel = True
        End If
    End Sub
End Class
