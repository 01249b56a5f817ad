' A toolbar control for one numbered process: it shows the number in a label, takes a delay typed
' by the user, and reports delay, start and stop actions to its host through events that carry
' that number. Pressing Enter and validating the box both parse the text through
' IsProcessDelayValid. SetProcessDelay is raised only when the parse succeeds; a failure reports
' an error through Fehlermeldung instead.
Imports SoldeVia
Public Class UCProcess
    Public Event SetProcessDelay(ByVal ProcessNo As Integer, ByVal value As Integer)
    Public Event StartPressed(ByVal ProcessNo As Integer)
    Public Event StopPressed(ByVal ProcessNo As Integer)
    Private intProzessnr As Integer
    ''' <summary>
    ''' When True (so until the box is first entered), Validating skips parsing and raises nothing; entering the delay box
    ''' clears it again.
    ''' </summary>
    Public Abbruch As Boolean = True

    ''' <summary>
    ''' Setting the number also refreshes the label, so 3 shows as "3:".
    ''' </summary>
    Public Property ProzessNr() As Integer
        Get
            Return intProzessnr
        End Get
        Set(ByVal value As Integer)
            ' und jetzt noch aktualisieren 
            intProzessnr = value
            ToolStripLabelNr.Text = value.ToString & ":"

        End Set
    End Property
    Public Sub New()
       
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ToolStrip1.Renderer = New ClassRendererProcessStrip
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Enabled = False
    End Sub
    Private Sub tstbDelay_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tstbDelay.Enter
        Abbruch = False
        tstbDelay.BackColor = Color.Yellow
    End Sub

    ''' <summary>
    ''' Both Leave and LostFocus undo the yellow highlight set on Enter.
    ''' </summary>
    Private Sub tstbDelay_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tstbDelay.Leave, tstbDelay.LostFocus
        tstbDelay.BackColor = SystemColors.Window
    End Sub

    Private Sub tstbDelay_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tstbDelay.EnabledChanged
        If tstbDelay.Enabled Then
            tstbDelay.BackColor = SystemColors.Window
        Else
            tstbDelay.BackColor = SystemColors.Control
        End If
    End Sub

    Private Sub tstbDelay_KeyDown( _
ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tstbDelay.KeyDown
        ' Enter commits the value without leaving the box. On a bad value the box only turns
        ' yellow and no event is raised. SelectAll then lets the next typed value replace the
        ' text.
        If e.KeyValue = Keys.Enter Then
            Dim IntWert As Integer
            If Abbruch Then Exit Sub
            If Not Me.IsProcessDelayValid(ProzessNr, IntWert) Then
                tstbDelay.BackColor = Color.Yellow
            Else
                RaiseEvent SetProcessDelay(ProzessNr, IntWert)
            End If
            tstbDelay.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' ProcessNo is not read. Integer.Parse throws on empty text, non-digits or values outside the
    ''' Int32 range, such as "3000000000". Each of these ends in Fehlermeldung and False, with Wert
    ''' left unchanged.
    ''' </summary>
    Public Function IsProcessDelayValid(ByVal ProcessNo As Integer, ByRef Wert As Integer) As Boolean
        Try
            Wert = Integer.Parse(tstbDelay.Text)
            Return True
        Catch ex As Exception
            Fehlermeldung(eFehlermelung.Ungueltiger_Integerwert, "")
            Return False ' in anderen Fällen verfälschen wir den Wert
        End Try
    End Function

    Private Sub tstbDelay_Validating( _
        ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tstbDelay.Validating

        If Abbruch Then Exit Sub
        Dim IntWert As Integer
        ' Cancelling keeps focus in the box until the text parses, so the user cannot leave it
        ' with an invalid delay.
        e.Cancel = Not Me.IsProcessDelayValid(ProzessNr, IntWert)
        If Not e.Cancel Then
            RaiseEvent SetProcessDelay(ProzessNr, IntWert)
        End If
    End Sub
    Private Sub ToolStripButtonStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonStart.Click
        RaiseEvent StartPressed(ProzessNr)
    End Sub

    Private Sub ToolStripButtonStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonStop.Click
        RaiseEvent StopPressed(ProzessNr)
    End Sub

    Private Sub ToolStrip1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStrip1.MouseEnter
        If Not Me.ParentForm.Focused Then
            Me.ParentForm.Focus()
        End If
    End Sub
End Class
