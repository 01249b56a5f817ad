' Custom ToolStrip renderers that repaint backgrounds, buttons, item text and separators for
' several kinds of strips: a tab-style header strip, drop-down menus, a bottom strip, a top strip
' and a process strip. Most backgrounds are gradients that start at white and run toward
' ADwinRenderFarbe or the system Control color, so one colour setting tints several strips. The
' header renderer also writes each button's image rectangle back into that button while painting.
' Some button-painting overrides cast every item to a specific button class, so they require
' strips that hold only that type.
Option Explicit On

Public Class cADwinRendererKopf
    Inherits ToolStripRenderer
    ''' <summary>
    ''' Optional glyph for the header strip's overflow button, shared by every instance; while it is
    ''' Nothing, a bold "v" is drawn instead.
    ''' </summary>
    Public Shared OverFlowButton As Image = Nothing

    Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        ' The gradient is spread over twice the strip height, so inside the strip it only gets
        ' about halfway from white toward ADwinRenderFarbe.
        Dim linearBrush As New System.Drawing.Drawing2D.LinearGradientBrush(New PointF(0, 0), New PointF(0, e.AffectedBounds.Height * 2), Color.White, ADwinRenderFarbe)

        e.Graphics.FillRectangle(linearBrush, e.AffectedBounds)
        Dim r As RectangleF = e.AffectedBounds
        ' Paints a light band along the bottom 3 pixels, and the next line puts a dark line on its
        ' top edge so that the strip looks underlined.
        e.Graphics.FillRectangle(New SolidBrush(SystemColors.ControlLightLight), 0, r.Height - 3, r.Width, r.Height)
        e.Graphics.DrawLine(New Pen(SystemColors.ControlDark), 0, r.Height - 3, r.Width, r.Height - 3)
        MyBase.OnRenderToolStripBackground(e)
    End Sub
    Protected Overrides Sub OnRenderItemImage(ByVal e As System.Windows.Forms.ToolStripItemImageRenderEventArgs)
        If TypeOf (e.Item) Is ClassExToolSTripButton Then
            Dim b As ClassExToolSTripButton = CType(e.Item, ClassExToolSTripButton)
            ' Stores where the image was actually drawn, so the button itself can use that
            ' rectangle after layout.
            b.ImageRect = e.ImageRectangle
        End If
        MyBase.OnRenderItemImage(e)
    End Sub

    Protected Overrides Sub OnRenderButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        MyBase.OnRenderButtonBackground(e)
        Dim r As RectangleF = e.Item.Bounds
        Dim linearBrush As New System.Drawing.Drawing2D.LinearGradientBrush(New PointF(0, 0), New PointF(0, 25), Color.White, SystemColors.ControlLight)
        Dim myH As Integer = r.Height
        Dim gp As New Drawing2D.GraphicsPath


        ' Every item on a strip that uses this renderer must be a ClassExToolSTripButton; any
        ' other item type makes this cast throw.
        Dim b As ClassExToolSTripButton = CType(e.Item, ClassExToolSTripButton)

        If Not b.IsOnOverflow Then
            ' Tab outline with a slanted left shoulder and a rounded top-right corner. For
            ' example, a height of 25 and a width of 80 give
            ' (0,25),(0,13),(7,6),(12,1),(77,1),(79,3),(79,25); the outline is drawn for every
            ' button, but only checked buttons are filled.
            Dim ptz As Point() = {New Point(0, myH), New Point(0, myH - 12), New Point(7, myH - 19), New Point(12, 1), New Point(CInt(r.Width) - 3, 1), New Point(CInt(r.Width) - 1, 3), New Point(CInt(r.Width) - 1, r.Height)}
            gp.AddPolygon(ptz)
            gp.AddLine(0, r.Height, r.Width, r.Height)
            Dim m_Bounds As Region = New Region(gp)

            If b.Checked Then
                e.Graphics.FillRegion(linearBrush, m_Bounds)
            End If
            e.Graphics.DrawLines(New Pen(SystemColors.ControlDark), ptz)
        Else
            Dim wif As Integer = r.Width
            ' Inside the overflow drop-down the tab shape does not fit, so a rectangle with
            ' clipped corners is drawn instead.
            Dim ptz As Point() = {New Point(0, 1), New Point(0, myH - 2), New Point(1, myH - 1), New Point(wif - 2, myH - 1), New Point(wif - 1, myH - 1), New Point(wif - 1, 1), New Point(wif - 2, 0), New Point(1, 0), New Point(0, 1)}
            gp.AddPolygon(ptz)
            Dim m_Bounds As Region = New Region(gp)
            If b.Checked Then
                e.Graphics.FillRegion(linearBrush, m_Bounds)
            End If
            e.Graphics.DrawLines(New Pen(SystemColors.ControlDark), ptz)
        End If
    End Sub
    Protected Overrides Sub OnRenderItemText(ByVal e As System.Windows.Forms.ToolStripItemTextRenderEventArgs)
        Dim b As ClassExToolSTripButton = CType(e.Item, ClassExToolSTripButton)
        If Not b.Checked Then
            ' Unchecked tabs get grey text in a regular font, so the checked tab stands out in its
            ' own colour and style.
            e.TextColor = Color.FromArgb(100, 100, 100)
            e.TextFont = New Font(e.TextFont, FontStyle.Regular)
        End If
        ' NoPrefix makes an "&" in the text appear literally instead of marking a mnemonic.
        e.TextFormat = TextFormatFlags.HorizontalCenter Or TextFormatFlags.NoPrefix Or TextFormatFlags.VerticalCenter
        MyBase.OnRenderItemText(e)
        Dim r As RectangleF = e.Item.Bounds

    End Sub

    Protected Overrides Sub OnRenderOverflowButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)

        If OverFlowButton IsNot Nothing Then
            ' The image is drawn 5 pixels down from the top of the overflow button.
            e.Graphics.DrawImage(OverFlowButton, New PointF(0, 5))
        Else
            e.Graphics.DrawString("v", New Font("Microsoft Sans Serif", 10, FontStyle.Bold), Brushes.Black, 0, 0)
        End If
        MyBase.OnRenderOverflowButtonBackground(e)
    End Sub
