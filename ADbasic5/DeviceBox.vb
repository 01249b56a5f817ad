' A drop-down list that fills itself from the device numbers reported by adwin32.dll and draws
' each one owner-drawn as a hexadecimal number beside a connection-type icon. Devices_lesen asks
' the DLL for the known numbers, sorts them, asks the connection type of each and stores them as
' DeviceEintrag items. OnDrawItem then renders those items using the ImageList built in
' InitializeComponent. DeviceNo and DeviceNo_Setzen read and set the selection by device number
' rather than by index. The constructor runs the designer setup, the first device scan and the
' selection of the first entry, in that order.
Imports System.ComponentModel
Public Class DeviceBox
    Inherits ComboBox

#Region "API-Declarations"
    ''' <summary>
    ''' Called twice by Devices_lesen: first with a single Short to learn the count, then with the
    ''' first element of a sized array, which the DLL fills.
    ''' </summary>
    Private Declare Function Get_Known_Deviceno Lib "adwin32.dll" (ByRef adressen As Short, ByRef Anzahl As Integer) As UShort
    Private Declare Function ADGetConnectionTyp Lib "adwin32.dll" (ByVal DeviceNo As Short) As Integer
#End Region
    Friend WithEvents IL As System.Windows.Forms.ImageList
    Private components As System.ComponentModel.IContainer
#Region "Konstruktor"
    ''' <summary>
    ''' Standardkonstruktor
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.init()
    End Sub
#End Region
    ''' <summary>
    ''' Aktuell angewähltes Device setzen
    ''' </summary>
    ''' <returns>True, wenn das aktuelle Device gefunden wurde</returns>
    Public Function DeviceNo_Setzen(ByVal DeviceNo As Integer) As Boolean
        Dim o As DeviceEintrag
        ' Numbers of 0 or below are never searched, and a number not in the list leaves the
        ' selection unchanged; both return the default False.
        If DeviceNo > 0 Then
            For Each o In Items
                If o.DeviceNo = DeviceNo Then SelectedItem = o : Return True
            Next
        End If
    End Function

    ''' <summary>
    ''' Liest die aktuelle Device Nummer als Integer
    ''' </summary>
    Public ReadOnly Property DeviceNo() As Integer
        Get
            ' -1 means no selection, which also covers an empty list after a scan that found
            ' nothing.
            If SelectedItem Is Nothing Then Return -1
            Return CType(SelectedItem, DeviceEintrag).DeviceNo
        End Get
    End Property
    ''' <summary>
    ''' Liest alle verfügbaren Devices und deren Status ein.
    ''' </summary>
    ''' <returns>True, bei Erfolg</returns>
    Public Function Devices_lesen() As Boolean
        Dim Anzahl As Integer
        Dim AktConnect As Integer
        'Wir merken uns die aktuelle Einstellung
        Dim AltDevice As Integer = -1
        ' The old number is saved before Items.Clear, because clearing drops the selection.
        If Not SelectedItem Is Nothing Then AltDevice = CType(SelectedItem, DeviceEintrag).DeviceNo

        BeginUpdate()
        Items.Clear()

        Dim adressen() As Short
        Dim adresse As Integer
        Dim intdevice As Short
        intdevice = 0
        ' The first call passes one dummy Short only to get the count; entries are built only when
        ' it returns 1.
        Dim Ergebnis As Integer = Get_Known_Deviceno(intdevice, Anzahl)
        If Ergebnis = 1 Then
            ReDim adressen(Anzahl - 1)
            Ergebnis = Get_Known_Deviceno(adressen(0), Anzahl)
            ' Sorting makes the list ascending, so index 0, chosen in init, is the lowest device
            ' number.
            Array.Sort(adressen)
            For Each adresse In adressen
                AktConnect = ADGetConnectionTyp(CType(adresse, Int16))
                ' Connection codes map to types: 0 Link, 1 USB, 11 USB_Nicht_Bereit, 2 TCPIP; any
                ' other code becomes Unbekannt, which gets no icon when drawn.
                Select Case AktConnect
                    Case 0
                        Items.Add(New DeviceEintrag(adresse, eDeviceTyp.Link))
                    Case 1
                        Items.Add(New DeviceEintrag(adresse, eDeviceTyp.USB))
                    Case 11
                        Items.Add(New DeviceEintrag(adresse, eDeviceTyp.USB_Nicht_Bereit))
                    Case 2
                        Items.Add(New DeviceEintrag(adresse, eDeviceTyp.TCPIP))
                    Case Else
                        Items.Add(New DeviceEintrag(adresse, eDeviceTyp.Unbekannt))
                End Select
            Next
        End If
        ' True is returned only when a previously selected device exists again after the scan;
        ' otherwise the result is False, even if devices were found.
        EndUpdate()
        ' Rückgabewert
        If AltDevice > 0 AndAlso DeviceNo_Setzen(AltDevice) Then Return True
    End Function
    ''' <summary>
    ''' Initialisiert das Control
    ''' </summary>
    Private Sub init()

        InitializeComponent()
        Devices_lesen()

        ' ComboBox Eigenschaften anpassen
        Me.DropDownStyle = ComboBoxStyle.DropDownList
        ' OwnerDrawFixed hands all item painting to OnDrawItem; 18 pixels holds the 16-pixel icon
        ' box drawn one pixel below the item top.
        Me.DrawMode = DrawMode.OwnerDrawFixed
        Me.ItemHeight = 18
        ' With no devices nothing is selected and DeviceNo yields -1.
        If Items.Count > 0 Then SelectedIndex = 0
    End Sub

