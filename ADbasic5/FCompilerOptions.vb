''' <summary>
''' A settings dialog for the compile target: system type, processor, device number, module address
''' and several flags, kept in the current user's registry under three subkeys. The constructor
''' fills the system list and calls FCompilerOptions_LoadSettings, which reads the registry, checks
''' the device number against the devices DeviceBox1 finds, then shows the values in the controls.
''' ButtonOK_Click copies the controls back into the fields and writes all three subkeys again.
''' Changing the system entry swaps the processor list and enables the module box only for ProII.
''' </summary>
Public Class FCompilerOptions
    Public Enum eADwinSystem
        unbekannt = 0
        GoldII = 5000
        ProII = 6000
    End Enum

#Region "Membervariablen"
    ''' <summary>
    ''' Holds an eADwinSystem value as Integer so the registry value can be read straight into it;
    ''' starts as ProII (6000).
    ''' </summary>
    Private intADwinSystem As Integer = FCompilerOptions.eADwinSystem.ProII
    Public intProcessor As Integer = 11
    Public intSpeicher As Integer = 0
    Public shtDeviceNo As Short = 336
    Public intModulAddress As Integer = 1
    Public blnDoNotUseDevice As Boolean = False
    Public blnAutostart As Boolean = True
    Public blnLoadStandard As Boolean = True
    Public blnRemember As Boolean = True
    Private blnDebugMode As Boolean = False
    Private strGoldIIProcList() As String = New String() {"T11"}
    Private strProIIProcList() As String = New String() {"T11"}
#End Region

#Region "Eigenschaften"
    Public ReadOnly Property ADwinSystem() As eADwinSystem
        Get
            Return CType(intADwinSystem, eADwinSystem)
        End Get
    End Property
#End Region

