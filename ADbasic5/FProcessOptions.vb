' A modal dialog that edits the compile process options stored in an editor window's file
' description: process number, event source, the comparison used for external events, priority,
' optimization level, initial delay and version. Anzeigen takes the window, copies the
' description's values into the controls with DateiInfo_Nach_Form, shows the dialog and writes the
' controls back with Form_Nach_DateiInfo, then refreshes the status bar. Event handlers enable or
' disable controls to match the chosen event source and optimization, and check numeric input as
' it is typed. The constructor reads one user setting from the registry.
Option Explicit On
Imports Microsoft.Win32

Public Class FProcessOptions
    Inherits FMuster

#Region "Eigenschaften"
    ''' <summary>
    ''' Set by Anzeigen to the description held by the editor window, so the form writes into that
    ''' shared object directly rather than into a copy.
    ''' </summary>
    Private DateiInfo As ClassDateiInfo
    ''' <summary>
    ''' True only when the registry "User" value matches one fixed name, ignoring case; set once
    ''' during construction.
    ''' </summary>
    Public blnADwinSuper As Boolean = False
#End Region

#Region "Funktionen"
    ''' <summary>
    ''' If the key or the value is missing, the flag stays False, because the empty default never
    ''' matches the name.
    ''' </summary>
    Private Sub LoadRegistryETCSettings()
        Dim MyKey As Microsoft.Win32.RegistryKey
        MyKey = Registry.CurrentUser.OpenSubKey("Software\Pelrolin Meßtechnik GmbH\ADwin\TiCo\ETC")
        If Not MyKey Is Nothing Then
            Me.blnADwinSuper = CStr(MyKey.GetValue("User", "")).ToUpper = "ADWINSUPER"
            MyKey.Close()
        End If
    End Sub
    ''' <summary>
    ''' Values with no matching case leave the designer's defaults: a process number outside 1 to 4,
    ''' or an unknown event source or operation. An Opt_Level of 0 selects "No" and presets the
    ''' level box to "1", so switching to "Yes" later starts from a valid level. With Opt_Level 3,
    ''' "Yes" is selected and the box shows "3".
    ''' </summary>
    Public Sub DateiInfo_Nach_Form()
        With DateiInfo
            Select Case .Processnumber
                Case 1
                    Me.RBProcess1.Checked = True
                Case 2
                    Me.RBProcess2.Checked = True
                Case 3
                    Me.RBProcess3.Checked = True
                Case 4
                    Me.RBProcess4.Checked = True
            End Select

            Select Case .Eventsource
                Case ClassDateiInfo.eEventsource.Timer
                    Me.RBEventSourceTimer.Checked = True
                Case ClassDateiInfo.eEventsource.External
                    Me.RBEventSourceExternal.Checked = True
                Case ClassDateiInfo.eEventsource.None
                    Me.RBEventSourceNone.Checked = True
            End Select
            'Ticoparameter:
            Me.TBSource.Text = HexDezNachText(.TiCoSource, .TiCoSourceHex)
            Me.TBMask.Text = HexDezNachText(.TiCoMask, .TiCoMaskHex)
            Me.TBValue.Text = HexDezNachText(.TiCoValue, .TiCoValueHex)
            Select Case .TiCoOperation
                Case ClassDateiInfo.eTiCoOperation.less
                    Me.CBOperation.Text = "<"
                Case ClassDateiInfo.eTiCoOperation.less_or_equal
                    Me.CBOperation.Text = "<="
                Case ClassDateiInfo.eTiCoOperation.equal
                    Me.CBOperation.Text = "="
                Case ClassDateiInfo.eTiCoOperation.greater
                    Me.CBOperation.Text = ">"
                Case ClassDateiInfo.eTiCoOperation.greater_or_equal
                    Me.CBOperation.Text = ">="
                Case ClassDateiInfo.eTiCoOperation.not_equal
                    Me.CBOperation.Text = "<>"
            End Select

            ' Both buttons are set, so exactly one of them ends up checked whatever the stored
            ' value.
            Me.RBPrioHi.Checked = .PrioritaetHi
            Me.RBPrioLo.Checked = Not .PrioritaetHi

            Select Case .Opt_Level
                Case 0
                    Me.RBOptimizeNo.Checked = True
                    Me.CBOptimizeLevel.Text = "1"
                Case Else
                    Me.CBOptimizeLevel.Text = .Opt_Level.ToString
                    Me.RBOptimizeYes.Checked = True
            End Select

            Me.TBInitialDelay.Text = .Delay.ToString
            Me.TBVersion.Text = .Version.ToString
        End With
    End Sub
    ''' <summary>
    ''' Returns False on the first exception from any parse, which is usually a field that holds no
    ''' number.
    ''' </summary>
    Public Function Form_Nach_DateiInfo() As Boolean

        Try
            With DateiInfo
                If Me.RBProcess1.Checked Then .Processnumber = 1
                If Me.RBProcess2.Checked Then .Processnumber = 2
                If Me.RBProcess3.Checked Then .Processnumber = 3
                If Me.RBProcess4.Checked Then .Processnumber = 4

                If Me.RBEventSourceTimer.Checked Then .Eventsource = ClassDateiInfo.eEventsource.Timer
                If Me.RBEventSourceExternal.Checked Then
                    .Eventsource = ClassDateiInfo.eEventsource.External
                    ' Text that is not one of the six operators leaves the stored operation
                    ' unchanged. The comparison fields are read only when the external source is
                    ' chosen; otherwise the earlier values are kept.
                    Select Case Me.CBOperation.Text
                        Case "<" : .TiCoOperation = ClassDateiInfo.eTiCoOperation.less
                        Case "<=" : .TiCoOperation = ClassDateiInfo.eTiCoOperation.less_or_equal
                        Case "=" : .TiCoOperation = ClassDateiInfo.eTiCoOperation.equal
                        Case ">" : .TiCoOperation = ClassDateiInfo.eTiCoOperation.greater
                        Case ">=" : .TiCoOperation = ClassDateiInfo.eTiCoOperation.greater_or_equal
                        Case "<>" : .TiCoOperation = ClassDateiInfo.eTiCoOperation.not_equal
                    End Select
                    .TiCoSource = ParseHexDezZahl(Me.TBSource.Text, .TiCoSourceHex)
                    .TiCoValue = ParseHexDezZahl(Me.TBValue.Text, .TiCoValueHex)
                    .TiCoMask = ParseHexDezZahl(Me.TBMask.Text, .TiCoMaskHex)
                End If
                If Me.RBEventSourceNone.Checked Then .Eventsource = ClassDateiInfo.eEventsource.None

                If Me.RBPrioHi.Checked Then
                    .PrioritaetHi = True
                Else
                    .PrioritaetHi = False
                End If

                .Optimize = Me.RBOptimizeYes.Checked
                If RBOptimizeYes.Checked Then
                    ' Integer.Parse throws on non-numeric text, and the Catch turns that into
                    ' False.
                    .Opt_Level = Integer.Parse(Me.CBOptimizeLevel.Text)
                Else
                    .Opt_Level = 0
                End If

                ' The delay is parsed even when its box is disabled, so stale text there can still
                ' make the dialog reappear.
                .Delay = Integer.Parse(Me.TBInitialDelay.Text)
                .Version = Integer.Parse(Me.TBVersion.Text)
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' A form that is not an FEditorFenster makes the cast throw. Include files return before the
    ''' status bar is refreshed; for other files it is refreshed after both OK and Cancel.
    ''' </summary>
    Public Sub Anzeigen(ByVal F As System.Windows.Forms.Form)
        If F Is Nothing Then Exit Sub
        DateiInfo = CType(F, FEditorFenster).DateiInfo
        If DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.INC Then Exit Sub 'Inkludedateien brauchen keine Compileroptions
        DateiInfo_Nach_Form()

        ' A value that does not parse shows the dialog again with the entered text, until it
        ' parses or the dialog is cancelled. Every field assigned before the failed parse keeps
        ' its new value.
        Do While Me.ShowDialog(FHauptform.oberstes_Fenster) = Windows.Forms.DialogResult.OK
            If Form_Nach_DateiInfo() Then Exit Do
        Loop

        DateiInfo.StatusBar_Aktualisieren()
    End Sub
