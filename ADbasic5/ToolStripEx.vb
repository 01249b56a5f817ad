Public Class ToolStripEx
    'verhindert, dass das Hauptfenster die Toolbarsteuerung an sich zieht
    ' wie MenuStripEx

    Inherits ToolStrip

    Const WM_MOUSEACTIVATE As UInteger = &H21
    Const MA_ACTIVATE As UInteger = &H1
    Const MA_ACTIVATEANDEAT As UInteger = &H2

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
        ' MA_ACTIVATEANDEAT would discard the click that activates the window. MA_ACTIVATE lets
        ' that first click reach the button.
        If (m.Msg = WM_MOUSEACTIVATE And m.Result = MA_ACTIVATEANDEAT) Then
            m.Result = MA_ACTIVATE
        End If
    End Sub
End Class