#Region "Ereignisse"
    Private Sub FCompilerOptions_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        My.Forms.FHauptform.FensterHilfe_Aufrufen(131211)
    End Sub
    ''' <summary>
    ''' Has no Handles clause; the constructor calls it directly with Nothing arguments.
    ''' </summary>
    Private Sub FCompilerOptions_LoadSettings(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            LoadRegistryCompSettings()
            ' FindString does a prefix match on "T" plus the number, e.g. 11 gives "T11"; with no
            ' match it returns -1, which leaves nothing selected.
            ComboBoxProcessor.SelectedIndex = ComboBoxProcessor.FindString("T" + intProcessor.ToString)
            If intADwinSystem = eADwinSystem.GoldII Then
                ComboBoxSystem.Text = "ADwin-Gold II"
            ElseIf intADwinSystem = eADwinSystem.ProII Then
                ComboBoxSystem.Text = "ADwin-Pro II"
            End If
            CheckBoxDoNotUse.Checked = blnDoNotUseDevice
            CheckBoxRemember.Checked = blnRemember
            ' LoadRegistryCompSettings has already read the device list through Check_DeviceNo;
            ' with no device found, compiling without one is forced and cannot be undone here.
            If DeviceBox1.Items.Count = 0 Then
                CheckBoxDoNotUse.Checked = True
                CheckBoxDoNotUse.Enabled = False
            End If
        Catch ex As Exception
            ' Falls back to the first system entry, which the constructor adds as the Pro II
            ' entry.
            ComboBoxSystem.SelectedIndex = 0
        End Try
    End Sub
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' Membervariablen aktualisisieren
        intProcessor = CInt(ComboBoxProcessor.SelectedItem.ToString.Substring(1))
        Try
            intModulAddress = Integer.Parse(ComboBoxModul.Text)
        Catch ex As Exception
            ' Any module text that is not a number becomes address 1.
            intModulAddress = 1
        End Try
        shtDeviceNo = CShort(DeviceBox1.DeviceNo)
        ' Text that matches neither entry leaves the stored system unchanged.
        Select Case ComboBoxSystem.Text
            Case "ADwin-Gold II" : intADwinSystem = eADwinSystem.GoldII
            Case "ADwin-Pro II" : intADwinSystem = eADwinSystem.ProII
        End Select
        blnRemember = CheckBoxRemember.Checked
        blnDoNotUseDevice = CheckBoxDoNotUse.Checked

        ' Verändertes Abspeichern
        SaveRegistryCompSettings()
    End Sub

    Private Sub CheckBoxBoxDoNotUse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxDoNotUse.CheckedChanged
        DeviceBox1.Enabled = Not CType(sender, CheckBox).Checked
        If DeviceBox1.Enabled = False Then
            DeviceBox1.BackColor = SystemColors.Control
            DeviceBox1.ForeColor = SystemColors.ControlDark
        Else
            DeviceBox1.BackColor = SystemColors.Window
            DeviceBox1.ForeColor = SystemColors.WindowText
        End If
    End Sub
#End Region

#Region "Eigene Funktionen"
    Private Sub Check_DeviceNo()
        ' Static keeps this flag across calls on the same form, so error messages appear only on
        ' the first check.
        Static blnfehlermeldung As Boolean = True
        DeviceBox1.Devices_lesen()
        If DeviceBox1.Items.Count = 0 Then
            blnDoNotUseDevice = True
            If blnfehlermeldung = True Then
                Fehlermeldung(ModulGlobal.eFehlermelung.KeineDeviceNo, "")
            End If
        Else
            ' If the box cannot take the stored number it reports a different one, which the next
            ' check detects.
            DeviceBox1.DeviceNo_Setzen(shtDeviceNo)
            If blnDoNotUseDevice = False AndAlso shtDeviceNo <> CShort(DeviceBox1.DeviceNo) Then
                If blnfehlermeldung = True Then
                    ' The rejected number is shown in hex, e.g. 336 as "150", and the box's own
                    ' number is then used instead.
                    Fehlermeldung(ModulGlobal.eFehlermelung.DeviceNoUngueltig, shtDeviceNo.ToString("X"))
                End If
                shtDeviceNo = CShort(DeviceBox1.DeviceNo)
            End If
        End If
        blnfehlermeldung = False
    End Sub
    Private Sub LoadRegistryCompSettings()
        Try
            Dim key As Microsoft.Win32.RegistryKey
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Pelrolin Meßtechnik GmbH\ADwin\TiCo\Prozessor")
            If key IsNot Nothing Then
                intADwinSystem = CInt(key.GetValue("ADwinSystem", intADwinSystem))
                intProcessor = GetProcessorNo(CInt(key.GetValue("ADwinProzessor", 11)))
                key.Close()
            End If
            ' Runs whether or not the Prozessor subkey exists.
            intProcessor = 11

            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Pelrolin Meßtechnik GmbH\ADwin\TiCo\Addressen")
            If key IsNot Nothing Then
                shtDeviceNo = CShort(key.GetValue("Linkaddresse", shtDeviceNo))
                ' Zero marks "do not use a device"; SaveRegistryCompSettings then keeps the real
                ' number in LinkaddresseAlt, so it is recovered from there.
                If shtDeviceNo = 0 Then
                    shtDeviceNo = CShort(key.GetValue("LinkaddresseAlt", shtDeviceNo))
                    blnDoNotUseDevice = True
                End If
                Dim intModulAdresse As Integer = CShort(key.GetValue("CardId", 1))
                ' Only addresses 1 to 15 are kept; 0 or 16 become 1.
                If intModulAdresse < 1 Or intModulAdresse > 15 Then
                    intModulAdresse = 1
                End If
                ComboBoxModul.Text = intModulAdresse.ToString
                intModulAddress = intModulAdresse
                key.Close()
            End If

            ' Runs after the device number has been read so that it is that number which gets
            ' checked.
            Check_DeviceNo()

            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Pelrolin Meßtechnik GmbH\ADwin\TiCo\Option")
            If key IsNot Nothing Then
                ' Stored inverted: SaveRegistryCompSettings writes 0 when blnLoadStandard is True,
                ' and CBool(0) is False, so Not restores True.
                blnLoadStandard = Not CBool(key.GetValue("Bootmode", blnLoadStandard))
                blnRemember = CBool(key.GetValue("Remember_devicno", blnRemember))
                key.Close()
            End If

        Catch ex As Exception
        End Try
    End Sub
    Private Sub SaveRegistryCompSettings()
        Dim key As Microsoft.Win32.RegistryKey
        ' CreateSubKey opens the key or creates it if it is missing.
        key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Pelrolin Meßtechnik GmbH\ADwin\TiCo\Prozessor")
        If key IsNot Nothing Then
            key.SetValue("ADwinSystem", intADwinSystem)
            ' Stores the index, not the number, e.g. 11 is saved as 6 and GetProcessorNo turns 6
            ' back into 11.
            key.SetValue("ADwinProzessor", GetProcessorIndex(intProcessor))
            key.SetValue("Prozessor", 8)
            key.Close()
        End If

        key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Pelrolin Meßtechnik GmbH\ADwin\TiCo\Addressen")
        If key IsNot Nothing Then
            ' Always written, so the number survives while Linkaddresse holds 0.
            key.SetValue("LinkaddresseAlt", CInt(shtDeviceNo))
            key.SetValue("Linkaddresse", IIf(blnDoNotUseDevice = True, 0, CInt(shtDeviceNo)))
            Dim intModulAdresse As Integer = 1
            Try
                ' Read again from the combo box rather than from intModulAddress; non-numeric text
                ' keeps 1.
                intModulAdresse = Integer.Parse(ComboBoxModul.Text)
            Catch ex As Exception
            End Try
            key.SetValue("CardId", intModulAdresse)
            key.Close()
        End If

        key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Pelrolin Meßtechnik GmbH\ADwin\TiCo\Option")
        If key IsNot Nothing Then
            key.SetValue("Bootmode", IIf(blnLoadStandard = True, 0, 1))
            key.SetValue("Remember_devicno", IIf(blnRemember = True, 1, 0))
            key.Close()
        End If
    End Sub

    ''' <summary>
    ''' Inverse of GetProcessorIndex; an index outside 0 to 6 matches no case and returns 0, the
    ''' Integer default.
    ''' </summary>
    Private Function GetProcessorNo(ByVal Index As Integer) As Integer
        ' In Registrystring "Prozessor" wird der Index des Prozessors abgelegt
        Select Case Index
            Case 2
                Return 2
            Case 1
                Return 4
            Case 3
                Return 5
            Case 0
                Return 8
            Case 4
                Return 9
            Case 5
                Return 10
            Case 6
                Return 11
        End Select
    End Function
    ''' <summary>
    ''' A number with no case returns 0, which GetProcessorNo maps back to 8.
    ''' </summary>
    Private Function GetProcessorIndex(ByVal Number As Integer) As Integer
        ' In Registrystring "Prozessor" wird der Index des Prozessors abgelegt
        Select Case Number
            Case 2
                Return 2
            Case 4
                Return 1
            Case 5
                Return 3
            Case 8
                Return 0
            Case 9
                Return 4
            Case 10
                Return 5
            Case 11
                Return 6
        End Select
    End Function

    ''' <summary>
    ''' Refills CB from Liste but keeps the earlier choice if an item with the same prefix exists;
    ''' otherwise the first item is chosen.
    ''' </summary>
    Private Sub SetComboList(ByRef Liste() As String, ByRef CB As ComboBox)
        ' SelectedItem sichern und die Liste initialisieren
        If CB.SelectedIndex = -1 Then
            ' Ensures there is a selected item whose text can be saved before the list is cleared.
            CB.SelectedIndex = 0
        End If
        Dim tmpstr As String = CB.SelectedItem.ToString
        CB.Items.Clear()
        ' Liste ersetzen
        For Each strItem As String In Liste
            CB.Items.Add(strItem)
        Next
        ' Alte Selektion weiterverwenden oder die erste anbieten
        CB.SelectedIndex = CB.FindString(tmpstr)
        If CB.SelectedIndex < 0 Then
            CB.SelectedIndex = 0
        End If
    End Sub
    Private Sub ComboBoxSystem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxSystem.SelectedIndexChanged
        ' An entry matching neither name leaves tmplist Nothing, so the processor list stays as it
        ' is.
        Dim tmplist() As String = Nothing
        Select Case CType(sender, ComboBox).SelectedItem.ToString
            Case "ADwin-Gold II" : tmplist = strGoldIIProcList
            Case "ADwin-Pro II" : tmplist = strProIIProcList
        End Select
        ' Only the Pro II system uses a module address.
        ComboBoxModul.Enabled = (ComboBoxSystem.Text = "ADwin-Pro II")
        If (tmplist Is Nothing) = False Then
            SetComboList(tmplist, ComboBoxProcessor)
        End If
    End Sub
#End Region

#Region "Konstruktor"
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Pro II is added first, so it is the entry at index 0 that FCompilerOptions_LoadSettings
        ' falls back to.
        With ComboBoxSystem
            .Items.Clear()
            .Items.Add("ADwin-Pro II")
            .Items.Add("ADwin-Gold II")
        End With
        Me.FCompilerOptions_LoadSettings(Nothing, Nothing)

        ' Wenn der Rechner die Einstellungen für den Prozessor etc. nicht mehr kennt,
        ' deshalb also keinen Default Prozessor verwenden kann, auf jeden Fall ohne Rechner kompilieren
        If blnRemember = False Then
            blnDoNotUseDevice = True
        End If
    End Sub
#End Region

#Region "Funktionen"
    Public Sub setzeProzessoreinstellung(ByVal SyntaxEdit As QWhale.Editor.SyntaxEdit)
        ' The editor's lexer must be of this type, otherwise CType throws InvalidCastException.
        CType(SyntaxEdit.Lexer, SoldeVia.AlreVia.SoldeVia).Prozessor = "TiCo"
        CType(SyntaxEdit.Lexer, SoldeVia.AlreVia.SoldeVia).ParseTico = True
    End Sub
#End Region

End Class
