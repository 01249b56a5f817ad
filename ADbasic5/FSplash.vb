''' <summary>
''' Loads the TiCoSplash resource image into PictureBox1 when the form loads.
''' </summary>
Public Class FSplash
    Private Sub FSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.PictureBox1.Image = My.Resources.TiCoSplash
    End Sub
End Class