End Class

Public Class cADwinRendererMenu
    Inherits System.Windows.Forms.ToolStripSystemRenderer
    Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        MyBase.OnRenderToolStripBackground(e)
        ' Top-level menu bars get a flat Control fill; drop-down menus take the other branch.
        If Not TypeOf (e.ToolStrip) Is System.Windows.Forms.ToolStripDropDownMenu Then
            Dim b As New SolidBrush(SystemColors.Control)

            e.Graphics.FillRectangle(b, e.AffectedBounds)

        Else
            Dim linearBrush As New System.Drawing.Drawing2D.LinearGradientBrush(New PointF(0, 0), New PointF(50, 0), Color.White, ADwinRenderFarbe)
            Dim myR As RectangleF = e.AffectedBounds
            e.Graphics.FillRectangle(Brushes.White, myR)
            ' Only a 25-pixel band on the left, behind the image margin, gets the gradient.
            ' Because the gradient spans 50 pixels horizontally, the band only reaches about half
            ' the target colour.
            myR.Width = 25
            e.Graphics.FillRectangle(linearBrush, myR)
        End If

    End Sub

    Protected Overrides Sub OnRenderSeparator(ByVal e As System.Windows.Forms.ToolStripSeparatorRenderEventArgs)
        Using Pn As New Pen(SystemColors.ControlDark)
            Dim p1, p2 As System.Drawing.Point
            ' The separator starts at x = 30, just past the 25-pixel gradient band, and runs at
            ' half the item height.
            p1 = New System.Drawing.Point(30, e.Item.Height \ 2)
            p2 = New System.Drawing.Point(e.Item.Width - 1, e.Item.Height \ 2)
            e.Graphics.DrawLine(Pn, p1, p2)
        End Using
    End Sub

