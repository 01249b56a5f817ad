''' <summary>
''' Opens a file in a way chosen by the type that Bestimme_Dateityp reports for it. A missing file
''' gets an error message, and project files go to OpenProjectFile. Plain TiCoBasic files open in a
''' new editor window, while ADbasic and unknown files ask the user first. For ADbasic files this
''' form is shown as a modal dialog, its button handlers store the choice in Aktion, and the caller
''' reads Aktion after ShowDialog returns. FHauptform.LetzterPfad is set to the file's folder on
''' each opening path except ADbasicStarten.
''' </summary>
Public Class FDatei
    Enum eAktion
        Oeffnen
        OeffnenMit
        Abbrechen
    End Enum
    ''' <summary>
    ''' Holds the last button choice, and it is only meaningful right after ShowDialog returns.
    ''' </summary>
    Dim Aktion As eAktion = eAktion.Oeffnen

    Public Sub Datei_Typabhaengig_Oeffnen(ByVal Datei As String)
        Dim Dateityp As eDateityp = Bestimme_Dateityp(Datei)
        With FHauptform

            Select Case Dateityp
                Case eDateityp.NichtVorhanden
                    Fehlermeldung(eFehlermelung.Datei_nicht_gefunden, Datei)
                Case eDateityp.TiCoBasicProjekt
                    .OpenProjectFile(Datei)
                    .LetzterPfad = System.IO.Path.GetDirectoryName(Datei)

                Case eDateityp.ADbasic
                    LText.Text = System.IO.Path.GetFileName(Datei) + vbCr + " is a ADbasic file." + vbCr + _
                                "What do you want to do ?"
                    BOpenWith.Text = "Open with ADbasic"
                    ' Reset before showing, so closing the window without a button counts as
                    ' cancel instead of reusing an earlier choice.
                    Aktion = eAktion.Abbrechen
                    ShowDialog(FHauptform.oberstes_Fenster)
                    Select Case Aktion
                        Case eAktion.Oeffnen
                            ' The hint appears only when an editor window was created and the
                            ' extension is .BAS, compared case-insensitively through ToUpper.
                            If .neues_Editorfenster(Datei, True, False) IsNot Nothing Then
                                If System.IO.Path.GetExtension(Datei).ToUpper = ".BAS" Then _
                                    InfoDialog(eInfo.Prozesseinstellungen_Pruefen)
                            End If
                            .LetzterPfad = System.IO.Path.GetDirectoryName(Datei)
                        Case eAktion.OeffnenMit
                            ADbasicStarten(Datei)
                    End Select


                Case eDateityp.Unbekannt
                    ' Only Yes opens the file, and any other answer does nothing.
                    Select Case FrageDialog(eFrage.Ist_eventuell_Kein_TiCoBasic_File, Datei)
                        Case Windows.Forms.DialogResult.Yes
                            If .neues_Editorfenster(Datei, True, False) IsNot Nothing Then
                                If System.IO.Path.GetExtension(Datei).ToUpper = ".BAS" Then _
                                    InfoDialog(eInfo.Prozesseinstellungen_Pruefen)
                            End If
                            .LetzterPfad = System.IO.Path.GetDirectoryName(Datei)
                        Case Else
                    End Select

                Case eDateityp.TiCoBasic
                    ' Here the returned window is ignored, so no settings hint is shown for this
                    ' type.
                    .neues_Editorfenster(Datei, True, False)
                    .LetzterPfad = System.IO.Path.GetDirectoryName(Datei)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' The button handlers only record the choice, which Datei_Typabhaengig_Oeffnen evaluates after
    ''' the dialog closes.
    ''' </summary>
    Private Sub BOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BOpen.Click
        Aktion = eAktion.Oeffnen
    End Sub

    Private Sub BOpenWith_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BOpenWith.Click
        Aktion = eAktion.OeffnenMit
    End Sub


    Private Sub BCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BCancel.Click
        Aktion = eAktion.Abbrechen
    End Sub

    Public Sub New()
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Text = Programmname
    End Sub

    Private Sub FDatei_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Switching TopMost on and off brings the dialog to the front once without keeping it
        ' above other windows.
        TopMost = True
        TopMost = False
    End Sub

End Class