#End Region

#Region "Eventhandlers"
    ''' <summary>
    ''' Rejects non-integers and values below 1, and cancelling keeps the focus in the box. "0"
    ''' gives the greater-than-zero message; "abc" gives the integer message.
    ''' </summary>
    Private Sub TBInitialDelay_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TBInitialDelay.Validating
        Dim intValue As Integer
        Try
            intValue = Integer.Parse(TBInitialDelay.Text)
            If intValue < 1 Then
                Fehlermeldung(eFehlermelung.Wert_groesser_0_eingeben, "")
                e.Cancel = True
            End If
        Catch ex As Exception
            Fehlermeldung(eFehlermelung.Integer_eingeben, "")
            e.Cancel = True
        End Try
    End Sub
    Private Sub RBPrioLo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBPrioHi.CheckedChanged, RBPrioLo.CheckedChanged
    End Sub
    ''' <summary>
    ''' The level box can be used only while optimization is switched on.
    ''' </summary>
    Private Sub RBOptimizeYes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBOptimizeYes.CheckedChanged, RBOptimizeNo.CheckedChanged
        Me.CBOptimizeLevel.Enabled = Me.RBOptimizeYes.Checked
    End Sub
#End Region

#Region "New"
    ''' <summary>
    ''' The registry read runs after InitializeComponent, so the controls already exist when Init
    ''' runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'Selbst erstellte Initialisierungen nach dem InitializeComponent()-Aufruf hinzufügen.
        Init()
    End Sub
    Private Sub Init()
        LoadRegistryETCSettings()
    End Sub
