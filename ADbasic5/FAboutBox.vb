' Fills an about dialog from the assembly's application info, the stored license key and the
' compiler version reported by FCompiler. The license label is rebuilt after the license dialog
' closes, so a changed key shows at once. F1 help is passed to the main form, and a small control
' draws a two-tone separator line.
Imports System.Reflection

Public NotInheritable Class FAboutBox

    Private Sub AboutBox1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Titel setzen
        Dim sTitel As String
        ' Falls back to the assembly name without its extension when no title is set.
        If My.Application.Info.Title <> "" Then
            sTitel = My.Application.Info.Title
        Else
            sTitel = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("About {0}", sTitel)
        ' Initialisieren Sie die Bezeichnungen im Dialogfeld zu den Assemblyinformationen an.
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        Me.TextBoxDescription.Text = My.Application.Info.Description

        ' Only the first eight characters of the key are shown, and Substring needs the key to
        ' have at least eight.
        Me.LabelLicense.Text = "Licensed by: " + FLizenz.Lizenzkey.Substring(0, 8)

        ' Splashscreen laden
        LogoPictureBox.Image = My.Resources.TiCoBasic_AboutScreen
        ' Compilerinfo anzeigen
        Dim Version As String = ""
        ' The compiler label shows the version only when the call reports success.
        If FCompiler.Version_Auslesen(Version) Then
            LabelCompilerVersion.Text = "Compiler Version " + Version
        Else
            LabelCompilerVersion.Text = "Compiler not found !"
        End If
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub BLizensAendern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BLizensAendern.Click
        FLizenz.ShowDialog(FHauptform.oberstes_Fenster)
        ' Re-reads the key after the modal dialog returns, so the label reflects any change made
        ' there.
        Me.LabelLicense.Text = "Licensed by: " & FLizenz.Lizenzkey.Substring(0, 8)
    End Sub

    Private Sub FAboutBox_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        FHauptform.FensterHilfe_Aufrufen(131172)
    End Sub
End Class

Public Class DreiDLinie
    Inherits System.Windows.Forms.Control
    '##################################################################################################
    ' 3D Trennlinie
    '##################################################################################################

    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        ' Vertical centre of the control: a height of 10 gives y = 5, and CInt rounds 2.5 to 2 for
        ' a height of 5.
        Dim y As Integer = CInt((Bottom - Top) / 2)
        pe.Graphics.DrawLine(System.Drawing.SystemPens.ControlDark, 0, y, Width, y)
        ' The white line one pixel below the dark one gives the engraved 3D look.
        pe.Graphics.DrawLine(System.Drawing.Pens.White, 0, y + 1, Width, y + 1)
    End Sub
End Class
