Imports System
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing.Design
Imports System.Drawing
Imports System.Windows.Forms

Imports Valdavio.Adwin


  ''' <summary>
  ''' Ein DerviceNumber
  ''' </summary>
  ''' <remarks></remarks>
<Serializable()> _
Public Class DeviceNumber
  Implements IComparable(Of DeviceNumber)


  'Felder
  Private _deviceNo As Integer
  Private _connectionType As AdwinClass.ConnectionTypes


  ''' <summary>
  ''' Geräte Nr.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property DeviceNo() As Integer
    Get
      Return _deviceNo

    End Get
  End Property


  Public ReadOnly Property ConnectionType() As AdwinClass.ConnectionTypes
    Get
      Return _connectionType
    End Get
  End Property


  Public ReadOnly Property ConnectionInfo() As String()
    Get
      Dim retVal() As String = Nothing

      Try
        ' An AdwinException gives Nothing; any other exception is passed on. The device is queried
        ' on every read.
        retVal = AdwinClass.GetDevId(_deviceNo)

      Catch ex As AdwinException
        'Nicht weiter zu beachten.

      Catch ex As Exception
        Throw ex

      End Try


      Return retVal

    End Get
  End Property


  Public Sub New(ByVal DeviceNumber As Integer)

    'Giving just an int as DeviceNumber we don't have to check the number itself.
    _deviceNo = DeviceNumber

    'Since we just could test for information, we set these to a start value.
    _connectionType = AdwinClass.ConnectionTypes.Link_Kartenlink_Carte_PC

    'Try updating with information.
    UpdateInfos()

  End Sub


  ''' <summary>
  ''' Updatet von Geräten die Verbindungsinformationen.
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub UpdateInfos()

    ' Negative numbers such as the -1 placeholder are not queried, so they keep the Link start
    ' value.
    If (_deviceNo >= 0) Then

      'Updatet die Verbindungsinformationen.
      _connectionType = AdwinClass.GetConnectionType(_deviceNo)

    End If

  End Sub


  Public Function CompareTo(ByVal Other As DeviceNumber) As Integer Implements System.IComparable(Of DeviceNumber).CompareTo
    ' Orders by DeviceNo ascending; this is the order Sort gives the list.
    Return Me.DeviceNo.CompareTo(Other.DeviceNo)

  End Function

End Class