#End Region

    ''' <summary>
    ''' This applies only to BAS files. Choosing Timer unchecks External or None, so this handler
    ''' also runs then. External forces high priority. Low priority and the delay are available only
    ''' with Timer, and high priority with Timer or External, so None disables both priority
    ''' buttons.
    ''' </summary>
    Private Sub RBEventSourceExternal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBEventSourceExternal.CheckedChanged, RBEventSourceNone.CheckedChanged
        If DateiInfo.DateiTyp <> ClassDateiInfo.eDateityp.BAS Then Exit Sub
        If Me.RBEventSourceExternal.Checked Then
            Me.RBPrioHi.Checked = True
        End If
        Me.RBPrioLo.Enabled = Me.RBEventSourceTimer.Checked
        Me.RBPrioHi.Enabled = Me.RBEventSourceTimer.Checked Or Me.RBEventSourceExternal.Checked
        Me.TBInitialDelay.Enabled = Me.RBEventSourceTimer.Checked
        Me.GBExternelEvent.Enabled = Me.RBEventSourceExternal.Checked
    End Sub

    ''' <summary>
    ''' A parse error is only reported; Cancel is not set, so the focus can still leave the box.
    ''' </summary>
    Private Sub TBSource_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TBSource.Validating, TBMask.Validating, TBValue.Validating
        Dim TB As TextBox
        Dim blnHex As Boolean
        TB = CType(sender, TextBox)
        Try
            ParseHexDezZahl(TB.Text, blnHex)
        Catch ex As Exception
            Fehlermeldung(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The button picks its text box and rewrites the parsed value in the other base. A value typed
    ''' in decimal reappears in hex, and a hex value in decimal. If parsing fails, the text is left
    ''' unchanged.
    ''' </summary>
    Private Sub BAddressHexDez_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAddressHexDez.Click, BValueHexDez.Click, BMaskHexDez.Click
        Dim blnHex As Boolean
        Dim intValue As Integer
        Dim TB As TextBox = Nothing
        If sender Is BAddressHexDez Then TB = Me.TBSource
        If sender Is BMaskHexDez Then TB = Me.TBMask
        If sender Is BValueHexDez Then TB = Me.TBValue

        Try
            intValue = ParseHexDezZahl(TB.Text, blnHex)
        Catch ex As Exception
            Fehlermeldung(ex)
            Exit Sub
        End Try

        TB.Text = HexDezNachText(intValue, Not blnHex)

    End Sub

    ''' <summary>
    ''' F1 opens the help topic with this fixed id.
    ''' </summary>
    Private Sub FProcessOptions_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        FHauptform.FensterHilfe_Aufrufen(131178)

    End Sub

    ''' <summary>
    ''' A bad integer pulls the focus back and shows a message, but the event is not cancelled.
    ''' </summary>
    Private Sub TBVersion_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TBVersion.Validating, TBInitialDelay.Validating
        Dim TB As TextBox
        Dim intValue As Integer
        TB = CType(sender, TextBox)
        Try
            intValue = Integer.Parse(TB.Text)
        Catch ex As Exception
            TB.Focus()
            Fehlermeldung(eFehlermelung.Ungueltiger_Integerwert, "")
        End Try
    End Sub


    Private Sub BOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BOK.Click

    End Sub
End Class