End Class
Public Class ClassMenuRenderer
    Inherits System.Windows.Forms.ToolStripSystemRenderer
    ''' <summary>
    ''' Paints the same backgrounds as cADwinRendererMenu but keeps the system separator drawing.
    ''' </summary>
    Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        MyBase.OnRenderToolStripBackground(e)
        If Not TypeOf (e.ToolStrip) Is System.Windows.Forms.ToolStripDropDownMenu Then
            Dim b As New SolidBrush(SystemColors.Control)

            e.Graphics.FillRectangle(b, e.AffectedBounds)

        Else
            Dim linearBrush As New System.Drawing.Drawing2D.LinearGradientBrush(New PointF(0, 0), New PointF(50, 0), Color.White, ADwinRenderFarbe)
            Dim myR As RectangleF = e.AffectedBounds
            e.Graphics.FillRectangle(Brushes.White, myR)
            myR.Width = 25
            e.Graphics.FillRectangle(linearBrush, myR)
        End If

    End Sub


End Class

Public Class ClassRendererToolstripUnten
    Inherits System.Windows.Forms.ToolStripRenderer
    Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        Dim linearBrush As New System.Drawing.Drawing2D.LinearGradientBrush(New PointF(0, 0), New PointF(0, e.AffectedBounds.Height), Color.White, System.Drawing.SystemColors.Control)

        e.Graphics.FillRectangle(linearBrush, e.AffectedBounds)
        Dim r As RectangleF = e.AffectedBounds
        ' A 2-pixel light strip and a dark line at y = 2 frame the top edge, mirroring the
        ' underline that the header renderer draws at the bottom.
        e.Graphics.FillRectangle(New SolidBrush(SystemColors.ControlLightLight), 0, 0, r.Width, 2)
        e.Graphics.DrawLine(New Pen(SystemColors.ControlDark), 0, 2, r.Width, 2)
        MyBase.OnRenderToolStripBackground(e)
    End Sub
    Protected Overrides Sub OnRenderButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        MyBase.OnRenderButtonBackground(e)
        Dim r As RectangleF = e.Item.Bounds

        ' Every item must be a ToolStripButton, or this cast throws.
        If CType(e.Item, ToolStripButton).Checked Then
            ' Outline that is open at the top, with rounded bottom corners. For example, a height
            ' of 22 and a width of 60 give (0,1),(0,19),(2,21),(57,21),(59,19),(59,1).
            Dim ptz As Point() = {New Point(0, 1), New Point(0, CInt(r.Height) - 3), New Point(2, CInt(r.Height) - 1), New Point(CInt(r.Width) - 3, CInt(r.Height) - 1), New Point(CInt(r.Width) - 1, CInt(r.Height) - 3), New Point(CInt(r.Width) - 1, 1)}

            Dim linearBrush As New System.Drawing.Drawing2D.LinearGradientBrush(New PointF(0, 0), New PointF(0, 18), Color.White, System.Drawing.SystemColors.ControlLight)
            Dim gp As New Drawing2D.GraphicsPath
            gp.AddPolygon(ptz)
            ' Closing the path along the top edge makes the fill region cover the whole button
            ' face.
            gp.AddLine(0, 0, r.Width, 0)


            Dim m_Bounds As Region = New Region(gp)
            e.Graphics.FillRegion(linearBrush, m_Bounds)

            e.Graphics.DrawLines(New Pen(SystemColors.ControlDark), ptz)
        Else

            Dim ptz As Point() = {New Point(0, 1), New Point(0, CInt(r.Height) - 3), New Point(2, CInt(r.Height) - 1), New Point(CInt(r.Width) - 3, CInt(r.Height) - 1), New Point(CInt(r.Width) - 1, CInt(r.Height) - 3), New Point(CInt(r.Width) - 1, 1)}
            Dim gp As New Drawing2D.GraphicsPath
            gp.AddPolygon(ptz)
            e.Graphics.DrawLines(New Pen(SystemColors.ControlDark), ptz)
        End If

    End Sub

End Class
Public Class ClassRendererToolstripOben
    Inherits System.Windows.Forms.ToolStripSystemRenderer
    Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        MyBase.OnRenderToolStripBackground(e)
        If Not TypeOf (e.ToolStrip) Is System.Windows.Forms.ToolStripDropDownMenu Then
            ' A fixed 50-pixel vertical gradient, so the colour does not depend on the strip
            ' height.
            Dim linearBrush As New System.Drawing.Drawing2D.LinearGradientBrush(New PointF(0, 0), New PointF(0, 50), Color.White, ADwinRenderFarbe)

            e.Graphics.FillRectangle(linearBrush, e.AffectedBounds)
        Else
            Dim linearBrush As New System.Drawing.Drawing2D.LinearGradientBrush(New PointF(0, 0), New PointF(50, 0), Color.White, ADwinRenderFarbe)
            Dim myR As RectangleF = e.AffectedBounds
            e.Graphics.FillRectangle(Brushes.White, myR)
            myR.Width = 25
            e.Graphics.FillRectangle(linearBrush, myR)
        End If


    End Sub
End Class
Public Class ClassRendererProcessStrip
    Inherits System.Windows.Forms.ToolStripSystemRenderer
    Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        MyBase.OnRenderToolStripBackground(e)
        Dim rf As RectangleF = e.AffectedBounds
        ' The fill extends 2 pixels below the affected bounds, covering the bottom edge that the
        ' system renderer leaves.
        rf.Height = rf.Height + 2
        e.Graphics.FillRectangle(New SolidBrush(SystemColors.Control), rf)
    End Sub
    ''' <summary>
    ''' Left empty on purpose, so the system renderer draws no border around this strip.
    ''' </summary>
    Protected Overrides Sub OnRenderToolStripBorder(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)

    End Sub


End Class
