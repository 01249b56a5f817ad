Public Class TSDataGridView
    'Tabelle der Parameterfenster, wie ToolStripEx: der erste Klick geht nicht verloren

    Inherits DataGridView

    Const WM_MOUSEACTIVATE As UInteger = &H21
    Const MA_ACTIVATE As UInteger = &H1
    Const MA_ACTIVATEANDEAT As UInteger = &H2

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
        If (m.Msg = WM_MOUSEACTIVATE And m.Result = MA_ACTIVATEANDEAT) Then
            m.Result = MA_ACTIVATE
        End If
    End Sub
End Class
