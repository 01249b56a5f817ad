<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeviceNoBox
  Inherits System.Windows.Forms.ComboBox


#Region " Wie eine UserControl implementieren "

  'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Wird vom Windows Form-Designer benötigt.
  Private components As System.ComponentModel.IContainer

  Friend WithEvents ImageListIcons As System.Windows.Forms.ImageList

  'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
  'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DeviceNoBox))
    Me.ImageListIcons = New System.Windows.Forms.ImageList(Me.components)
    Me.SuspendLayout()
    '
    'ImageListIcons
    '
    Me.ImageListIcons.ImageStream = CType(resources.GetObject("ImageListIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ImageListIcons.TransparentColor = System.Drawing.Color.White
    Me.ImageListIcons.Images.SetKeyName(0, "Link")
    Me.ImageListIcons.Images.SetKeyName(1, "USB")
    Me.ImageListIcons.Images.SetKeyName(2, "Ethernet")
    Me.ImageListIcons.Images.SetKeyName(3, "USBnc")
    Me.ResumeLayout(False)

  End Sub

#End Region

End Class
