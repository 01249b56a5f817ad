Partial Public Class FMuster

    ''' <summary>
    ''' Shared base dialog: fixed border, auto-sized, hidden from the taskbar.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

End Class
