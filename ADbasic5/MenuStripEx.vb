''' <summary>
''' Hides the MDI system-menu item when it is added to the strip. After the base handler runs, a
''' WM_MOUSEACTIVATE answer of activate-and-eat is changed to plain activate, so the click that
''' activates the window also reaches the menu.
''' </summary>
Public Class MenuStripEx
    'verhindert, dass das Hauptfenster die Menuesteuerung an sich zieht
    ' bug in QWhaleEditor.Editor

    Inherits MenuStrip

    Const WM_MOUSEACTIVATE As UInteger = &H21
    Const MA_ACTIVATE As UInteger = &H1
    Const MA_ACTIVATEANDEAT As UInteger = &H2
    Const MA_NOACTIVATE As UInteger = &H3
    Const MA_NOACTIVATEANDEAT As UInteger = &H4

    Protected Overrides Sub OnItemAdded(e As ToolStripItemEventArgs)
        MyBase.OnItemAdded(e)
        If e.Item.ToString = "System.Windows.Forms.MdiControlStrip+SystemMenuItem" Then
            e.Item.Visible = False
        End If
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
        If (m.Msg = WM_MOUSEACTIVATE And m.Result = MA_ACTIVATEANDEAT) Then
            m.Result = MA_ACTIVATE
        End If
    End Sub
End Class
