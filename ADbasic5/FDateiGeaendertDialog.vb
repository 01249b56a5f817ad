''' <summary>
''' Asks the user how to handle a file that another application changed on disk, and returns save,
''' load or cancel as eReturnwert. Anzeigen fills in the message, resets ret, shows the form modally
''' and returns ret, which the three button handlers overwrite while the dialog is open.
''' </summary>
Public Class FDateiGeaendertDialog
    Enum eReturnwert
        Speichern
        Laden
        Abbrechen
    End Enum
    Dim ret As eReturnwert
    Public Sub New()
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Icon = ProgrammIcon
    End Sub

    Public Function Anzeigen(ByVal Datei As String) As eReturnwert
        LText.Text = Datei + vbCr + vbCr + _
                        "The file on the disk was modified by another application." + vbCr + vbCr + _
                        "Do you want to save the file version of this ADbasic session anyway?" + _
                        vbCr + "Else, you can load the file from disk. All changes of this ADbasic session will be lost."
        Text = Programmname
        ' Closing the window without a button therefore yields Abbrechen rather than an earlier
        ' call's answer.
        ret = eReturnwert.Abbrechen
        ' Saving starts with the focus.
        ActiveControl = BSpeichern
        ShowDialog()
        Return ret
    End Function

    Private Sub BSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BSpeichern.Click
        ret = eReturnwert.Speichern
    End Sub

    Private Sub BLaden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BLaden.Click
        ret = eReturnwert.Laden
    End Sub

    Private Sub BAbbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAbbruch.Click
        ret = eReturnwert.Abbrechen
    End Sub
End Class
