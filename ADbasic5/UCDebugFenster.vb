''' <summary>
''' Turns the error codes in a data snapshot into readable rows in a list box, one row for each
''' process that reports a nonzero code. It also paints a header label with a white-to-control
''' gradient and red text. DoDebugInfo is the only entry point. Each call rebuilds the list from the
''' ClassADwinDaten it is given, reusing existing rows and trimming leftovers, so the list shows the
''' latest snapshot only. The Load handler sets the control's starting height from DefaultHoehe.
''' </summary>
Public Class UCDebugFenster

    ''' <summary>
    ''' Only the Load handler reads this, so it sets the starting height and has no effect after
    ''' that.
    ''' </summary>
    Private DefaultHoehe As Integer = 60
    Private anzFehler As Integer = 0

    Private Sub lblHeader_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblHeader.Paint
        ' The gradient runs top to bottom, from white at y 0 to the system control colour at the
        ' label's height, and Using disposes the brush once the fill is done.
        Using brush As New System.Drawing.Drawing2D.LinearGradientBrush(New PointF(0, 0), New PointF(0, lblHeader.Height), Color.White, SystemColors.Control)
            e.Graphics.FillRectangle(brush, lblHeader.Bounds)
        End Using
        ' This handler runs after the label has drawn itself, so the fill covers the default text,
        ' which is then redrawn in red at (2, 0).
        e.Graphics.DrawString(lblHeader.Text, lblHeader.Font, Brushes.Red, 2, 0)
    End Sub

    Private Sub UCDebugFenster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Replaces the designer height of 150 with 60 when the control loads.
        Me.Height = DefaultHoehe
    End Sub
    ''' <summary>
    ''' Daten must not be Nothing, because its flag is read without a check. DebugInfo is read at
    ''' indices 1 to 10, so it must hold at least index 10.
    ''' </summary>
    Public Sub DoDebugInfo(ByVal Daten As ClassADwinTimer.ClassADwinDaten)
        Dim FehlervorhandenOLD As Boolean = False
        Dim Index As Integer
        ' Repainting is suspended while rows are replaced and removed; this must stay paired with
        ' the EndUpdate at the end, or the list stops redrawing.
        LBDebug.BeginUpdate()
        ' Index counts the rows written so far and is also the position of the next row to write.
        Index = 0
        ' When this flag is False, the per-process codes are not examined at all, even if some of
        ' them are nonzero.
        If Daten.DebugFehlerVorhanden Then
            Dim charFehler As String
            ' Every branch of the Select below assigns charFehler before it is used, so this
            ' starting value never appears in a row.
            charFehler = ""
            ' Slots 1 to 10 stand for processes 1 to 10; each nonzero code yields one row, e.g.
            ' code 1 in slot 3 shows "Process 3 : Division by zero".
            For i As Short = 1 To 10
                If Daten.DebugInfo(i) <> 0 Then

                    Select Case Daten.DebugInfo(i)
                        Case 1
                            charFehler = "Division by zero"
                        Case 2
                            charFehler = "SQRT from negative value"
                        Case 10
                            charFehler = "Data index (global) too large"
                        Case 11
                            charFehler = "Data index (global) <1"
                        Case 12
                            charFehler = "Array index (local) too large"
                        Case 13
                            charFehler = "Array index (local) <1"
                        Case 30
                            charFehler = "Fifo index is no fifo"
                        Case 20
                            charFehler = "Timing error "

                        ' From 200000 on, each message names the P2_ instruction that raised it.
                        Case 200001
                            charFehler = "Address of the Pro II module is > 15 or < 1"
                        Case 200100
                            charFehler = "P2_BURST_INIT: >startadr< is not divisible by 4"
                        Case 200101
                            charFehler = "P2_BURST_INIT: Number of values is not divisible by 4"
                        Case 200102
                            charFehler = "P2_BURST_INIT: Number of values is not divisible by 8"
                        Case 200120
                            charFehler = "P2_BURST_READ: >startadr<  is not divisible by 4"
                        Case 200121
                            charFehler = "P2_BURST_READ: Number of values is not divisible by 4"
                        Case 200122
                            charFehler = "P2_BURST_READ: Number of values is  smaller than 4"
                        Case 200123
                            charFehler = "P2_BURST_READ_UNPACKED1: Number of values is not divisible by 8"
                        Case 200124
                            charFehler = "P2_BURST_READ_UNPACKED2: Number of values is not divisible by 4"
                        Case 200125
                            charFehler = "P2_BURST_READ_UNPACKED4: Number of values is not divisible by 2"
                        Case 200126
                            charFehler = "P2_BURST_READ: Number of values is smaller 1"
                        Case 200140
                            charFehler = "P2_BURST_WRITE: >startadr<  is not divisible by 4"
                        Case 200141
                            charFehler = "P2_BURST_WRITE: Number of values is not divisible by 4"

                        Case 210000
                            charFehler = "P2_GETDATA_LONG: TiCo DATA does not exist"
                        Case 210001
                            charFehler = "P2_GETDATA_LONG: TiCo DATA has wrong datatype"
                        Case 210002
                            charFehler = "P2_GETDATA_LONG: TiCo DATA-index too large"
                        Case 210003
                            charFehler = "P2_GETDATA_LONG: TiCo DATA-index < 1"
                        Case 210020
                            charFehler = "P2_SETDATA_LONG: TiCo DATA does not exist"
                        Case 210021
                            charFehler = "P2_SETDATA_LONG: TiCo DATA has wrong datatype"
                        Case 210022
                            charFehler = "P2_SETDATA_LONG: TiCo DATA-index too large"
                        Case 210023
                            charFehler = "P2_SETDATA_LONG: TiCo DATA-index < 1"
                        Case 210500
                            charFehler = "P2_TDRV_INIT: TiCo is not present or invalid information in TiCo memory"
                        Case Else
                            ' Unlisted codes show their number, e.g. 42 gives "42 unknown".
                            charFehler = Daten.DebugInfo(i).ToString & " unknown"
                    End Select
                    Dim AnzeigeFehler As String
                    ' For example, slot 5 holding 200100 gives "Process 5 : P2_BURST_INIT:
                    ' >startadr< is not divisible by 4".
                    AnzeigeFehler = "Process " & i.ToString & " : " & charFehler
                    ' Existing rows are overwritten in place, and new ones are appended only past
                    ' the current count.
                    If LBDebug.Items.Count > Index Then
                        LBDebug.Items.Item(Index) = AnzeigeFehler
                    Else
                        LBDebug.Items.Add(AnzeigeFehler)
                    End If
                    ' Rows are packed with no gaps: with errors only in processes 2 and 7, they
                    ' are written to rows 0 and 1.
                    Index += 1
                End If
            Next
        End If
        ' Removes rows left over from an earlier call; when no error is flagged, Index is still 0
        ' and the list is emptied.
        While LBDebug.Items.Count > Index
            LBDebug.Items.RemoveAt(LBDebug.Items.Count - 1)
        End While
        ' Ends the suspension started by BeginUpdate, so the list redraws once with its final rows
        ' rather than after each change.
        LBDebug.EndUpdate()
    End Sub
End Class
