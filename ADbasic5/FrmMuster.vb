' Serves as a base form whose top tool strip paints its own title line: the optional form icon,
' the form text in bold, then Beschreibung in regular weight. Custom renderers are set on both
' tool strips and the context menu.
Imports System.ComponentModel

Public Class FrmMuster
    Public ReadOnly Property ToolStripOben As ToolStrip
        Get
            Return TspOben
        End Get
    End Property

    Public Property Beschreibung() As String
        Get
            Return strBeschreibung
        End Get
        Set(ByVal value As String)
            strBeschreibung = value
        End Set
    End Property

    Private blnIconAnzeigen As Boolean = True

    <DefaultValue("")> _
    Private strBeschreibung As String = ""

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' The renderers are set after InitializeComponent, which creates the strips they are set
        ' on.
        TspOben.Renderer = New ClassRendererToolstripOben
        TspUnten.Renderer = New ClassRendererToolstripUnten
        CmspOben.Renderer = New ClassMenuRenderer
    End Sub
    Private Sub ToolStripOben_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TspOben.Paint
        ' Horizontal offset of the title: with the 16-pixel icon shown, the bold text starts at
        ' x=22 instead of 6.
        Dim xVersch As Integer = 0
        If blnIconAnzeigen Then
            e.Graphics.DrawIcon(Icon, New Rectangle(4, 4, 16, 16))
            xVersch = 16
        End If
        Using fntFett As New Font(Font, FontStyle.Bold), fntNormal As New Font(Font, FontStyle.Regular)
            e.Graphics.DrawString(Text, fntFett, Brushes.Black, 6 + xVersch, 6)
            ' Adding the bold title's width places the description 10 pixels past it; with the
            ' icon shown and a 50-pixel title, it starts at 10+16+50=76.
            xVersch += CInt(e.Graphics.MeasureString(Text, fntFett).Width)
            e.Graphics.DrawString(Beschreibung, fntNormal, Brushes.Black, 10 + xVersch, 6)
        End Using
    End Sub
    <DefaultValue(True)> _
    Property IconAnzeigen() As Boolean
        Get
            Return blnIconAnzeigen
        End Get
        Set(ByVal value As Boolean)
            blnIconAnzeigen = value
        End Set
    End Property


End Class
