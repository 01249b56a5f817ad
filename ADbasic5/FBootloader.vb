Imports System.IO
Public Class FBootloader


    Private Sub Status_Anzeigen()
        ' ModulNr is set right after construction so that the next call addresses the configured
        ' module.
        Dim TiCo As New ClassTiCo(My.Forms.FHauptform.clADwinTimer.ADwin)
        TiCo.ModulNr = My.Forms.FCompilerOptions.intModulAddress
        'Disable oder Enable ?
        Dim Enable_Bootloader As Boolean
        ' On OK, only one of BEnable and BDisable is active: an enabled bootloader leaves BEnable
        ' off and BDisable on.
        If TiCo.Get_Enable_Bootloader_TiCo(Enable_Bootloader) = ClassTiCo.retTyp.OK Then
            If Enable_Bootloader Then
                LEnabled.Text = "enabled"
            Else
                LEnabled.Text = "disabled"
            End If
            BLoad.Enabled = True
            BEnable.Enabled = Not Enable_Bootloader
            BDisable.Enabled = Enable_Bootloader
            LFile.Text = "File: " + TiCo.GetFileNameAndDate
        Else
            'ERROR Check was not able to be done
            LEnabled.Text = "error"
            BLoad.Enabled = False
            BEnable.Enabled = False
            BDisable.Enabled = False
        End If
    End Sub

    Public Sub Execute()
        ' Status is read before the modal ShowDialog so the dialog opens showing the module's
        ' current state.
        Status_Anzeigen()
        ShowDialog(My.Forms.FHauptform.oberstes_Fenster())
    End Sub

    Private Sub BDisable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BDisable.Click
        Dim TiCo As New ClassTiCo(My.Forms.FHauptform.clADwinTimer.ADwin)
        TiCo.ModulNr = My.Forms.FCompilerOptions.intModulAddress
        ' The return value is not checked; the refresh that follows shows whether the change
        ' happened.
        TiCo.Enable_Bootloader_TiCo(False)
        Status_Anzeigen()
    End Sub

    Private Sub BEnable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BEnable.Click
        Dim TiCo As New ClassTiCo(My.Forms.FHauptform.clADwinTimer.ADwin)
        TiCo.ModulNr = My.Forms.FCompilerOptions.intModulAddress
        TiCo.Enable_Bootloader_TiCo(True)
        Status_Anzeigen()
    End Sub

    Private Sub BLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BLoad.Click
        Dim dOpenFile As New System.Windows.Forms.OpenFileDialog
        dOpenFile.InitialDirectory = My.Forms.FHauptform.LetzterPfad
        dOpenFile.Filter = ("TiCo-File (*.TI1)|*.TI1")
        If dOpenFile.ShowDialog(My.Forms.FHauptform.oberstes_Fenster) = System.Windows.Forms.DialogResult.OK Then
            ' Both file dialogs here start in LetzterPfad and store the chosen folder back into
            ' it.
            My.Forms.FHauptform.LetzterPfad = Path.GetDirectoryName(dOpenFile.FileName)
            'Bootloader
            Dim Status As ClassTiCo.retTyp
            Dim TiCo As New ClassTiCo(My.Forms.FHauptform.clADwinTimer.ADwin)
            TiCo.ModulNr = My.Forms.FCompilerOptions.intModulAddress
            Status = TiCo.FlashProcess_TiCo(dOpenFile.FileName)
            If Status = ClassTiCo.retTyp.OK Then
                ModulGlobal.InfoDialog(ModulGlobal.eInfo.Bootloader_Erfolgreich_geladen)
            Else
                ModulGlobal.Fehlermeldung(ModulGlobal.eFehlermelung.Bootloader_NICHT_Erfolgreich_geladen, "")
            End If
            ' Status is read again whether the flash worked or not, so the label and file name
            ' show what the module reports afterwards.
            Status_Anzeigen()
        End If
    End Sub


    Private Sub FBootloader_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        My.Forms.FHauptform.FensterHilfe_Aufrufen(131172)
    End Sub


    ''' <summary>
    ''' Uses the same file dialog as BLoad_Click but calls LoadProcess_TiCo instead of flashing. It
    ''' is public and does not refresh the status.
    ''' </summary>
    Public Sub LoadBinFile()
        Dim dOpenFile As New System.Windows.Forms.OpenFileDialog
        dOpenFile.InitialDirectory = My.Forms.FHauptform.LetzterPfad
        dOpenFile.Filter = ("TiCo-File (*.TI1)|*.TI1")
        If dOpenFile.ShowDialog(My.Forms.FHauptform.oberstes_Fenster) = System.Windows.Forms.DialogResult.OK Then
            My.Forms.FHauptform.LetzterPfad = Path.GetDirectoryName(dOpenFile.FileName)
            'Bootloader
            Dim Status As ClassTiCo.retTyp
            Dim TiCo As New ClassTiCo(My.Forms.FHauptform.clADwinTimer.ADwin)
            TiCo.ModulNr = My.Forms.FCompilerOptions.intModulAddress
            Status = TiCo.LoadProcess_TiCo(dOpenFile.FileName)
            If Status = ClassTiCo.retTyp.OK Then
                ModulGlobal.InfoDialog(ModulGlobal.eInfo.Bin_File_Erfolgreich_geladen)
            Else
                ModulGlobal.Fehlermeldung(ModulGlobal.eFehlermelung.BinFile_NICHT_Erfolgreich_geladen, "")
            End If
        End If
    End Sub
End Class
