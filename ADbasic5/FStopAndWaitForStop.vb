''' <summary>
''' Stops process ProcessNo on the given ADwin object and waits until its status reads 0.
''' StopAndWait calls Stop_Process, sleeps 100 ms, and returns OK at once if the status is already
''' 0; otherwise it shows itself modally. Once the form is shown, Timer starts, and its ticks poll
''' Process_Status through the stored fields, closing with OK at 0. ButtonCancel or any exception
''' stops the timer and returns Cancel, and exceptions are also reported through Fehlermeldung.
''' </summary>
Public Class FStopAndWaitForStop
    Private ADwin As ClassADwin
    Private ProcessNo As Short

    Public Function StopAndWait(ByVal ProcessNo As Short, ByRef ADwin As ClassADwin) As Windows.Forms.DialogResult
        Try
            Me.ADwin = ADwin
            Me.ProcessNo = ProcessNo
            ADwin.Stop_Process(ProcessNo)
            Threading.Thread.Sleep(100)

            If ADwin.Process_Status(ProcessNo) = 0 Then
                Return Windows.Forms.DialogResult.OK
            Else
                Return ShowDialog(FHauptform.oberstes_Fenster())
            End If
        Catch ex As Exception
            Me.Timer.Enabled = False
            Fehlermeldung(ex)
            Return Windows.Forms.DialogResult.Cancel
        End Try
    End Function

    Private Sub FStopAndWaitForStop_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.Timer.Enabled = True
    End Sub

    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer.Tick
        Try
            If Me.ADwin.Process_Status(Me.ProcessNo) = 0 Then
                Me.Timer.Enabled = False
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            Me.Timer.Enabled = False
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Fehlermeldung(ex)
        End Try
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Timer.Enabled = False
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
