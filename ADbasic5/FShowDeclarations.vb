' Builds a window of declaration lists from the active editor's parser. doUpdate first clears
' everything through Loeschen, then TreeFuellen creates one ListView tab per entry in
' Parser.IncludeStrukturListe, followed by a final "All" tab. The "All" tab copies every row and
' adds the source tab's title as an extra column. Each ListView made by NeuesListView is kept in
' ListViews, which Loeschen, CBShowGroups_CheckedChanged and the copy loop in TreeFuellen all
' walk. Column clicks go to Sortieren, which installs a ListViewItemComparer and rebuilds the
' groups. A close by the user only hides the form, so Anzeigen can show it again later.
Option Explicit On
Option Strict On

Imports SoldeVia.AlreVia

Public Class FShowDeclarations
    ''' <summary>
    ''' Holds each ListView in creation order, which matches the order of the tab pages, so index Li
    ''' in TreeFuellen pairs ListViews(Li) with tab page Li; Loeschen empties both together.
    ''' </summary>
    Private ListViews As New List(Of System.Windows.Forms.ListView)

    ''' <summary>
    ''' Orders ListViewItems by the column index given to the constructor; Sortieren creates a new
    ''' one for every sort.
    ''' </summary>
    Class ListViewItemComparer
        Implements System.Collections.IComparer
        Private col As Integer

        Public Sub New()
            col = 0
        End Sub

        Public Sub New(ByVal column As Integer)
            col = column
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
               Implements System.Collections.IComparer.Compare
            Dim Result As Integer
            ' If either item is missing, the pair counts as equal.
            If x Is Nothing Or y Is Nothing Then
                Return 0
            End If

            Dim itemx As String = CType(x, System.Windows.Forms.ListViewItem).SubItems(col).Text
            Dim itemy As String = CType(y, System.Windows.Forms.ListViewItem).SubItems(col).Text

            Select Case col
                Case 0
                    ' The Type column sorts by icon, with y minus x putting the higher ImageIndex
                    ' first, e.g. x=2 and y=5 gives 3, so x goes after y.
                    Result = CType(y, System.Windows.Forms.ListViewItem).ImageIndex - CType(x, System.Windows.Forms.ListViewItem).ImageIndex
                ' The Line column compares as integers, so "12" sorts after "7" (12-7=5), where a
                ' text comparison would put "12" first; an empty or unparsable cell makes the pair
                ' equal.
                Case 3
                    If itemx = "" Or itemy = "" Then Return 0
                    Try
                        Dim ZeilenNr_X As Integer = Integer.Parse(itemx)
                        Dim ZeilenNr_Y As Integer = Integer.Parse(itemy)
                        Result = ZeilenNr_X - ZeilenNr_Y
                    Catch ex As Exception
                        Result = 0
                    End Try
                Case Else
                    ' Name, Declaration and the All tab's File column compare as culture-aware
                    ' text.
                    Result = String.Compare(itemx, itemy)
            End Select

            Return Result
        End Function
    End Class


    ''' <summary>
    ''' Adds a tab page titled Name with icon imageNr and fills it with a details ListView;
    ''' Dateispalte adds a fifth File column, which only the All tab uses.
    ''' </summary>
    Public Function NeuesListView(ByVal Name As String, Optional ByVal imageNr As Integer = 3, Optional ByVal Dateispalte As Boolean = False) As System.Windows.Forms.ListView
        Dim newpage As New System.Windows.Forms.TabPage(Name)
        TC.TabPages.Add(newpage)

        newpage.ImageIndex = imageNr

        Dim NLV As New System.Windows.Forms.ListView
        With NLV
            .MultiSelect = False
            ' Starting a drag on a row goes to LV_ItemDrag.
            AddHandler .ItemDrag, AddressOf LV_ItemDrag
            .Parent = newpage
            .Dock = DockStyle.Fill
            .View = System.Windows.Forms.View.Details
            .SmallImageList = ImageList
            .Columns.Add("Type", 15 * 2, System.Windows.Forms.HorizontalAlignment.Left)
            .Columns.Add("Name", 15 * 10, System.Windows.Forms.HorizontalAlignment.Left)
            .Columns.Add("Declaration", 200, System.Windows.Forms.HorizontalAlignment.Left)
            .Columns.Add("Line", 25 * 2, System.Windows.Forms.HorizontalAlignment.Right)
        End With
        If Dateispalte Then
            NLV.Columns.Add("File", 100, System.Windows.Forms.HorizontalAlignment.Left)
        End If

        ' Registered here so that Loeschen and the group check box reach this view as well.
        ListViews.Add(NLV)
        ' Ordering comes only from the comparer that Sortieren assigns.
        NLV.Sorting = Windows.Forms.SortOrder.None
        Groups_eintragen(NLV, False)

        AddHandler NLV.ColumnClick, AddressOf ColumnClick
        NLV.FullRowSelect = True
        Return NLV
    End Function

    ''' <summary>
    ''' Always clears LV's groups; unless NurLoeschen is set or the check box is off, it adds six
    ''' fixed groups and puts each item into the group at index CType(Tag, Integer), so every item's
    ''' Tag must hold 0 to 5 or the lookup fails.
    ''' </summary>
    Private Sub Groups_eintragen(ByVal LV As System.Windows.Forms.ListView, ByVal NurLoeschen As Boolean)
        LV.Groups.Clear()
        If NurLoeschen Then Return
        If Me.CBShowGroups.Checked = False Then Return
        LV.Groups.Add(New System.Windows.Forms.ListViewGroup("Function"))
        LV.Groups.Add(New System.Windows.Forms.ListViewGroup("Sub"))
        LV.Groups.Add(New System.Windows.Forms.ListViewGroup("Dim"))
        LV.Groups.Add(New System.Windows.Forms.ListViewGroup("Define"))
        LV.Groups.Add(New System.Windows.Forms.ListViewGroup("LIB Function"))
        LV.Groups.Add(New System.Windows.Forms.ListViewGroup("LIB Sub"))
        For Each LVI As System.Windows.Forms.ListViewItem In LV.Items
            LVI.Group = LV.Groups(CType(LVI.Tag, Integer))
        Next
    End Sub

    ''' <summary>
    ''' Sizes each column to the wider of its header and its content, e.g. a 60 px header with 40 px
    ''' of content keeps 60.
    ''' </summary>
    Public Sub SpaltenAusrichten(ByVal LV As System.Windows.Forms.ListView)
        For Each MyHeader As System.Windows.Forms.ColumnHeader In LV.Columns
            MyHeader.AutoResize(System.Windows.Forms.ColumnHeaderAutoResizeStyle.HeaderSize)
            Dim BreiteHead As Integer = MyHeader.Width
            MyHeader.AutoResize(System.Windows.Forms.ColumnHeaderAutoResizeStyle.ColumnContent)
            MyHeader.Width = Math.Max(MyHeader.Width, BreiteHead)
        Next
    End Sub
    ''' <summary>
    ''' Creates one tab per IncludeStrukturListe entry, which InListViewEintragen fills and which is
    ''' then sized and sorted by Name; the All tab is built from them afterward.
    ''' </summary>
    Public Sub TreeFuellen(ByVal Parser As SoldeVia.AlreVia.SoldeVia)
        For Each MItem As ClassStruktur In Parser.IncludeStrukturListe
            Dim dateiname As String = System.IO.Path.GetFileName(MItem.Filename)
            ' An entry without a file name gets the tab title "System".
            If dateiname = "" Then
                dateiname = "System"
            End If
            Dim LV As System.Windows.Forms.ListView = NeuesListView(dateiname)
            MItem.InListViewEintragen(LV, FProcessOptions.blnADwinSuper)
            SpaltenAusrichten(LV)
            Sortieren(LV, 1)
        Next
        ''generells Listview eins
        Dim LVAll As System.Windows.Forms.ListView = NeuesListView("All", 4, True)

        ' Count - 2 skips the All view, which was appended last; each copied row gets the title of
        ' its source tab in the File column.
        For Li As Integer = 0 To ListViews.Count - 2
            For Each MLVItem As System.Windows.Forms.ListViewItem In ListViews(Li).Items
                Dim NLVItem As System.Windows.Forms.ListViewItem = CType(MLVItem.Clone, System.Windows.Forms.ListViewItem)
                NLVItem.SubItems.Add(Me.TC.TabPages.Item(Li).Text)
                LVAll.Items.Add(NLVItem)
            Next

        Next
        SpaltenAusrichten(LVAll)
        Sortieren(LVAll, 1)
    End Sub

    ''' <summary>
    ''' Disposes every list view and tab page and empties ListViews, leaving the form blank.
    ''' </summary>
    Private Sub Loeschen()
        For Each LV As System.Windows.Forms.ListView In ListViews
            LV.Clear()
            LV.Dispose()
            LV = Nothing
        Next
        ListViews.Clear()

        ' The pages are copied to an array first, so disposing them does not walk the collection
        ' while it changes.
        Dim Seiten As TabPage() = Me.TC.TabPages.Cast(Of TabPage)().ToArray()
        Me.TC.TabPages.Clear()
        For Each Seite As TabPage In Seiten
            Seite.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds all tabs for the active editor, then reselects the previously selected tab if a tab
    ''' with the same title exists again.
    ''' </summary>
    Private Sub doUpdate()
        ' Kept hidden during the rebuild; the Finally block shows it again even if filling fails.
        Me.TC.Visible = False
        Try
            Dim Selectname As String = ""
            If Me.TC.SelectedTab Is Nothing = False Then
                Selectname = Me.TC.SelectedTab.Text
            End If
            Loeschen()
            ' With no active MDI child the form stays empty; a child that is not an FEditorFenster
            ' makes CType throw, and the exception leaves doUpdate after the Finally block runs.
            If Not FHauptform.ActiveMdiChild Is Nothing Then
                Dim F As FEditorFenster = CType(FHauptform.ActiveMdiChild, FEditorFenster)
                TreeFuellen(F.Parser)
                Me.Text = "Declarations - [" & F.DateiInfo.Dateiname & "]"
            End If

            For Each newTab As TabPage In Me.TC.TabPages
                If newTab.Text = Selectname Then
                    Me.TC.SelectedTab = newTab
                    Exit For
                End If
            Next
        Finally
            Me.TC.Visible = True
        End Try
    End Sub

    Private Sub BUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BUpdate.Click
        doUpdate()

    End Sub

    Private Sub FShowDeclarations_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Loeschen()
        ' Only a user close is cancelled, so the hidden form can be reused by Anzeigen; other
        ' close reasons proceed, and the lists are cleared in both cases.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
        End If
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Restores the window from minimized, attaches it to FHauptform, shows it and rebuilds the
    ''' lists from the current editor.
    ''' </summary>
    Public Sub Anzeigen()
        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
        Me.Owner = FHauptform
        Me.Show()
        Me.doUpdate()
    End Sub

    ''' <summary>
    ''' Assigning ListViewItemSorter makes the ListView sort right away; for Col 0 the groups are
    ''' rebuilt before that sort, while for other columns they are removed, the items sorted, and
    ''' the groups added again afterward.
    ''' </summary>
    Private Sub Sortieren(ByVal LV As System.Windows.Forms.ListView, ByVal Col As Integer)
        Groups_eintragen(LV, Col > 0)
        LV.ListViewItemSorter = New ListViewItemComparer(Col)
        If Col > 0 Then
            Groups_eintragen(LV, False)
        End If
    End Sub

    Private Sub ColumnClick(ByVal o As Object, ByVal e As  _
    System.Windows.Forms.ColumnClickEventArgs)
        Sortieren(CType(o, System.Windows.Forms.ListView), e.Column)
    End Sub
    ''' <summary>
    ''' Applies the check box to every open list: when checked the groups are rebuilt, and when
    ''' unchecked they are just cleared.
    ''' </summary>
    Private Sub CBShowGroups_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CBShowGroups.CheckedChanged
        For Each ListView As System.Windows.Forms.ListView In ListViews
            Groups_eintragen(ListView, False)
        Next
    End Sub

    Private Sub FShowDeclarations_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The check box is shown only for OS version 5.1 or later, e.g. 5.0 hides it and 6.1 shows
        ' it.
        CBShowGroups.Visible = (System.Environment.OSVersion.Version.Major > 5) Or ((System.Environment.OSVersion.Version.Major = 5) And (System.Environment.OSVersion.Version.Minor >= 1))
    End Sub

    Private Sub FShowDeclarations_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        FHauptform.FensterHilfe_Aufrufen(131220)
    End Sub

    Public Sub New()
        InitializeComponent()
        Me.Icon = ProgrammIcon
    End Sub

    ''' <summary>
    ''' Drags the string stored in the Tag of the selected row's Name subitem (index 1) as a Move
    ''' when an editor child is active; with nothing selected it returns early, and any exception is
    ''' swallowed so no drag starts.
    ''' </summary>
    Private Sub LV_ItemDrag(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.ItemDragEventArgs)
        Try
            Dim lv As System.Windows.Forms.ListView = CType(sender, System.Windows.Forms.ListView)
            If lv.SelectedItems.Count = 0 Then
                Return
            End If
            Dim mi As System.Windows.Forms.ListViewItem = lv.SelectedItems(0)
            If mi.SubItems.Count = 0 Then
                Return
            End If
            Dim S As String = CType(mi.SubItems(1).Tag, String)
            If FHauptform.ActiveMdiChild Is Nothing Then Return
            Dim Editor As FEditorFenster = CType(FHauptform.ActiveMdiChild, FEditorFenster)
            lv.DoDragDrop(S, DragDropEffects.Move)
        Catch ex As Exception

        End Try
    End Sub

End Class