#Region "ZeichenRoutinen"
    ''' <summary>
    ''' Routine zum Zeichnen der einzelnen ComboBox Einträge
    ''' </summary>
    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' Exit if item is out of bounds.
        If e.Index < 0 Or e.Index >= Items.Count Then Exit Sub
        ' die Hintergrundfarbe
        e.DrawBackground()
        'und die anderen Zustände setzen
        Dim b_disabled As Boolean = CBool(e.State And DrawItemState.Disabled)
        Dim b_focus As Boolean = (CBool(e.State And DrawItemState.Focus) And (Not CBool(e.State And DrawItemState.NoFocusRect)))
        Dim b_selected As Boolean = CBool(e.State And DrawItemState.Selected)
        If b_focus Then e.DrawFocusRectangle()

        Dim o As DeviceEintrag = CType(Items.Item(e.Index), DeviceEintrag)
        ' Only this brush is created here and disposed in Finally; the Brushes and SystemBrushes
        ' objects assigned to b are shared and must not be disposed.
        Dim fb As New SolidBrush(ForeColor)
        Try
            Dim b As Brush = fb
            If b_disabled Then
                b = Brushes.Gray
            ElseIf b_selected Then
                b = SystemBrushes.HighlightText
            End If
            ' ein weißer Hintergrundkasten für das Symbol
            If Not b_disabled Then
                e.Graphics.FillRectangle(Brushes.White, New Rectangle(2, e.Bounds.Top + 1, 30, 16))
            End If
            ' Device Nummer im Hex Code zeichnen
            e.Graphics.DrawString(Hex(o.DeviceNo), Font, b, 40, e.Bounds.Top + 2)
            ' Each type picks an ImageList index 0 to 3 in the order set in InitializeComponent;
            ' Unbekannt draws only the white box.
            Select Case o.DeviceTyp
                Case eDeviceTyp.Link
                    e.Graphics.DrawImage(IL.Images(0), New Point(2, e.Bounds.Top + 1))
                Case eDeviceTyp.USB
                    e.Graphics.DrawImage(IL.Images(1), New Point(2, e.Bounds.Top + 1))
                Case eDeviceTyp.USB_Nicht_Bereit
                    e.Graphics.DrawImage(IL.Images(2), New Point(2, e.Bounds.Top + 1))
                Case eDeviceTyp.TCPIP
                    e.Graphics.DrawImage(IL.Images(3), New Point(2, e.Bounds.Top + 1))
                Case Else
            End Select
        Finally
            fb.Dispose()
        End Try
    End Sub
#End Region

#Region "Designer"
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = _
         New System.ComponentModel.ComponentResourceManager(GetType(DeviceBox))
        Me.IL = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'IL
        '
        Me.IL.ImageStream = CType(resources.GetObject("IL.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL.TransparentColor = System.Drawing.Color.White
        Me.IL.Images.SetKeyName(0, "")
        Me.IL.Images.SetKeyName(1, "")
        Me.IL.Images.SetKeyName(2, "USB_breit_gest.bmp")
        Me.IL.Images.SetKeyName(3, "")
        '
        'DeviceBox
        '
        Me.ResumeLayout(False)

    End Sub
#End Region

#Region "Interne Klasse DeviceBoxEintrag"
    ''' <summary>
    ''' Aufzählung der verschiedenen Devicetypen
    ''' </summary>
    ''' <remarks>Muß Public sein, damit Ihn die OnDraw Funktion verwenden kann, obwohl Klasse selbst Private ist.</remarks>
    Public Enum eDeviceTyp
        Link
        USB
        USB_Nicht_Bereit
        TCPIP
        Unbekannt
    End Enum

    ''' <summary>
    ''' Repräsentiert einen einzelnen Device-Eintrag in der Combo
    ''' </summary>
    Private Class DeviceEintrag
        Public DeviceNo As Integer
        Public DeviceTyp As eDeviceTyp
        Public Sub New(ByVal DeviceNo As Integer, ByVal DeviceTyp As eDeviceTyp)
            Me.DeviceNo = DeviceNo
            Me.DeviceTyp = DeviceTyp
        End Sub
    End Class
#End Region
End Class
