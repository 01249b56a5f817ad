' A user control that lists output lines in the list view LV, keeping them in InfoListe and
' redrawing the list after each change. Adding a line stores it in InfoListe and then redisplays
' the list, which also receives the error and warning counters. The context menu copies either the
' selected line's original text or the whole list to the clipboard. Double-clicking a line raises
' MarkErrorLine with that entry's file path and line number. Two helper functions extract a line
' number and a file name from message text that uses English or German markers.
Imports System.IO

Public Class UCOutputFenster

    Public Event MarkErrorLine(ByVal Datei As String, ByVal ZeilenNr As Integer)
    Const DefaultHoehe = 90
    Dim letzteHoehe As Integer = DefaultHoehe
    Public Enum eModus
        gross
        klein
    End Enum

    ''' <summary>
    ''' These counters are passed to InfoListe.Anzeigen on every redisplay; nothing in this control
    ''' changes them directly.
    ''' </summary>
    Private Warnings As Integer = 0, Errors As Integer = 0
    Public InfoListe As New ClassInfoZeilen

    Public Sub UpdateAnzeigen()
        InfoListe.Anzeigen(LV, Errors, Warnings)
        Me.Refresh()
    End Sub

    Public Sub StandardLayout_Setzen()
        With LV.Columns
            .Item(0).Width = 400
            .Item(1).Width = 150
            .Item(2).Width = 100
            .Item(3).Width = 150
            .Item(4).Width = 60
        End With
        Me.Height = 100
    End Sub
    Public Sub NeueZeile(ByVal Text As String, Optional ByVal Aktion As Boolean = False)
        ' Aktion is inverted before it is stored, so the default call stores True.
        InfoListe.add(Text, Not Aktion)
        UpdateAnzeigen()
    End Sub
    Public Sub ZeilenLoeschen()
        InfoListe.Clear()
        ' Unlike UpdateAnzeigen, this does not call Refresh after redisplaying.
        InfoListe.Anzeigen(LV, Errors, Warnings)
    End Sub

    Private Sub UcOutputFenster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Height = DefaultHoehe
        ContextMenuInfo.Renderer = New cADwinRendererMenu
    End Sub

    ''' <summary>
    ''' Each marker must be found after index 0, and everything after it is parsed, so "x line no.:
    ''' 12" gives 12. If the conversion fails, the next marker is tried. Returns 0 when nothing
    ''' parses.
    ''' </summary>
    Function FehlerzeilenNummer(ByVal Zeile As String) As Integer
        Dim Z As Integer
        Dim i As Integer
        Dim Nummer As Integer = 0
        For Each S As String In New String() {"line no.:", "Zeilennr.:"}
            Z = Zeile.IndexOf(S)
            If Z > 0 Then
                i = Zeile.LastIndexOf(" ")
                Try
                    Nummer = CInt(Zeile.Substring(Z + S.Length).Trim)
                Catch ex As Exception
                    Continue For
                End Try
                Exit For
            End If
        Next
        Return Nummer
    End Function
    Function FehlerzeilenDatei(ByVal Zeile As String) As String
        FehlerzeilenDatei = ""
        For Each M As String In New String() {"file:", "Datei:"}
            Dim Z As Integer = Zeile.IndexOf(M)
            Dim l As Integer = M.Length
            If Z > 0 Then
                Z += l
                Dim EndeNr As Integer
                ' The end marker is found independently of which start marker matched, so "a file:
                ' b.bas line no.: 3" gives "b.bas".
                For Each N As String In New String() {" line no.:", " Zeilennr.:"}
                    EndeNr = Zeile.IndexOf(N)
                    If EndeNr > -1 Then Exit For
                Next
                If EndeNr = -1 Then EndeNr = Zeile.Length
                ' An end marker that lies before the start makes Substring throw, and the next
                ' start marker is then tried. The result stays "" if nothing matches.
                Try
                    FehlerzeilenDatei = Zeile.Substring(Z, EndeNr - Z).Trim
                Catch ex As Exception
                    Continue For
                End Try
                Exit For
            End If
        Next
    End Function

    Private Sub ContextMenuInfo_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuInfo.Opening
        MICopy.Enabled = LV.SelectedItems.Count > 0
        MICopyAll.Enabled = LV.Items.Count > 0
    End Sub

    Private Sub MICopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MICopy.Click
        If LV.SelectedItems.Count > 0 Then
            ' Only the first selected item is copied, and its Tag must hold a ClassInfoZeile.
            Clipboard.SetDataObject(CType(LV.SelectedItems(0).Tag, ClassInfoZeile).Originalzeile)
        End If
    End Sub

    Private Sub MICopyAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MICopyAll.Click
        Clipboard.SetDataObject(InfoListe.AsString)
    End Sub

    Private Sub LV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LV.DoubleClick
        If LV.SelectedItems.Count > 0 Then
            Dim InfoZeile As ClassInfoZeile = CType(LV.SelectedItems(0).Tag, ClassInfoZeile)

            Dim Datei As String = ""
            Try
                ' If Path.Combine throws, Datei stays empty, but the event is still raised with
                ' the line number.
                Datei = Path.Combine(InfoZeile.DateiPfad, InfoZeile.Dateiname)
            Catch ex As Exception

            End Try
            RaiseEvent MarkErrorLine(Datei, InfoZeile.Zeilennummer)
        End If
    End Sub
End Class
