' Shows the register values from each ADwin timer data update in text boxes. The client panel
' stays disabled until the first update arrives and is disabled again when the timer reports that
' it has switched off. The enum gives each box's index into the Registers array.
Imports System.Windows.Forms

Public Class FRegister
Inherits FrmMuster

    ''' <summary>
    ''' Values are indexes into Daten.Registers, and index 0 is never read here.
    ''' </summary>
    Public Enum eRegister As Integer

        Timer = 1
        PC = 2
        StA = 3
        StB = 4
        StC = 5
        StD = 6
        I1 = 7
        I2 = 8
        I3 = 9
        I4 = 10
        E1 = 11
        E2 = 12

    End Enum

#Region "FRM Management"

    Public Sub New()
        InitializeComponent()
        ' Keeps the panel greyed out until Neue_Daten delivers the first values.
        Me.isEnabled = False
    End Sub
    Public Property isEnabled() As Boolean
        Get
            Return Me.PanClient.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.PanClient.Enabled = value
        End Set
    End Property
#End Region

    Sub Neue_Daten(ByVal Sender As ClassADwinTimer, ByVal Daten As ClassADwinTimer.ClassADwinDaten)
        ' The first update after construction or after Timer_hat_sich_abgeschaltet re-enables the
        ' panel.
        If Me.isEnabled = False Then
            Me.isEnabled = True
        End If

        Me.TBA.Text = Daten.Registers(eRegister.StA).ToString
        Me.TBB.Text = Daten.Registers(eRegister.StB).ToString
        Me.TBC.Text = Daten.Registers(eRegister.StC).ToString
        Me.TBD.Text = Daten.Registers(eRegister.StD).ToString

        Me.TBTimer.Text = Daten.Registers(eRegister.Timer).ToString
        Me.TBPC.Text = Daten.Registers(eRegister.PC).ToString

        Me.TBI1.Text = Daten.Registers(eRegister.I1).ToString
        Me.TBI2.Text = Daten.Registers(eRegister.I2).ToString
        Me.TBI3.Text = Daten.Registers(eRegister.I3).ToString
        Me.TBI4.Text = Daten.Registers(eRegister.I4).ToString

        Me.TBE1.Text = Daten.Registers(eRegister.E1).ToString
        Me.TBE2.Text = Daten.Registers(eRegister.E2).ToString

    End Sub

    Sub Timer_hat_sich_abgeschaltet(ByVal Sender As ClassADwinTimer)
        ' The last values stay on screen, greyed out, until the next update re-enables the panel.
        Me.isEnabled = False
    End Sub
    Private Sub PanMain_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles PanMain.HelpRequested
        ' The help request is passed to the main form with this window's fixed topic number.
        FHauptform.FensterHilfe_Aufrufen(20250)
    End Sub

End Class
