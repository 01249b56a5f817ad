' Builds a toolbar button and a menu entry for each of a fixed set of external tool executables,
' and starts the matching executable when either one is clicked. The constructor stores the
' toolbar, menu and image list, then ADToolsAnlegen reads an install folder from the local-machine
' registry before any item is created, because every item's path is built from that folder. Each
' item carries its full executable path in Tag, which the shared click handler reads back.
' AnAusSchalten shows or hides items by their text.
Imports System.Windows.Forms
Imports Microsoft.Win32

Public Class ClassADTools
   Private Menu As System.Windows.Forms.ToolStripMenuItem
   Private Toolbar As System.Windows.Forms.ToolStrip
   Private IL As System.Windows.Forms.ImageList
   Private Pfad As String = "c:\ADwin\Tools\ADTools\"

   Private ToolStripItems As New List(Of System.Windows.Forms.ToolStripItem)

   ''' <summary>
   ''' Matching ignores case. A tool's button and menu entry share the same text, so both are
   ''' switched together. An unknown name changes nothing.
   ''' </summary>
   Public Sub AnAusSchalten(ByVal Name As String, ByVal Sichtbar As Boolean)
      Dim item As System.Windows.Forms.ToolStripItem
      For Each item In ToolStripItems
         If item.Text.ToUpper() = Name.ToUpper() Then
            item.Visible = Sichtbar
         End If
      Next item
   End Sub

   Public Sub New(ByVal Menu As System.Windows.Forms.ToolStripMenuItem, ByVal Toolbar As System.Windows.Forms.ToolStrip, ByVal IL As System.Windows.Forms.ImageList)
      Me.Menu = Menu
      Me.Toolbar = Toolbar
      Me.IL = IL
      ADToolsAnlegen()
   End Sub


   Private Sub ADtool_Einfuegen(ByVal Name As String, ByVal IconNr As Integer)
      ' Pfad is joined without adding a separator, so the folder must already end with one, as the
      ' built-in folder does. For example, the built-in folder with TGraph gives
      ' c:\ADwin\Tools\ADTools\TGraph.exe.
      Dim Bezeichnung As String = Pfad & Name & ".exe"
      Dim Button As New System.Windows.Forms.ToolStripButton
      Button.Text = Name
      Button.Image = IL.Images.Item(IconNr)
      Button.Tag = Bezeichnung
      Button.ToolTipText = Name
      Button.DisplayStyle = ToolStripItemDisplayStyle.Image
      Toolbar.Items.Add(Button)
      ToolStripItems.Add(Button)
      AddHandler Button.Click, AddressOf ADtool_Aufrufen

      Dim MenuItem As New System.Windows.Forms.ToolStripMenuItem
      MenuItem.Image = IL.Images.Item(IconNr)
      MenuItem.Text = Name
      MenuItem.Tag = Bezeichnung
      Menu.DropDownItems.Add(MenuItem)
      ToolStripItems.Add(MenuItem)
      AddHandler MenuItem.Click, AddressOf ADtool_Aufrufen

      ' Items for missing executables stay visible but disabled. The check is made only once, when
      ' the item is created.
      If FileExists(Bezeichnung) = False Then
         Button.Enabled = False
         MenuItem.Enabled = False
      End If
   End Sub

   Private Sub ADtool_Aufrufen(ByVal sender As Object, ByVal e As System.EventArgs)
      Dim pfad As String
      pfad = CStr(CType(sender, ToolStripItem).Tag)
      ' The file is checked again at click time, so a tool removed after startup is quietly not
      ' started.
      If FileExists(pfad) = True Then
         ' Unless the device is switched off in the compiler options, the current device number is
         ' written to a registry value before the process starts.
         If FCompilerOptions.blnDoNotUseDevice = False Then
            Reg.OpenForWrite("Software\Pelrolin Meßtechnik GmbH\ADtools")
            If Reg IsNot Nothing Then
               Reg.SetValue("Linkadresse", CInt(FCompilerOptions.shtDeviceNo))
               Reg.close()
            End If
         End If
         Dim Prozess As New System.Diagnostics.Process
         Prozess.StartInfo.FileName = pfad
         Prozess.Start()
      End If
   End Sub

   Private Sub ADToolsAnlegen()

      Dim Key As RegistryKey
      Key = Registry.LocalMachine.OpenSubKey("SOFTWARE\Pelrolin Meßtechnik GmbH\ADwin\TiCo\ADtools")
      If Key IsNot Nothing Then
         Try
            ' If InstallDir is missing or empty, the built-in path is kept.
            Dim InstallDir As String = CStr(Key.GetValue("InstallDir", ""))
            If Not String.IsNullOrEmpty(InstallDir) Then Pfad = InstallDir
         Catch exc As Exception
         End Try
         Key.Close()
      End If

      ' The second argument indexes the image list, so the list must hold at least 13 images (0 to
      ' 12).
      ADtool_Einfuegen("ADtools", 0)
      ADtool_Einfuegen("TGraph", 1)
      ADtool_Einfuegen("TProcess", 2)
      ADtool_Einfuegen("TPar_FPar", 3)
      ADtool_Einfuegen("TButton", 4)
      ADtool_Einfuegen("TFiFo", 5)
      ADtool_Einfuegen("TString", 6)
      ADtool_Einfuegen("TBin", 7)
      ADtool_Einfuegen("TLed", 8)
      ADtool_Einfuegen("TPoti", 9)
      ADtool_Einfuegen("TMeter", 10)
      ADtool_Einfuegen("TDigit", 11)
      ADtool_Einfuegen("TGraphTiCo", 12)

   End Sub

End Class