''' <summary>
''' Eine gebräuchliche ComboBox zum auswählen von Geräten eines ADwin-Systems.
''' </summary>
''' <remarks></remarks>
<Serializable(), ToolboxBitmap(GetType(DeviceNoBox), "ADwin16x16.bmp")> _
Partial Public Class DeviceNoBox


  ''' <summary>
  ''' Ein Aufzählung möglicher Notationen der Deviced Nummern in der Anzeige der ComboBox.
  ''' </summary>
  ''' <remarks></remarks>
  Public Enum NumberNotations
    DecimalNotation
    HexadecimalNotation

  End Enum


  'Einstellparameter
  Private _ShowIcons As Boolean
  Private _deviceNoNotation As NumberNotations


  'Felder
  Private _deviceNumbers As List(Of DeviceNumber)
  ''' <summary>
  ''' True from the constructor until the end of the first UpdateDevices; while set, DeviceNo and
  ''' UpdateDevices skip their exceptions.
  ''' </summary>
  Private _init As Boolean                          'Aktuell in Initialisierung?
  Private Const DefaultDeviceNo As Integer = -1     'Damit der Standartwert im Designer angezeigt wird.


  <System.ComponentModel.DefaultValue(True), System.ComponentModel.Description("Legt fest, ob in der DeviceNoBox neben der DeviceNo das entsprechende ConnectionType-Icon angezeigt werden soll."), System.ComponentModel.Category("Valdavio")> _
  Public Property ShowIcons() As Boolean
    Get
      Return _ShowIcons
    End Get
    Set(ByVal value As Boolean)
      _ShowIcons = value
    End Set
  End Property


  <System.ComponentModel.Description("Notation der DeviceNo in der Anzeige (dezimal/hexadezimal)."), System.ComponentModel.Category("Valdavio"), System.ComponentModel.DefaultValue(GetType(NumberNotations), "DecimalNotation")> _
  Public Property DeviceNoNotation() As NumberNotations
    Get
      Return _deviceNoNotation
    End Get
    Set(ByVal value As NumberNotations)
      ' Undefined values, e.g. CType(5, NumberNotations), are ignored and the notation stays as it
      ' was.
      If (System.Enum.IsDefined(_deviceNoNotation.GetType, value)) Then _deviceNoNotation = value

    End Set
  End Property


  <System.ComponentModel.Browsable(False)> _
  Public ReadOnly Property ConnectionType() As AdwinClass.ConnectionTypes
    Get
      Dim retVal As AdwinClass.ConnectionTypes = AdwinClass.ConnectionTypes.ConnectionType_Unbekannt

      Try
        ' With nothing selected the cast yields Nothing and the member access fails, so the result
        ' is ConnectionType_Unbekannt.
        retVal = DirectCast(MyBase.SelectedItem, DeviceNumber).ConnectionType

      Catch ex As Exception
        retVal = AdwinClass.ConnectionTypes.ConnectionType_Unbekannt

      End Try

      Return retVal

    End Get

  End Property


  <System.ComponentModel.Browsable(False)> _
  Public ReadOnly Property ConnectionInfo() As String()
    Get
      Dim retVal As String() = Nothing

      'Nur wenig macht Sinn, wenn kein DeviceNumber gewählt wurde.
      If (Not IsNothing(MyBase.SelectedItem)) Then

        Try

          retVal = DirectCast(MyBase.SelectedItem, DeviceNumber).ConnectionInfo

        Catch ex As Exception
          Throw ex

        End Try

      Else
        retVal = Nothing
      End If

      Return retVal

    End Get

  End Property


  <System.ComponentModel.Browsable(False)> _
  Public Property DeviceNo() As Integer
    Get
      Dim retVal As Integer = 0

      'Nur wenig macht Sinn, wenn kein DeviceNumber gewählt wurde.
      If (Not IsNothing(MyBase.SelectedItem)) Then

        Try

          retVal = DirectCast(MyBase.SelectedItem, DeviceNumber).DeviceNo

        Catch ex As Exception
          retVal = 0

        End Try

      Else
        ' During init the getter returns 0 instead of throwing.
        If (Not _init) Then Throw New NoDeviceNumberSelectedException("No DeviceNo selected.")
      End If

      Return retVal

    End Get

    Set(ByVal value As Integer)

      Try

        ' Cached so an unknown value can be undone and the previous selection kept.
        Dim cachedDeviceNo As Integer = CInt(MyBase.SelectedValue)
        MyBase.SelectedIndex = -1  ' Mono keeps the old selection for an unknown value

        MyBase.SelectedValue = value
        Dim result As Integer = MyBase.SelectedIndex

        If (result < 0 And Not _init) Then
          MyBase.SelectedValue = cachedDeviceNo
          Throw New DeviceNumberUnknownException("DeviceNo unknown.")

        End If


      Catch ex As DeviceNumberUnknownException
        Throw ex

      Catch ex As Exception
        Throw New Exception("Interner Fehler - DeviceNoBox.Set_DeviceNo", ex)

      End Try

    End Set
  End Property


  ''' <summary>
  ''' Shadowed read-only so the designer cannot change the owner-draw mode that the DrawItem handler
  ''' relies on.
  ''' </summary>
  <System.ComponentModel.ReadOnly(True)> Public Shadows ReadOnly Property DrawMode() As DrawMode
    Get
      Return MyBase.DrawMode
    End Get
  End Property


  ''' <summary>
  ''' Shadowed read-only so the list style set in the constructor stays DropDownList.
  ''' </summary>
  <System.ComponentModel.ReadOnly(True)> Public Shadows ReadOnly Property DropDownStyle() As ComboBoxStyle
    Get
      Return MyBase.DropDownStyle
    End Get
  End Property


  ''' <summary>
  ''' Instantiiert die DeviceNoBox mit Standartwerten,
  ''' füllt sie mit DeviceNummern und wählt die "erste" aus.
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New()
    MyBase.New()

    'Wird vom Windows Form-Designer benötigt.
    _init = True
    Me.InitializeComponent()

    'Einstellungen
    MyBase.DrawMode = Windows.Forms.DrawMode.OwnerDrawVariable
    MyBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    ' 18 pixels leave room for the icon drawn one pixel below the item's top.
    MyBase.ItemHeight = 18
    MyBase.Size = New Size(105, 24)
    _ShowIcons = True
    _deviceNoNotation = NumberNotations.DecimalNotation


    'Felder
    _deviceNumbers = New List(Of DeviceNumber)


  End Sub


  ''' <summary> 
  ''' Sucht mithilfe von GetKnownDeviceNumbers nach Geräten und updatet damit die DeviceNoBox. 
  ''' </summary> 
  ''' <remarks></remarks> 
  Public Sub UpdateDevices()
    Try

      'Versucht vorhandene SelectedValue zwischenzuspeichern.
      Dim cachedDeviceNumber As Integer
      ' No selection is cached as -1, which matches the placeholder, so a repeated empty device
      ' list restores it without an exception.
      If (IsNothing(MyBase.SelectedValue)) Then
        cachedDeviceNumber = DefaultDeviceNo
      Else
        cachedDeviceNumber = CInt(MyBase.SelectedValue)
      End If


      'Reduzieren Last-Minute Flicker
      Dim currencyManager As BindingManagerBase = Me.BindingContext(_deviceNumbers)
      ' Binding is suspended while the list is cleared and refilled, so the bound ComboBox does
      ' not react to a half-built list.
      currencyManager.SuspendBinding()
      MyBase.SelectedIndex = -1  ' Mono keeps a list position past the end of a shorter list

      Dim knownDeviceNumbers() As Integer = AdwinClass.GetKnownDeviceNumbers


      'Neue Liste füllen
      _deviceNumbers.Clear()
      ' Without known devices the list holds only the -1 placeholder, which is drawn as "- " with
      ' no icon.
      If (IsNothing(knownDeviceNumbers)) Then

        'Standartwert laden und nicht sortieren.
        _deviceNumbers.Add(New DeviceNumber(DefaultDeviceNo))
        _deviceNumbers.Capacity = 1

      Else
        _deviceNumbers.Capacity = knownDeviceNumbers.Length
        For x As Integer = 0 To knownDeviceNumbers.Length - 1
          _deviceNumbers.Add(New DeviceNumber(knownDeviceNumbers(x)))

        Next
        _deviceNumbers.Sort()

      End If


      'Werte setzen
      Me.DataSource = _deviceNumbers
      MyBase.ValueMember = "DeviceNo"
      MyBase.DisplayMember = "DeviceNo"


      'Reduzieren Last-Minute Flicker
      currencyManager.ResumeBinding()


      'Zustand wiederherstellen
      MyBase.SelectedValue = cachedDeviceNumber


      Dim result As Integer = CInt(MyBase.SelectedValue)
      ' If the old number is gone, the first item is selected; the caller gets
      ' DeviceNumberExpiredException only after init.
      If (result <> cachedDeviceNumber) Then

        'Fallback
        MyBase.SelectedIndex = 0

        'Ausnahme werfen.
        If (Not _init) Then Throw New DeviceNumberExpiredException("DeviceNo expired.")

      End If


    Catch ex As DeviceNumberExpiredException
      ' Only the expiry exception reaches the caller; any other error is shown in a message box
      ' and dropped.
      Throw ex

    Catch ex As Exception
      MessageBox.Show(ex.Message, "Interner Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Try

    'Initialisierung abgeschlossen?
    If (_init) Then _init = False

  End Sub


  ''' <summary>
  ''' Zeichnet Text und Bild von Items entsprechend ihrer Eigenschaften neu. (Muss vorher OwnerDraw zugewiesen werden.)
  ''' </summary>
  ''' <param name="sender">in diesem Fall DeviceNoBox</param>
  ''' <param name="e">Zeichnungsstil</param>
  ''' <remarks></remarks>
  Private Sub DeviceNoBox_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles Me.DrawItem

    'Die Deviced Nummern einzeichnen.
    If (e.Index >= 0) Then

      e.DrawBackground()

      'Standartwerte
      Dim itemDeviceNumber As DeviceNumber
      Dim deviceNoFont As New Font(Me.Font, FontStyle.Regular)
      Dim deviceNoBrush As New SolidBrush(Color.Black)

      'Positionierung
      Dim x As Single
      Dim y As Single
      ' The number is right-aligned 5 pixels from the right edge, so it does not overlap the icon
      ' drawn on the left.
      x = e.Bounds.Width - 5
      y = e.Bounds.Y + 3
      Dim drawingAlignment As New StringFormat(StringFormatFlags.DirectionRightToLeft)

      'Notation
      Dim deviceNoText As String = Nothing

      'Daten vorbereiten
      itemDeviceNumber = DirectCast(MyBase.Items(e.Index), DeviceNumber)

      If (itemDeviceNumber.DeviceNo = DefaultDeviceNo) Then

        deviceNoText = "- "

      Else

        'Entsprechend der Notation die Nummer anzeigen.
        Select Case _deviceNoNotation
          Case NumberNotations.HexadecimalNotation
            ' For example 255 gives "FFh" and 10 gives "Ah".
            deviceNoText = Hex(itemDeviceNumber.DeviceNo) & "h"

          Case Else
            deviceNoText = itemDeviceNumber.DeviceNo.ToString

        End Select

      End If

      'Die DeviceNo auf das Control zeichnen.
      e.Graphics.DrawString(deviceNoText, deviceNoFont, deviceNoBrush, x, y, drawingAlignment)


      'Wenn das Icon angezeigt werden soll.
      If (itemDeviceNumber.DeviceNo >= 0 And _ShowIcons) Then

        'Koordinaten anpassen, wo gezeichnet werden soll.
        x = e.Bounds.X + 3
        y = e.Bounds.Y + 1
        drawingAlignment.FormatFlags = 0

        'Daten vorbereiten.
        Dim iconIndex As Integer = GetIndexForImagelist(itemDeviceNumber.ConnectionType)

        'Wenn Index gültig. Hinweis: .Images der ImageList unterstützen Indexer.
        If (iconIndex >= 0 And iconIndex < ImageListIcons.Images.Count) Then

          'Zeichne das Bild aus der ImageList direkt auf das Steuerelement.
          e.Graphics.DrawImage(ImageListIcons.Images.Item(iconIndex), x, y)

        End If

      End If

      deviceNoFont.Dispose()
      deviceNoBrush.Dispose()
      drawingAlignment.Dispose()

    End If

  End Sub


  Private Function GetIndexForImagelist(ByVal ConnectionType As AdwinClass.ConnectionTypes) As Integer
    Dim retVal As Integer = -1

    Try
      'Fallunterscheidung
      Select Case ConnectionType
        ' These indices follow the key order set in InitializeComponent: 0 Link, 1 USB, 2
        ' Ethernet, 3 USBnc. Reordering the ImageList needs the same change here.
        Case AdwinClass.ConnectionTypes.Link_Kartenlink_Carte_PC
          retVal = 0

        Case AdwinClass.ConnectionTypes.USB_Cp210x
          retVal = 1

        Case AdwinClass.ConnectionTypes.Ethernet_Tcp
          retVal = 2

        Case AdwinClass.ConnectionTypes.USB_NoCheck
          retVal = 3

        Case Else
          retVal = -1

      End Select


    Catch ex As Exception
      retVal = -1

    End Try


    Return retVal

  End Function

End Class


''' <summary>
''' Wird ausgelöst, wenn eine DeviceNumber nicht mehr gültig ist.
''' </summary>
''' <remarks></remarks>
Public Class DeviceNumberExpiredException
  Inherits ApplicationException


  Public Sub New()
    MyBase.New()

  End Sub

  Public Sub New(ByVal message As String)
    MyBase.New(message)

  End Sub

  Public Sub New(ByVal message As String, ByVal inner As Exception)
    MyBase.New(message, inner)

  End Sub

End Class


''' <summary>
''' Wird ausgelöst, wenn eine nicht gelistete DeviceNo versucht wird einzustellen.
''' </summary>
''' <remarks></remarks>
Public Class DeviceNumberUnknownException
  Inherits ApplicationException


  Public Sub New()
    MyBase.New()

  End Sub

  Public Sub New(ByVal message As String)
    MyBase.New(message)

  End Sub

  Public Sub New(ByVal message As String, ByVal inner As Exception)
    MyBase.New(message, inner)

  End Sub

End Class


''' <summary>
''' Thrown by the DeviceNo getter when nothing is selected after init.
''' </summary>
Public Class NoDeviceNumberSelectedException
  Inherits ApplicationException


  Public Sub New()
    MyBase.New()

  End Sub

  Public Sub New(ByVal message As String)
    MyBase.New(message)

  End Sub

  Public Sub New(ByVal message As String, ByVal inner As Exception)
    MyBase.New(message, inner)

  End Sub

End Class
