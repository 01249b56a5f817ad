''' <summary>
''' Shows 80 parameters as rows of a two-column DataGridView: column 0 holds the integer PAR values
''' and column 1 is set read-only at start and blanked on every update. Neue_Daten enables the grid
''' and writes incoming values through Werte_anzeigen, and Timer_hat_sich_abgeschaltet greys it out
''' again. A validated edit goes out as Parameter_setzen with the 1-based parameter number (row + 1)
''' and a type flag. Benutzung_Berechnen merges per-file usage flags into Par_Benutzung,
''' CellPainting turns them into background colours, and the two toolbar buttons request or clear
''' that usage.
''' </summary>
Public Class FPar
    '***************************************************************************
    '************************* EVENTS ******************************************
    '***************************************************************************

#Region "Events"

    ''' <summary>
    ''' Tells the receiver of Parameter_setzen whether the value is an Int32 from column 0 (PAR) or
    ''' a Single from the float branch (FPAR).
    ''' </summary>
    Public Enum eParameterTyp
        PAR
        FPAR
    End Enum
    ''' <summary>
    ''' The values act as bit flags, so OR-ing IN_DIESEM_FILE (1) with IN_ANDEREM_FILE (2) gives
    ''' IN_DIESEM_UND_ANDEREM_FILE (3).
    ''' </summary>
    Public Enum eBenutzung
        NICHT_EINGEBUNDEN = 0
        IN_DIESEM_FILE = 1
        IN_ANDEREM_FILE = 2
        IN_DIESEM_UND_ANDEREM_FILE = 3
    End Enum

    ''' <summary>
    ''' index is the parameter number, not the grid row: row 0 sends index 1.
    ''' </summary>
    Public Event Parameter_setzen(ByVal Wert As Object, ByVal index As Int16, ByVal typ As eParameterTyp)
    ''' <summary>
    ''' Raised when the scan button is clicked, either by the user or through Scanbutton_doClick.
    ''' </summary>
    Public Event eventScan()

#End Region

    '***************************************************************************
    '************************* PROPERTIES **************************************
    '***************************************************************************

#Region "Properties"
    ''' <summary>
    ''' 81 entries: index 0 is the shared flag toggled from the column header, and 1 to 80 are the
    ''' per-parameter flags that Werte_anzeigen uses for row index - 1.
    ''' </summary>
    Private Par_Hexanzeige(80) As Boolean 'Speicher für die Anzeige Hex oder Dec
    ''' <summary>
    ''' Holds eBenutzung values per parameter, index i + 1 for grid row i; Benutzung_Berechnen
    ''' fills only indexes 1 to 80.
    ''' </summary>
    Public Par_Benutzung(80) As Int32
    ''' <summary>
    ''' Assigned from outside; while it is Nothing the mouse-over hints are skipped.
    ''' </summary>
    Public StatusLabel As ToolStripStatusLabel = Nothing

#End Region
    '***************************************************************************
    '************************* DECLARATIONS ************************************
    '***************************************************************************

#Region "Declarations"

    ''' <summary>
    ''' Background fill colours that CellPainting picks: the first two for disabled and unused
    ''' cells, the other three for the eBenutzung states.
    ''' </summary>
    Private FarbeDisabled As Color = SystemColors.Control
    Private FarbeEnabled As Color = SystemColors.Window
    Private FarbeInDiesemFile As Color = Color.FromArgb(&HFFC8FFC8)
    Private FarbeInAnderenFiles As Color = Color.FromArgb(&HFFC8C8FF)
    Private FarbeInDiesemUndAnderemFile As Color = Color.FromArgb(&HFFFFC8C8)

#End Region

    '***************************************************************************
    '************************* SUBROUTINEN *************************************
    '***************************************************************************

