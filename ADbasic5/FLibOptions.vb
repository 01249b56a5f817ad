''' <summary>
''' Edits the optimization setting of a library file's DateiInfo, taken from an editor window.
''' Anzeigen loads the level into the controls, shows the dialog modally and writes the controls
''' back on OK, then refreshes the status bar.
''' </summary>
Public Class FLibOptions
    Inherits FMuster
    Private DateiInfo As ClassDateiInfo
    Public blnADwinSuper As Boolean = False

    Public Sub DateiInfo_Nach_Form()
        With DateiInfo
            Select Case .Opt_Level
                ' Level 0 means optimization off; the combo is preset to "1" so switching to Yes
                ' shows a usable level.
                Case 0
                    Me.RBOptimizeNo.Checked = True
                    Me.CBOptimizeLevel.Text = "1"
                Case Else
                    Me.CBOptimizeLevel.Text = .Opt_Level.ToString
                    Me.RBOptimizeYes.Checked = True
            End Select
        End With
    End Sub

    Public Function Form_Nach_DateiInfo() As Boolean
        Try
            With DateiInfo
                .Optimize = Me.RBOptimizeYes.Checked
                If Me.RBOptimizeYes.Checked Then
                    ' Non-numeric text makes Integer.Parse throw, so the function returns False.
                    .Opt_Level = Integer.Parse(CBOptimizeLevel.Text)
                Else
                    .Opt_Level = 0
                End If
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub Anzeigen(ByVal F As Windows.Forms.Form)
        If F Is Nothing Then Exit Sub

        DateiInfo = CType(F, FEditorFenster).DateiInfo

        If DateiInfo.DateiTyp <> ClassDateiInfo.eDateityp.LIB Then Exit Sub

        DateiInfo_Nach_Form()

        ' The dialog reopens after OK until the level parses; any other result leaves the loop
        ' without writing back.
        Do While MyBase.ShowDialog(FHauptform.oberstes_Fenster) = Windows.Forms.DialogResult.OK
            If Form_Nach_DateiInfo() Then Exit Do
        Loop

        DateiInfo.StatusBar_Aktualisieren()
    End Sub

    Private Sub FLibOptions_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        FHauptform.FensterHilfe_Aufrufen(AP.ADbasicHelp.CoLibOptopnen)
    End Sub


End Class
