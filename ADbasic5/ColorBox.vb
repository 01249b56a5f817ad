''' <summary>
''' A drop-down list that accepts no typed text, fills itself with every known color that is neither
''' a system color nor Transparent, and draws each entry itself as a black-framed swatch followed by
''' the name.
''' </summary>
Public Class ColorBox
    'Farbauswahl: die Einträge sind Farbnamen, jeder mit einem Farbfeld davor gezeichnet.
    ' Text setzt und liefert den Farbnamen, z.B. "Blue".

    Inherits ComboBox

    Public Sub New()
        MyBase.New()
        DrawMode = DrawMode.OwnerDrawFixed
        DropDownStyle = ComboBoxStyle.DropDownList
        For Each k As KnownColor In [Enum].GetValues(GetType(KnownColor))
            If Not Color.FromKnownColor(k).IsSystemColor AndAlso k <> KnownColor.Transparent Then Items.Add(k.ToString)
        Next
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        e.DrawBackground()
        ' With no item to draw (index -1), only the background and focus rectangle are painted.
        If e.Index >= 0 Then
            Dim Name As String = Items(e.Index).ToString
            ' The swatch is 20 pixels wide, inset 2 from the top-left; a 16-pixel row gives it a
            ' height of 11.
            Dim Feld As New Rectangle(e.Bounds.X + 2, e.Bounds.Y + 2, 20, e.Bounds.Height - 5)
            Using b As New SolidBrush(Color.FromName(Name))
                e.Graphics.FillRectangle(b, Feld)
            End Using
            e.Graphics.DrawRectangle(Pens.Black, Feld)
            TextRenderer.DrawText(e.Graphics, Name, e.Font, New Point(Feld.Right + 4, e.Bounds.Y + 1), e.ForeColor)
        End If
        e.DrawFocusRectangle()
        MyBase.OnDrawItem(e)
    End Sub
End Class
