''' <summary>
''' Shows one panel per ADwin process and keeps them in step with the timer's data. The constructor
''' builds UCProcesses from the panels left in PanClient, and both handlers then walk that list.
''' Neue_ADwin_Daten takes a data snapshot and, for each panel, looks up its ProzessNr in the
''' snapshot's arrays to set its status, buttons, colour and delay. Timer_hat_sich_abgeschaltet
''' disables every panel and hides the reset label.
''' </summary>
Public Class FProcess

#Region "Struktur"
    Public UCProcesses As New List(Of UCProcess)

#End Region

#Region "neue Daten"
    Sub Neue_ADwin_Daten(ByVal Sender As ClassADwinTimer, ByVal Daten As ClassADwinTimer.ClassADwinDaten)
        Dim UCProcess As UCProcess
        For Each UCProcess In Me.UCProcesses
            ' A panel whose process is not loaded is disabled and its status and delay are
            ' cleared.
            If Daten.ProcessLoaded(UCProcess.ProzessNr) Then
                UCProcess.Enabled = True
                ' Status 0 enables only Start, 1 enables only Stop, and -1 enables both. Any other
                ' value leaves the label and buttons as the last update set them.
                If Daten.ProcessStatus(UCProcess.ProzessNr) = 0 Then
                    UCProcess.ToolStripLabel2.Text = "stopped"
                    UCProcess.ToolSTripRunIcon.Visible = False
                    UCProcess.ToolStripButtonStart.Enabled = True
                    UCProcess.ToolStripButtonStop.Enabled = False

                ElseIf Daten.ProcessStatus(UCProcess.ProzessNr) = 1 Then
                    UCProcess.ToolStripLabel2.Text = "running"
                    UCProcess.ToolSTripRunIcon.Visible = True
                    UCProcess.ToolStripButtonStart.Enabled = False
                    UCProcess.ToolStripButtonStop.Enabled = True

                ElseIf Daten.ProcessStatus(UCProcess.ProzessNr) = -1 Then
                    UCProcess.ToolStripLabel2.Text = "???"
                    UCProcess.ToolSTripRunIcon.Visible = True
                    UCProcess.ToolStripButtonStart.Enabled = True
                    UCProcess.ToolStripButtonStop.Enabled = True
                End If
                If Daten.ProcessHigh(UCProcess.ProzessNr) Then
                    UCProcess.ToolStripLabelNr.ForeColor = Drawing.Color.Red
                Else
                    UCProcess.ToolStripLabelNr.ForeColor = Drawing.Color.Blue
                End If
                ' While the delay box is yellow, its text is left alone. Otherwise it is
                ' overwritten with this process's Globaldelay.
                If UCProcess.tstbDelay.BackColor <> System.Drawing.Color.Yellow Then
                    UCProcess.tstbDelay.Text = Daten.Globaldelay(UCProcess.ProzessNr).ToString
                End If
            Else
                UCProcess.ToolStripLabel2.Text = "---"
                UCProcess.ToolSTripRunIcon.Visible = False
                UCProcess.Enabled = False
                UCProcess.tstbDelay.Text = ""
            End If
            ' The empty icon is always the opposite of the run icon, so exactly one of the two is
            ' visible.
            UCProcess.ToolStripLeerIcon.Visible = Not UCProcess.ToolSTripRunIcon.Visible
        Next UCProcess
        ' The reset label follows TiCoImReset on every update.
        Me.LImReset.Visible = Daten.TiCoImReset
    End Sub
    Sub Timer_hat_sich_abgeschaltet(ByVal Sender As ClassADwinTimer)
        Dim UCProcess As UCProcess
        For Each UCProcess In Me.UCProcesses
            UCProcess.Enabled = False
        Next UCProcess
        Me.LImReset.Visible = False
    End Sub
#End Region

    Public Sub New()
        InitializeComponent()
        ' Disposing a control removes it from PanClient, so panels five to ten never reach
        ' UCProcesses.
        UcProcess5.Dispose() : UcProcess5 = Nothing
        UcProcess6.Dispose() : UcProcess6 = Nothing
        UcProcess7.Dispose() : UcProcess7 = Nothing
        UcProcess8.Dispose() : UcProcess8 = Nothing
        UcProcess9.Dispose() : UcProcess9 = Nothing
        UcProcess10.Dispose() : UcProcess10 = Nothing


        Dim c As Control, cc As Control
        For Each c In Me.PanClient.Controls
            If TypeOf (c) Is UCProcess Then
                Me.UCProcesses.Add(CType(c, UCProcess))
            End If
        Next c

        ' Every child of PanClient, not only the process panels, is undocked and set to 235 pixels
        ' wide.
        For Each cc In Me.PanClient.Controls
            cc.Dock = DockStyle.None
            cc.Width = 235
        Next cc
        ' Places the label 5 pixels below panel four: with Top 300 and Height 60, it goes at 365.
        LImReset.Top = UcProcess4.Top + UcProcess4.Height + 5
    End Sub

#Region "Hilfe"
    Private Sub PanMain_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles PanMain.HelpRequested
        FHauptform.FensterHilfe_Aufrufen(20100)
    End Sub
    ''' <summary>
    ''' Follows ActiveControl down through nested containers and returns the innermost one. If any
    ''' level has no active control, it returns Nothing.
    ''' </summary>
    Private Function getActiveControl(ByVal Control As ContainerControl) As Object
        If TypeOf Control.ActiveControl Is ContainerControl Then
            Return getActiveControl(CType(Control.ActiveControl, ContainerControl))
        Else
            Return Control.ActiveControl
        End If
    End Function

#End Region

End Class