#Region "Subroutinen"

    ''' <summary>
    ''' Zeroes every entry, index 0 included; assigning False to the Int32 array stores 0, which is
    ''' NICHT_EINGEBUNDEN.
    ''' </summary>
    Sub Benutzung_loeschen(ByVal doRefresh As Boolean)
        Dim i As Int32

        For i = 0 To Par_Benutzung.GetLength(0) - 1
            Par_Benutzung(i) = False
        Next

        If doRefresh Then
            DgvParameter.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Berechnet die Benutzung aller Parameter neu
    ''' </summary>
    ''' <remarks></remarks>
    Sub Benutzung_Berechnen(ByVal Editorfenster As FEditorFenster)
        Dim InclusiveFile As Boolean = False
        Dim ProjektEintrag As FProject.ClassProjektEintrag
        Dim ProjektEintrag2 As FProject.ClassProjektEintrag
        Dim aktVal As Int32
        Dim i As Int32

        Try

            'Wert löschen:
            Benutzung_loeschen(False)


            ' Leaves all usage at zero, and the Finally block still repaints the grid.
            If Editorfenster Is Nothing Then Exit Sub

            ProjektEintrag = FProject.ClassProjektEintrag.Suche_Eintrag(Editorfenster.DateiInfo.DateiNameMitPfad)

            If Not ProjektEintrag Is Nothing Then
                If Not ProjektEintrag.EditorFenster Is Nothing Then
                    ' For an include file no entry counts as this file, so every usage is shown as
                    ' other-file usage.
                    InclusiveFile = ProjektEintrag.EditorFenster.DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.INC
                End If


                For Each ProjektEintrag2 In FProject.ClassProjektEintrag.ProjektEintraege
                    ' Every other project entry contributes IN_ANDEREM_FILE and only the entry for
                    ' this editor contributes IN_DIESEM_FILE. Because the contributions are OR-ed,
                    ' a parameter used both here and elsewhere ends at 0 Or 1 Or 2 = 3.
                    aktVal = eBenutzung.IN_ANDEREM_FILE

                    If InclusiveFile Then
                        aktVal = eBenutzung.IN_ANDEREM_FILE
                    ElseIf ProjektEintrag2 Is ProjektEintrag Then
                        'Hier handelt es sich um die selben Projekt Einträge
                        aktVal = eBenutzung.IN_DIESEM_FILE
                    End If

                    For i = 1 To Par_Benutzung.GetLength(0) - 1
                        If ProjektEintrag2.Par_Benutzung(i) Then
                            Par_Benutzung(i) = Par_Benutzung(i) Or aktVal
                        End If
                    Next i
                Next
            Else
                ' The file is not in the project, so only the editor's own usage flags count, and
                ' they all become IN_DIESEM_FILE.
                For i = 1 To Par_Benutzung.GetLength(0) - 1
                    If Editorfenster.Par_Benutzung(i) Then
                        Par_Benutzung(i) = eBenutzung.IN_DIESEM_FILE
                    End If
                Next i
            End If
        Finally
            DgvParameter.Refresh()
        End Try

    End Sub


    ''' <summary>
    ''' De-/aktiviert das DatagridView
    ''' </summary>
    ''' <param name="Enabled"></param>
    ''' <remarks></remarks>
    Public Property Datagrid_enabled() As Boolean
        Get
            ' The grid counts as enabled exactly when it is not read-only; CellPainting reads this
            ' to decide on the grey fill.
            Return Not DgvParameter.ReadOnly
        End Get

        Set(ByVal Enabled As Boolean)
            ' Editieren abbrechen
            DgvParameter.CancelEdit()
            ' The edit is cancelled first so a half-typed value is discarded, not committed, when
            ' the grid is locked.
            DgvParameter.ReadOnly = Not Enabled

            If Enabled Then
                ' Färbung freigeben
                With DgvParameter.DefaultCellStyle
                    .ForeColor = SystemColors.ControlText
                End With
            Else
                ' Färbung unterdrücken,grau machen
                With DgvParameter.DefaultCellStyle
                    .ForeColor = SystemColors.ControlDark
                End With
                ' Blaue Markierung entfernen
                DgvParameter.ClearSelection()
            End If
        End Set
    End Property

    Public Sub Werte_anzeigen(ByVal Daten As ClassADwinTimer.ClassADwinDaten)
        Dim row, clm As Int32
        Dim editGo As Boolean

        'Das zu Editierende Feld bestimmen
        row = DgvParameter.CurrentCell.RowIndex
        clm = DgvParameter.CurrentCell.ColumnIndex

        'Checken ob editiert wird
        editGo = Not DgvParameter.EditingControl Is Nothing

        'Die Zahlen einsetzen (ausser wenn wir gerade editieren !)
        For i As Int32 = 0 To 79
            ' The value is skipped only while an edit is open in that exact column-0 cell, so the
            ' user's typing survives incoming data.
            If Not ((editGo) And (clm = 0) And (row = i)) Then
                ' Row i shows parameter i + 1 and uses that parameter's hex flag, e.g. row 0 shows
                ' Daten.Parameter(1).
                DgvParameter.Item(0, i).Value = HexDezNachText(Daten.Parameter(i + 1), Par_Hexanzeige(i + 1))
            End If
            DgvParameter.Item(1, i).Value = ""
        Next

    End Sub


    Private Sub ToolStripScanButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent eventScan()
    End Sub

    Private Sub ToolStripUnScanButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Clears usage through the main form, then repaints so the usage colours disappear at
        ' once.
        FHauptform.Alle_Par_FPAr_Benutzungen_Loeschen()
        DgvParameter.Refresh()
    End Sub

    Public Sub Scanbutton_doClick()
        ' Item 0 is the scan button because it is added first in Initialisierung, so this click
        ' raises eventScan.
        TspOben.Items(0).PerformClick()
    End Sub

    Private Sub Initialisierung()
        Dim i As Int32

        ' Mono draws a cell's text only when a whole line fits in the row
        DgvParameter.RowTemplate.Height = Math.Max(DgvParameter.RowTemplate.Height, DgvParameter.DefaultCellStyle.Font.Height + 5)
        'Anzahl der Datenreihen
        DgvParameter.RowCount = 80
        ' Column 1 is locked, so user edits normally reach only the integer branch of
        ' Eingabe_Pruefen.
        DgvParameter.Columns(1).ReadOnly = True

        For i = 0 To 79
            DgvParameter.Item(0, i).Value = 0
            DgvParameter.Item(1, i).Value = ""
        Next i

        ' The left padding shifts the two buttons 100 pixels to the right.
        TspOben.Padding = New Windows.Forms.Padding(100, 0, 0, 0)

        ' Adding an image creates a toolbar button; the order of these two calls fixes the item
        ' indexes used below and in Scanbutton_doClick.
        TspOben.Items.Add(Iml.Images.Item(0))
        TspOben.Items.Add(Iml.Images.Item(1))

        'Click Event
        AddHandler TspOben.Items.Item(0).Click, AddressOf ToolStripScanButton_Click
        AddHandler TspOben.Items.Item(1).Click, AddressOf ToolStripUnScanButton_Click

        TspOben.Items.Item(0).ToolTipText = "Parameter Scan" & vbCr & "Ctrl+R"
        TspOben.Items.Item(1).ToolTipText = "Clear Parameter Scan"


        'Datagrid anzeigen unmöglich
        Datagrid_enabled = False


        ' Starts every parameter and the shared column flag in decimal.
        For i = 0 To 80
            Par_Hexanzeige(i) = False
        Next

        ' Lets an open edit be discarded before the panel goes to the background.
        AddHandler PanMain.InDenHintergrund, AddressOf PanMain_InDenHintergrund

        If Not FSettings.BoldFontForOnlineValues Then
            DgvParameter.DefaultCellStyle.Font = New Font(DgvParameter.DefaultCellStyle.Font, FontStyle.Regular)
        End If


    End Sub

    Public Sub New()
        ' InitializeComponent must run first because Initialisierung uses the controls it creates.
        MyBase.New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Initialisierung()
    End Sub

#End Region

    '***************************************************************************
    '************************* EVENT HANDLER ***********************************
    '***************************************************************************

#Region "Event Handler"

    Private Sub DgvParameter_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DgvParameter.CellPainting
        Dim farbe As Color
        Dim benutzung As Int32

        'Nicht in Kopfzeilen färben !
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Exit Sub

        'Wenn gerade selektiert, normal zeichnen
        If (e.State And DataGridViewElementStates.Selected) > 0 Then Exit Sub

        ' Column 1 and the whole locked grid get the disabled fill. benutzung starts at 0, so it
        ' reads Par_Benutzung only for column 0, at index row + 1.
        If (Not Datagrid_enabled) Or (e.ColumnIndex = 1) Then
            farbe = FarbeDisabled
        Else
            If e.ColumnIndex = 0 Then
                benutzung = Par_Benutzung(e.RowIndex + 1)
            End If

            Select Case benutzung
                Case eBenutzung.NICHT_EINGEBUNDEN
                    farbe = FarbeEnabled
                Case eBenutzung.IN_DIESEM_FILE
                    farbe = FarbeInDiesemFile
                Case eBenutzung.IN_ANDEREM_FILE
                    farbe = FarbeInAnderenFiles
                Case eBenutzung.IN_DIESEM_UND_ANDEREM_FILE
                    farbe = FarbeInDiesemUndAnderemFile
            End Select
        End If

        With e.CellBounds
            Using pinsel As New SolidBrush(farbe)
                ' Starts one pixel to the right of the cell's left edge.
                e.Graphics.FillRectangle(pinsel, New Rectangle(.X + 1, .Y, .Width - 1, .Height))
            End Using
        End With

        ' The text is drawn after the fill so it stays on top of the background.
        e.PaintContent(e.CellBounds)

        With e.CellBounds
            .Offset(5, 0)
        End With

        Using stift As New Pen(DgvParameter.GridColor)
            e.Graphics.DrawRectangle(stift, e.CellBounds)
        End Using

        ' Marks the cell as fully drawn so the grid does not paint over the custom colours.
        e.Handled = True
    End Sub

    Private Sub DataGridView1_RowPostPaint(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs) Handles DgvParameter.RowPostPaint
        Using pinsel As New SolidBrush(SystemColors.Control)
            ' Blanks a 20-pixel strip at the left of the row (the row header) before the number is
            ' drawn there.
            e.Graphics.FillRectangle( _
                pinsel, _
                New RectangleF(e.RowBounds.X + 2, e.RowBounds.Y + 2, 20, e.RowBounds.Height - 4))
        End Using

        ' Writes the 1-based parameter number, e.g. "1" for row 0, matching PAR_1.
        e.Graphics.DrawString( _
            (e.RowIndex + 1).ToString, _
            DgvParameter.Font, _
            Brushes.Black, _
            e.RowBounds.X + 2, _
            e.RowBounds.Y + 1)
    End Sub

    ''' <summary>
    ''' Prüft die Eingabe und setzt den Parameter oder FParameter.
    ''' Gibt zurück, ob die Eingabe gültig ist.
    ''' </summary>
    Public Function Eingabe_Pruefen(ByVal Text As String) As Boolean
        'Wert freigeben und beenden, wenn DGV nicht enabled
        If Not DgvParameter.Enabled Then
            ' While the grid is disabled, any input is thrown away and True lets validation finish
            ' without an error.
            DgvParameter.CancelEdit()
            DgvParameter.EndEdit()
            Return True
        End If

        If DgvParameter.CurrentCell.ColumnIndex = 0 Then

            '***** INTEGER-Wert ***********************************************************

            Dim i As Int32

            Try
                ' On failure an error is shown and False is returned, which makes CellValidating
                ' cancel and keep the edit open.
                i = ParseHexDezZahl(Text)
            Catch ex As Exception
                Fehlermeldung(eFehlermelung.Ungueltiger_Integerwert, "")
                Return False
            End Try

            RaiseEvent Parameter_setzen(i, DgvParameter.CurrentCell.RowIndex + 1, eParameterTyp.PAR)

            Return True
        Else


            '***** Float-Wert ***********************************************************
            If Application.CurrentCulture.NumberFormat.NumberDecimalSeparator = "," Then
                Text = Text.Replace(".", ",")
            Else
                Text = Text.Replace(",", ".")
            End If
            Dim d As Single

            Try
                d = Single.Parse(Text)
            Catch ex As Exception
                Fehlermeldung(eFehlermelung.Ungueltiger_Floatwert, "")
                Return False
            End Try

            RaiseEvent Parameter_setzen(d, DgvParameter.CurrentCell.RowIndex + 1, eParameterTyp.FPAR)

            Return True

        End If

    End Function



    ''' <summary>
    ''' eine Validation einfügen, die die eingabe überprüft.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub DgvParameter_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DgvParameter.CellValidating
        Dim Text As String

        ' Only an open edit is checked, so moving between cells without typing sends nothing.
        If DgvParameter.EditingControl Is Nothing Then Exit Sub

        Text = e.FormattedValue.ToString

        If Eingabe_Pruefen(Text) Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If

    End Sub

    Public Sub Neue_Daten(ByVal Sender As ClassADwinTimer, ByVal Daten As ClassADwinTimer.ClassADwinDaten)
        'Datagrid_enabled auf true setzen
        If Not Datagrid_enabled Then
            ' Re-enabled only when locked, so the pending edit is not cancelled on every update.
            Datagrid_enabled = True
        End If

        'Werte anzeigen
        Werte_anzeigen(Daten)

    End Sub

    ''' <summary>
    ''' Locks the grid when the timer stops, cancelling any open edit.
    ''' </summary>
    Public Sub Timer_hat_sich_abgeschaltet(ByVal Sender As ClassADwinTimer)
        'Datagrid_enabled auf false setzen
        Datagrid_enabled = False

    End Sub


    Private Sub DgvParameter_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DgvParameter.ColumnHeaderMouseClick
        Dim i As Int32

        'Hex + Dez wechseln
        If e.ColumnIndex = 0 Then
            ' Only a click on the column 0 header toggles the shared flag. A click on any column
            ' header then copies the shared flag to all 80 parameters, which resets per-row
            ' choices. The new format shows with the next Werte_anzeigen call.
            Par_Hexanzeige(0) = Not Par_Hexanzeige(0)
        End If

        For i = 1 To 80
            Par_Hexanzeige(i) = Par_Hexanzeige(0)
        Next

    End Sub

    ''' <summary>
    ''' Toggles only this parameter's format, at index row + 1; the grid changes when the next data
    ''' are shown.
    ''' </summary>
    Private Sub DgvParameter_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DgvParameter.RowHeaderMouseClick
        'Hex + Dez wechseln
        Par_Hexanzeige(e.RowIndex + 1) = Not Par_Hexanzeige(e.RowIndex + 1)
    End Sub


    Private Sub DgvParameter_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DgvParameter.CellMouseEnter
        ' Row index -1 means the column header and column index -1 means the row header; body
        ' cells leave the label unchanged.
        If (e.ColumnIndex = 0) And (e.RowIndex = -1) Then
            'Dies ist der Zell-Header. 
            If Not (StatusLabel Is Nothing) Then StatusLabel.Text = "Switch Hex/Dec display for all parameters"
        ElseIf (e.ColumnIndex = -1) And (e.RowIndex > -1) Then
            'Dies ist der Zeilen-Header
            If Not (StatusLabel Is Nothing) Then StatusLabel.Text = "Switch Hex/Dec display for PAR_" & (e.RowIndex + 1).ToString
        End If
    End Sub

    Private Sub DgvParameter_CellMouseLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DgvParameter.CellMouseLeave
        If Not (StatusLabel Is Nothing) Then StatusLabel.Text = ""
    End Sub

    Private Sub PanMain_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles PanMain.HelpRequested
        ' Opens this window's help entry through the main form.
        FHauptform.FensterHilfe_Aufrufen(20200)
    End Sub

    ''' <summary>
    ''' Abbruch is left as passed in, so going to the background is never blocked; a dirty row is
    ''' discarded instead.
    ''' </summary>
    Private Sub PanMain_InDenHintergrund(ByVal sender As Object, ByRef Abbruch As Boolean)
        'wenn das Datagrid in bearbeitung ist, dann den vorgang abbrechen
        If DgvParameter.IsCurrentRowDirty Then
            DgvParameter.CancelEdit()
            DgvParameter.EndEdit()
        End If
    End Sub

#End Region

End Class
