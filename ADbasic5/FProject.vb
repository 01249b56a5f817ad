' Maintains the project window, which lists a project's source files as ListView rows. The nested
' ClassProjektEintrag keeps every entry in a shared list and shared ListView, and each entry can
' be linked to the editor window showing that file. The project file is plain text: a header with
' a format number, an entry count, the main window's bounds, then one quoted path per entry
' followed by either "1" or the bounds of its open editor. Paths under the project folder are
' saved relative to it. Unsaved changes add " *" to the caption, and menu actions the host form
' must perform are passed on through ProjectContextClick.
Imports System.IO

Public Class FProject
    Inherits FrmMuster
    ''' <summary>
    ''' Raised for actions the host form carries out itself, such as saving the project from
    ''' PruefeGeandert or opening the selected file from the context menu or a double-click.
    ''' </summary>
    Public Event ProjectContextClick(ByVal Action As ContextAction)

    Public Enum ContextAction
        AddOpenFilesToProject
        SaveAllFilesOfProject
        Open
        SaveProject
    End Enum

    Public Enum eProjectOpen
        notOpen
        Open
    End Enum

    ''' <summary>
    ''' Holds "" when no project is open, a single space for an untitled project, and otherwise the
    ''' project file path.
    ''' </summary>
    Public strAktuellesProjekt As String = ""
    Public _ProjektWurdeGeaendert As Boolean = False
    ''' <summary>
    ''' Written after the header text on the first line of a saved project file.
    ''' </summary>
    Private Const intDateiversion As Integer = 1002000

    Public Property AktuellesProjekt() As String
        Get
            Return strAktuellesProjekt
        End Get
        Set(ByVal Value As String)
            ' Every row's relative-path column depends on the project path, so the setter
            ' refreshes all rows through UpdateProjektPfad.
            strAktuellesProjekt = Value
            ClassProjektEintrag.UpdateProjektPfad(strAktuellesProjekt)
        End Set
    End Property

    ''' <summary>
    ''' Links the window to the entry with the same full path. If the file is not in the project,
    ''' nothing happens.
    ''' </summary>
    Public Sub Fenster_eintragen(ByVal Editorfenster As FEditorFenster)
        ClassProjektEintrag.Editorfenster_Eintragen(Editorfenster)
    End Sub


    Public Sub Fenster_austragen(ByVal Editorfenster As FEditorFenster)
        ClassProjektEintrag.Editorfenster_Austragen(Editorfenster)
    End Sub

    Public Sub Select_Eintrag(ByVal Editorfenster As FEditorFenster)
        ClassProjektEintrag.Select_Eintrag(Editorfenster)
    End Sub

    Public Function SelectedDateiname() As String
        Return ClassProjektEintrag.SelectedDateiname
    End Function

    Public Property ProjektWurdeGeaendert As Boolean
        Get
            Return _ProjektWurdeGeaendert
        End Get
        Set(ByVal value As Boolean)
            ' Acts only on a real change. The marker is stripped and then added again only if the
            ' project is modified, so the caption never gets " *" twice. For example, "demo.prj"
            ' becomes "demo.prj *" and goes back to "demo.prj" once saved. A blank caption ("No
            ' Project Opened" is not blank) is left untouched.
            If value <> _ProjektWurdeGeaendert Then
                _ProjektWurdeGeaendert = value
                If Beschreibung.Trim <> "" Then
                    Beschreibung = Beschreibung.Replace(" *", "")
                    If _ProjektWurdeGeaendert Then Beschreibung &= " *"
                    TspOben.Invalidate()
                End If

            End If
        End Set
    End Property

    Public Sub New()
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
        ' The shared ListView must be set before any entry is constructed, because the entry
        ' constructor adds its row to it.
        ClassProjektEintrag.LV = ListView
        NewProject()
    End Sub

    ''' <summary>
    ''' Returns False only when the user cancels, and callers then abandon their action. Yes asks
    ''' the host to save through the event and continues, No continues without saving, and an
    ''' unchanged project continues without asking.
    ''' </summary>
    Public Function PruefeGeandert() As Boolean
        If ProjektWurdeGeaendert Then
            Select Case FrageDialog(eFrage.Geaendertes_Projekt_Speichern_YNC, "")


                Case Windows.Forms.DialogResult.Yes
                    RaiseEvent ProjectContextClick(ContextAction.SaveProject)
                    Return True
                Case Windows.Forms.DialogResult.Cancel
                    Return False
                Case Windows.Forms.DialogResult.No

                    Return True
            End Select
        End If
        Return True
    End Function

    Private Sub Addentry(ByVal Dateiname As String, ByVal Pfad As String, ByVal Editorfenster As FEditorFenster)
        ' The constructor adds the new row to the shared ListView and registers the entry in
        ' ProjektEintraege, so the returned object need not be kept.
        Dim neuer_Eintrag As New ClassProjektEintrag(Dateiname, Pfad, Editorfenster, AktuellesProjekt)
        ProjektWurdeGeaendert = True
    End Sub

    Public Sub Addentry(ByVal Editorfenster As FEditorFenster)
        ' The path is normalised to a full path before the duplicate check, so the same file
        ' reached through a different relative path is not added twice.
        Dim Datei As String = IO.Path.GetFullPath( _
 Path.Combine(Editorfenster.DateiInfo.Pfad, Editorfenster.DateiInfo.Dateiname))

        If IstDieDateiImProjekt(Datei) Then Exit Sub
        Addentry(Editorfenster.DateiInfo.Dateiname, Editorfenster.DateiInfo.Pfad, Editorfenster)
    End Sub

    Public Sub Addentry(ByVal strNewEntry As String)
        If IstDieDateiImProjekt(strNewEntry) Then Exit Sub

        Dim strDateiname, strPfad As String

        ' The path is split into folder and file name because entries store the two parts
        ' separately.
        strPfad = Path.GetDirectoryName(strNewEntry)
        strDateiname = Path.GetFileName(strNewEntry)
        Addentry(strDateiname, strPfad, Nothing)
        ProjektWurdeGeaendert = True
    End Sub

    Public Sub NewProject()
        If Not PruefeGeandert() Then Exit Sub
        ClearEntries()
        SetProjectName("Untitled Project", eProjectOpen.Open)
        ' A single space marks an untitled project. Relativer_DateiPfad then leaves every path
        ' absolute. It also overwrites the name that SetProjectName just stored.
        AktuellesProjekt = " "
        ProjektWurdeGeaendert = False
    End Sub

    Public Sub CloseProject()
        If Not PruefeGeandert() Then Exit Sub
        ' A visible editor is closed, and the loop moves on only if closing unlinked it from its
        ' entry through Editorfenster_Austragen. If the reference is still set, the close did not
        ' complete, so the method exits and leaves the project open.
        For Each myEintrag As ClassProjektEintrag In ClassProjektEintrag.ProjektEintraege
            If Not myEintrag.EditorFenster Is Nothing Then
                If myEintrag.EditorFenster.Visible Then
                    myEintrag.EditorFenster.Close()
                    If myEintrag.EditorFenster Is Nothing Then Continue For
                    Exit Sub
                Else
                    myEintrag.EditorFenster.Close()
                End If
            End If
        Next
        ClearEntries()
        SetProjectName("", eProjectOpen.notOpen)
        AktuellesProjekt = ""
        ProjektWurdeGeaendert = False
    End Sub

    Public Sub ClearEntries()
        ClassProjektEintrag.Clear()
    End Sub

    ''' <summary>
    ''' Shows "No Project Opened" and disables the list when notOpen is passed. Otherwise the
    ''' caption shows only the file name part of strName, and strName becomes the current project.
    ''' </summary>
    Public Sub SetProjectName(ByVal strName As String, Optional ByVal Enabled As eProjectOpen = eProjectOpen.Open)
        If Enabled = eProjectOpen.notOpen Then
            Beschreibung = "No Project Opened"
        Else
            Beschreibung = New IO.FileInfo(strName).Name
            AktuellesProjekt = strName
        End If
        ' Scrolling and input are both enabled only while a project is open.
        ListView.Scrollable = Enabled = eProjectOpen.Open
        ListView.Enabled = Enabled = eProjectOpen.Open
        ToolStripOben.Refresh()
    End Sub

    Public Sub SpeichereProjekt(ByRef frmHauptform As FHauptform, ByVal strDateiname As String)
        ' Indexed by the numeric FormWindowState: Normal is 0, Minimized is 1 and Maximized is 2.
        ' A minimized window gets an empty prefix, so its line has too few tokens and the loader
        ' falls back to its defaults.
        Dim strWindowState() As String = {"44 0 1 ", "", "44 2 3 "}
        SetProjectName(strDateiname)
        AktuellesProjekt = strDateiname
        Using writer As StreamWriter = File.CreateText(strDateiname)
            writer.WriteLine("TiCoBasic Project File {0}", intDateiversion)
            ' The loader reads exactly this many entry lines after the window line.
            writer.WriteLine(ListView.Items.Count)
            With frmHauptform

                ' With a Normal window this writes "44 0 1 -1 -1 -1 -1 L T R B". When
                ' SetzeFensterEigenschaften reads it with start index 1, token 1 is the state and
                ' tokens 7 to 10 are the bounds.
                writer.WriteLine(strWindowState(frmHauptform.WindowState) & _
                 "-1 -1 -1 -1 {0} {1} {2} {3}", _
                  .Left, .Top, .Right, .Bottom)

            End With
            For Each Eintrag As ClassProjektEintrag In ClassProjektEintrag.ProjektEintraege

                ' The path is quoted so that spaces survive and the loader can split on quote
                ' characters. An entry in C:\P\src with the project at C:\P\x.prj is written as
                ' ".\src\a.bas".
                Dim strDatei As String = """" & Eintrag.Relativer_DateiPfad(AktuellesProjekt) & "\" & Eintrag.Dateiname & """"
                Dim fOffen As Boolean = False
                If Not Eintrag.EditorFenster Is Nothing Then
                    If Eintrag.EditorFenster.Visible Then


                        With Eintrag.EditorFenster
                            ' The line becomes a quoted path followed by " 0 " and the window
                            ' data. The "0" tells the loader to reopen the file in an editor.
                            writer.WriteLine("{0} 0 " & strWindowState(.WindowState) & _
                      "-1 -1 -1 -1 {1} {2} {3} {4}", strDatei, _
                     .Left.ToString, .Top.ToString, .Right.ToString, .Bottom.ToString)
                            fOffen = True
                        End With
                    End If
                End If
                ' A file with no visible editor is written with "1", and the loader does not open
                ' it.
                If Not fOffen Then writer.WriteLine(strDatei & " " & "1")
            Next
            writer.Close()
        End Using
        ProjektWurdeGeaendert = False
    End Sub

    Public Sub LadeProjekt(ByRef frmHauptform As FHauptform, ByVal strDateiname As String)
        Try
            If Not PruefeGeandert() Then Exit Sub
            ' The flag is held for the whole load. The Finally block resets it even on an early
            ' Exit Sub or an exception, for example from CInt on a malformed header.
            ClassAction.AusfuehrungVerweigern = True
            Dim intAnzahl As Integer = 0

            Using reader As StreamReader = File.OpenText(strDateiname)
                Dim strPfad As String
                Dim i As Integer
                Dim strMeine_Datei As String
                Dim Datei As New FileInfo(strDateiname)
                strPfad = Datei.DirectoryName

                Dim str As String = reader.ReadLine

                If str Is Nothing Then Exit Sub
                ' Any other first line is reported as an invalid project file, and the current
                ' entries are kept.
                If str.ToUpper.StartsWith("TiCoBasic Project File ".ToUpper) Then
                    ClearEntries()
                    SetProjectName(strDateiname)
                    Dim intVersion As Integer = CInt(str.Substring(str.LastIndexOf(" ") + 1))
                    str = reader.ReadLine
                    ' If the count cannot be parsed, it stays 0 and no entries are read.
                    Integer.TryParse(str, intAnzahl)
                    str = reader.ReadLine
                    SetzeFensterEigenschaften(frmHauptform, str, 1)

                    For i = 1 To intAnzahl
                        str = reader.ReadLine
                        Dim LadeDatei As FEditorFenster
                        ' Splitting on the quote character gives an empty string, then the path,
                        ' then the rest of the line. For "\".\a.bas\" 1" that is "", ".\a.bas" and
                        ' " 1".
                        Dim Z As String() = str.Split(New Char() {""""c})
                        If Z.Length > 1 Then
                            ' A colon is taken as a drive letter, so the path is used as it is.
                            ' Otherwise the path is resolved against the project file's folder,
                            ' which turns ".\src\a.bas" into C:\P\src\a.bas.
                            If Z(1).IndexOf(":") >= 0 Then
                                strMeine_Datei = Z(1)
                            Else
                                strMeine_Datei = Path.GetFullPath(strPfad & "\" & Z(1))
                            End If
                            ' Duplicate paths in the file are skipped by the IstDieDateiImProjekt
                            ' check inside Addentry.
                            Addentry(strMeine_Datei)

                            LadeDatei = Nothing
                            ' Only entries saved with "0" are reopened, and their window data is
                            ' read with start index 2. That index skips the "0" and the prefix's
                            ' first token, so the state is the third token and the bounds are the
                            ' ninth to twelfth.
                            If Trim(Z(2)).StartsWith("0") Then
                                LadeDatei = frmHauptform.neues_Editorfenster(strMeine_Datei, False, False)
                                frmHauptform.LetzterPfad = IO.Path.GetDirectoryName(strDateiname)
                            End If
                            If Not LadeDatei Is Nothing Then
                                SetzeFensterEigenschaften(LadeDatei, Z(2), 2)
                                LadeDatei.Show()
                            End If
                        End If
                    Next
                    frmHauptform.AddRecentProjectsEntry(strDateiname)
                Else
                    Fehlermeldung(eFehlermelung.Ungueltige_Projektdatei, strDateiname)
                End If
                reader.Close()
            End Using

            ' Adding entries during the load marked the project as changed, so the flag is cleared
            ' once the whole file is read.
            ProjektWurdeGeaendert = False
        Finally
            ClassAction.AusfuehrungVerweigern = False
        End Try
    End Sub

    ''' <summary>
    ''' Token positions are relative to intStartZeile: the state is at the start index and the
    ''' bounds are six to nine places after it. With 10 or fewer tokens, the defaults apply:
    ''' Maximized (2) and 10,10,300,200.
    ''' </summary>
    Private Sub SetzeFensterEigenschaften(ByRef frmWindow As System.Windows.Forms.Form, ByVal strZeile As String, intStartZeile As Integer)
        Dim Z() As String
        Dim intLeft As Integer = 10
        Dim intTop As Integer = 10
        Dim intRight As Integer = 300
        Dim intBottom As Integer = 200
        Dim fenWinState As Integer = 2
        Z = Trim(strZeile).Split()
        If Z.Length > 10 Then
            Integer.TryParse(Z(intStartZeile), fenWinState)
            Integer.TryParse(Z(intStartZeile + 6), intLeft)
            Integer.TryParse(Z(intStartZeile + 7), intTop)
            Integer.TryParse(Z(intStartZeile + 8), intRight)
            Integer.TryParse(Z(intStartZeile + 9), intBottom)
        End If


        ' Scherm größe bestimmen
        Dim oPt As System.Drawing.Point
        oPt = New System.Drawing.Point(intLeft, intTop)
        ' GetBounds returns the screen containing the saved top-left point, or the nearest screen
        ' if no screen contains it.
        Dim oRectangle As Rectangle = _
             Screen.GetBounds(oPt)

        ''Rectangle auf dem Scherm? Links?
        If intLeft > oRectangle.X + oRectangle.Width Then
            ' A window whose left edge lies past the screen's right edge is moved to the screen's
            ' left edge and keeps its width. On a screen at X 0 that is 1920 wide, a saved left of
            ' 2500 and right of 3300 become 0 and 800.
            intRight = oRectangle.X + intRight - intLeft
            intLeft = oRectangle.X
        End If

        Dim fensterStatus As FormWindowState = CType(fenWinState, System.Windows.Forms.FormWindowState)
        ' Bounds are applied only in the Normal state, and WindowState is set afterwards so that a
        ' maximized window still has these bounds to restore to.
        If fensterStatus = FormWindowState.Normal Then
            frmWindow.DesktopBounds = New Rectangle(intLeft, intTop, intRight - intLeft, intBottom - intTop)
        End If
        frmWindow.WindowState = fensterStatus

    End Sub

    Private Sub ListView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView.KeyDown
        If e.KeyValue = Keys.Delete Then
            DeleteSelectedEntry()
        End If
    End Sub

    Private Sub DeleteSelectedEntry()
        ' The project is marked as changed once if anything is selected.
        If ListView.SelectedItems.Count > 0 Then

            ProjektWurdeGeaendert = True
        End If
        ' ClearSelected removes only one entry per call, so it is called once per selected row.
        For Each selitem As ListViewItem In ListView.SelectedItems
            ClassProjektEintrag.ClearSelected()
        Next
    End Sub

    Private Sub RemoveFromProjectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveFromProjectToolStripMenuItem.Click
        DeleteSelectedEntry()
    End Sub

    Private Sub AddOpenFilesToProjectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddOpenFilesToProjectToolStripMenuItem.Click
        RaiseEvent ProjectContextClick(ContextAction.AddOpenFilesToProject)
    End Sub

    Private Sub SaveAllFilesOfProjectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAllFilesOfProjectToolStripMenuItem.Click
        RaiseEvent ProjectContextClick(ContextAction.SaveAllFilesOfProject)
    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        RaiseEvent ProjectContextClick(ContextAction.Open)
    End Sub

    Private Sub ListView1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView.MouseDoubleClick
        OpenToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Compares full paths without regard to case. See IstDieDateiImProjektIndex.
    ''' </summary>
    Public Function IstDieDateiImProjekt(ByVal Datei As String) As Boolean
        Return IstDieDateiImProjektIndex(Datei) >= 0
    End Function

    ''' <summary>
    ''' The index of the entry's row in the Project window, or -1, compared by the entry's stored
    ''' full path rather than the relative path the row shows.
    ''' </summary>
    Public Function IstDieDateiImProjektIndex(ByVal Datei As String) As Integer
        Try
            ' If the path cannot be normalised, the raw text is compared as it is. An entry whose
            ' own path throws is skipped.
            Datei = IO.Path.GetFullPath(Datei).ToUpper
        Catch ex As Exception

        End Try
        For Each Eintrag As ClassProjektEintrag In ClassProjektEintrag.ProjektEintraege
            Try
                If IO.Path.GetFullPath(Path.Combine(Eintrag.Pfad, Eintrag.Dateiname)).ToUpper = Datei Then
                    Return Eintrag.LVI.Index
                End If
            Catch ex As Exception

            End Try
        Next
        Return -1
    End Function

    Private Sub ListView1_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangedEventArgs) Handles ListView.ColumnWidthChanged
        ' Keeps every column at least 60 pixels wide. Setting the width raises the event again,
        ' but the value then passes the check, so the handler does not loop.
        If ListView.Columns(e.ColumnIndex).Width < 60 Then ListView.Columns(e.ColumnIndex).Width = 60
    End Sub

    Private Sub ContextMenuProject_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuProject.Opening
        ' Open and Remove act on the selection, so they are enabled only when a row is selected.
        OpenToolStripMenuItem.Enabled = ListView.SelectedItems.Count > 0
        RemoveFromProjectToolStripMenuItem.Enabled = ListView.SelectedItems.Count > 0
    End Sub


    ''' <summary>
    ''' Each instance ties one file (folder plus name) to its row in the shared ListView and, while
    ''' the file is open, to its editor window. All entries live in the shared ProjektEintraege
    ''' list, and removal must update the list and the ListView together.
    ''' </summary>
    Public Class ClassProjektEintrag
        Public EditorFenster As FEditorFenster
        Public Dateiname As String
        Public Pfad As String
        Public LVI As ListViewItem
        Public Shared LV As ListView
        ''' <summary>
        ''' Each array holds 81 flags, indices 0 to 80, and both arrays are cleared together.
        ''' </summary>
        Public Par_Benutzung(80) As Boolean
        Public FPar_Benutzung(80) As Boolean
        Public Sub Par_FPar_Benutzung_loeschen()

            For i As Integer = 0 To 80
                Par_Benutzung(i) = False
                FPar_Benutzung(i) = False
            Next
        End Sub

        Public Shared Sub Alle_Par_FPar_Benutzung_loeschen()
            For Each Wert As ClassProjektEintrag In ProjektEintraege
                Wert.Par_FPar_Benutzung_loeschen()
            Next
        End Sub

        Public Shared ProjektEintraege As New List(Of ClassProjektEintrag)


        ''' <summary>
        ''' Removes the first entry whose row is selected and then exits at once, because the list
        ''' changes during the For Each and enumeration cannot continue.
        ''' </summary>
        Public Shared Sub ClearSelected()
            For Each myEngtry As ClassProjektEintrag In ProjektEintraege
                For Each selItem As ListViewItem In LV.SelectedItems
                    If selItem Is myEngtry.LVI Then
                        LV.Items.Remove(myEngtry.LVI)
                        ProjektEintraege.Remove(myEngtry)
                        Exit Sub
                    End If
                Next
            Next
        End Sub

        ''' <summary>
        ''' Matches case-insensitively on the normalised full path. It returns the first match, or
        ''' Nothing if there is none.
        ''' </summary>
        Public Shared Function Suche_Eintrag(ByVal Datei As String) As ClassProjektEintrag
            Datei = IO.Path.GetFullPath(Datei).ToUpper
            For Each myEngtry As ClassProjektEintrag In ProjektEintraege
                If IO.Path.GetFullPath(IO.Path.Combine(myEngtry.Pfad, myEngtry.Dateiname)).ToUpper = Datei Then
                    Return myEngtry
                End If
            Next
            Return Nothing
        End Function

        Friend Shared Sub Editorfenster_Eintragen(ByVal Editorfenster As FEditorFenster)
            Dim Eintrag As ClassProjektEintrag = Suche_Eintrag(Editorfenster.DateiInfo.DateiNameMitPfad)

            If Not Eintrag Is Nothing Then
                Eintrag.EditorFenster = Editorfenster
            End If

        End Sub

        ''' <summary>
        ''' Only unlinks the window. The entry and its row stay in the project.
        ''' </summary>
        Friend Shared Sub Editorfenster_Austragen(ByVal Editorfenster As FEditorFenster)
            Dim Eintrag As ClassProjektEintrag = Suche_Eintrag(Editorfenster.DateiInfo.DateiNameMitPfad)
            If Not Eintrag Is Nothing Then
                Eintrag.EditorFenster = Nothing
            End If
        End Sub

        Friend Shared Sub Select_Eintrag(ByVal Editorfenster As FEditorFenster)
            ' The selection is cleared first, so passing Nothing leaves no row selected.
            LV.SelectedItems.Clear()
            If Editorfenster Is Nothing Then Exit Sub

            Dim Eintrag As ClassProjektEintrag = Suche_Eintrag(Editorfenster.DateiInfo.DateiNameMitPfad)
            If Not Eintrag Is Nothing Then
                Eintrag.LVI.Selected = True
            End If
        End Sub

        Public Shared Sub Clear()
            ProjektEintraege.Clear()
            LV.Items.Clear()
        End Sub

        ''' <summary>
        ''' Returns the folder and name of the first entry, in list order, whose row is selected, or
        ''' "" if no row is selected.
        ''' </summary>
        Public Shared Function SelectedDateiname() As String
            For Each Wert As ClassProjektEintrag In ProjektEintraege
                For Each selItem As ListViewItem In LV.SelectedItems
                    If selItem Is Wert.LVI Then
                        Return Wert.Pfad & "\" & Wert.Dateiname
                    End If
                Next
            Next
            Return ""
        End Function

        Public Shared Function SelectedEintrag() As ClassProjektEintrag
            For Each Wert As ClassProjektEintrag In ProjektEintraege
                For Each selItem As ListViewItem In LV.SelectedItems
                    If selItem Is Wert.LVI Then
                        Return Wert
                    End If
                Next
            Next
            Return Nothing
        End Function

        Public Shared Sub UpdateProjektPfad(ByVal Projekt As String)
            For Each myEngtry As ClassProjektEintrag In ProjektEintraege
                myEngtry.ListviewDaten_Aktualisieren(Projekt)
            Next
        End Sub


        Public Function Relativer_DateiPfad(ByVal Projekt As String) As String
            Dim strNeuerPfad As String = Pfad
            ' A single space marks an untitled project, which has no folder to be relative to, so
            ' the path stays absolute.
            If Projekt <> " " Then
                Dim strProjektPfad As String = IO.Path.GetDirectoryName(Projekt).TrimEnd(IO.Path.DirectorySeparatorChar)
                If strProjektPfad.Length <= Pfad.Length Then
                    ' The prefix must end at a separator or at the end of the path, so C:\PX is
                    ' not treated as lying under C:\P. C:\P\src becomes ".\src", and C:\P itself
                    ' becomes ".".
                    If Pfad.Substring(0, strProjektPfad.Length).ToUpper = strProjektPfad.ToUpper AndAlso _
                       (Pfad.Length = strProjektPfad.Length OrElse Pfad(strProjektPfad.Length) = IO.Path.DirectorySeparatorChar) Then
                        strNeuerPfad = "." & Pfad.Substring(strProjektPfad.Length)
                    End If
                End If
            End If
            Return strNeuerPfad
        End Function

        Public Sub ListviewDaten_Aktualisieren(ByVal Projekt As String)
            Dim Ext As String = IO.Path.GetExtension(Dateiname).ToUpper
            Dim Art As String = "Projektfremd"
            ' The case-insensitive extension chooses the row's ListView group by key. Any other
            ' extension goes to the "Projektfremd" group.
            Select Case Ext

                Case ".BAS"
                    Art = "ListViewGroupBAS"
                Case ".INC"
                    Art = "ListViewGroupINC"
                Case ".ADL"
                    Art = "ListViewGroupLIB"

            End Select
            LVI.Group = LV.Groups(Art)

            ' Sub-item 0 is the item's own text, which shows the file name. Sub-item 1 holds the
            ' relative path.
            LVI.SubItems(0).Text = Dateiname
            LVI.SubItems(1).Text = Relativer_DateiPfad(Projekt)

        End Sub

        Public Sub New(ByVal Dateiname As String, ByVal Pfad As String, ByVal Editorfenster As FEditorFenster, ByVal Projekt As String)

            Me.Dateiname = Dateiname
            Me.Pfad = Pfad
            Me.EditorFenster = Editorfenster
            ' The row is created with two empty cells and added to the ListView before the shared
            ' data routine fills it. That routine writes to both cells and to the group.
            LVI = New ListViewItem("")

            LVI.SubItems.Add("")

            LV.Items.Add(LVI)
            ListviewDaten_Aktualisieren(Projekt)

            ProjektEintraege.Add(Me)
        End Sub


    End Class


    Private Sub ListView_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView.Leave
        ' When focus leaves the list, the selection goes back to the row of the active editor, or
        ' to nothing.
        Select_Eintrag(FHauptform.ActiveMdiChild)
    End Sub


    Private Sub PanMain_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles PanMain.HelpRequested
        FHauptform.FensterHilfe_Aufrufen(20000)
    End Sub

End Class
