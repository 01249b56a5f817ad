' Hosts tool windows of type FrmMuster by moving each window's PanMain panel into the upper or
' lower half of the SpcContainer split container. The area can also be shrunk to a narrow vertical
' ToolStrip or moved into a separate floating tool form. Two lists record which windows sit on top
' and which on the bottom. Docken moves a window between them, and FensterEinstellen then rebuilds
' every window's switch buttons and collapses any empty half. The front-most panel in each half
' counts as the shown window; SaveLayoutToRegistry and LoadLayoutFromRegistry store and rebuild
' this arrangement, plus main-window settings, through the Reg object.
Option Explicit On

Imports System.ComponentModel
Imports ADbasic5.ModulGlobal

Public Class ClassUcDockManager
    ''' <summary>
    ''' Renderer for the collapsed strip TspAusblendung: a light background with a right edge line,
    ''' and each button drawn as a tab outline with its two right corners cut off.
    ''' </summary>
    Public Class ClassRendererAusblendung
        Inherits ToolStripRenderer
        Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
            MyBase.OnRenderToolStripBackground(e)
            e.Graphics.FillRectangle(SystemBrushes.ControlLight, e.AffectedBounds)
            ' The line on the last pixel column separates the strip from whatever lies to its
            ' right.
            e.Graphics.DrawLine(SystemPens.ControlDark, e.AffectedBounds.Width - 1, 0, e.AffectedBounds.Width - 1, e.AffectedBounds.Height - 1) ''明度線を描画
        End Sub
        Protected Overrides Sub OnRenderButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
            MyBase.OnRenderButtonBackground(e)
            Dim r As RectangleF = CType(e.Item.Bounds, RectangleF)
            ' Outline points are in item-local coordinates; for a 20x60 item they are
            ' (0,0),(17,0),(19,2),(19,57),(17,59),(0,59). DrawLines does not join the last point
            ' to the first, so the left side stays open.
            Dim p() As Point = { _
            New Point(0, 0), _
            New Point(CInt(r.Width) - 3, 0), _
            New Point(r.Width - 1, 2), _
            New Point(CInt(r.Width) - 1, CInt(r.Height) - 3), _
            New Point(CInt(r.Width) - 3, CInt(r.Height) - 1), _
            New Point(0, CInt(r.Height) - 1)}
            ' On hover the item's own BackColor is changed as well, and the fill comes before
            ' DrawLines so the outline stays visible on top.
            If e.Item.Selected Then e.Item.BackColor = SystemColors.ControlLightLight : e.Graphics.FillRectangle(SystemBrushes.ControlLightLight, New Rectangle(Point.Empty, e.Item.Size)) '' マウスオーバによって選択された場合は明度の高い色にする
            e.Graphics.DrawLines(SystemPens.ControlDark, p)
        End Sub
    End Class
    Public Enum enuDockTyp
        Oben
        Unten
    End Enum
    ''' <summary>
    ''' The image lives on the strip button; PanKopfleiste_Paint reads it back through this property
    ''' to draw the header icon.
    ''' </summary>
    <DefaultValue(GetType(System.Drawing.Image), "Nothing")> _
     Public Property Bild() As Drawing.Image
        Get
            Return TsbAusblendung.Image
        End Get
        Set(ByVal value As Drawing.Image)
            TsbAusblendung.Image = value
        End Set
    End Property
    ''' <summary>
    ''' The setter writes one color to the header panel and to both BackColor and ForeColor of the
    ''' two buttons; the Enter and Leave handlers set the same five properties directly instead of
    ''' using this property.
    ''' </summary>
    Public Property FarbeKopfzeile() As Drawing.Color
        Get
            Return PanKopfleiste.BackColor
        End Get
        Set(ByVal value As Drawing.Color)
            PanKopfleiste.BackColor = value
            BtnAusblenden.BackColor = value
            BtnAusblenden.ForeColor = value
            BtnFenster.BackColor = value
            BtnFenster.ForeColor = value
        End Set
    End Property
    ''' <summary>
    ''' The same text labels the strip button, is drawn in the header by PanKopfleiste_Paint and
    ''' becomes the caption of the floating form.
    ''' </summary>
    Public Property Titel() As String
        Get
            Return TsbAusblendung.Text
        End Get
        Set(ByVal value As String)
            TsbAusblendung.Text = value
        End Set
    End Property
    Private ClaSplitter As Splitter = Nothing
    ''' <summary>
    ''' External splitter next to this control; it is hidden while the area is collapsed or floating
    ''' and shown again on restore. Each assignment of a non-Nothing value subscribes SplitterMoved
    ''' again.
    ''' </summary>
    Public Property Splitter() As Splitter
        Get
            Return ClaSplitter
        End Get
        Set(ByVal value As Splitter)
            ClaSplitter = value
            If ClaSplitter IsNot Nothing Then AddHandler ClaSplitter.SplitterMoved, AddressOf ClaSplitter_SplitterMoved
        End Set
    End Property
    Private Sub ClaSplitter_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
        '' Nach Splittverschiebung Fokus auf den Hauptsplitter
        ClaSplitter.Focus()
    End Sub
    ''' <summary>
    ''' Resets to the docked, expanded state: both lists are emptied through FensterListeRemove,
    ''' which also unsubscribes the dock menu handlers, and the container is put back into PanHaupt
    ''' with a width of 240. LoadLayoutFromRegistry calls this before re-docking.
    ''' </summary>
    Public Sub PanelsLeeren()
        ' Removing the last element each time lets the Count check end the loop as the list
        ' shrinks.
        While ClaFensterListeOben.Count > 0
            FensterListeRemove(ClaFensterListeOben, ClaFensterListeOben(ClaFensterListeOben.Count - 1))
        End While
        While ClaFensterListeUnten.Count > 0
            FensterListeRemove(ClaFensterListeUnten, ClaFensterListeUnten(ClaFensterListeUnten.Count - 1))
        End While
        PanHaupt.Visible = True
        PanKopfleiste.Visible = True
        TspAusblendung.Visible = False
        If ClaSplitter IsNot Nothing Then ClaSplitter.Visible = True
        SpcContainer.Parent = PanHaupt
        Width = 240 '' Für die ToolStrip Ausblendung
        FrmToolbox.Visible = False '' Falls wir aus Fenstermodus kommen
    End Sub
    ''' <summary>
    ''' Moves a window's PanMain into Panel1 for Oben or Panel2 for Unten and disables the menu
    ''' entry for the side it is already on, so only the move to the other side can be chosen. The
    ''' form itself is hidden because only its panel is shown here.
    ''' </summary>
    Public Sub FensterEinstellen(ByVal Frm As FrmMuster, ByVal enuDockTyp As enuDockTyp)
        Select Case enuDockTyp
            Case enuDockTyp.Oben
                Frm.TsmiEindockenOben.Enabled = False
                Frm.TsmiEindockenUnten.Enabled = True
                Frm.PanMain.Parent = SpcContainer.Panel1
                Frm.Visible = False '' Sonst löst der Dock-Vorgang Refresh-Messages aus
            Case enuDockTyp.Unten
                Frm.TsmiEindockenOben.Enabled = True
                Frm.TsmiEindockenUnten.Enabled = False
                Frm.PanMain.Parent = SpcContainer.Panel2
                Frm.Visible = False '' Sonst löst der Dock-Vorgang Refresh-Messages aus
        End Select
    End Sub
    ''' <summary>
    ''' List order is the order of the switch buttons and of the saved entries; ObenAndocken and
    ''' UntenAndocken remove a window from the opposite list before adding it.
    ''' </summary>
    Private ClaFensterListeOben As New List(Of FrmMuster)
    Private ClaFensterListeUnten As New List(Of FrmMuster)
    ''' <summary>
    ''' Switch-button handler: the Tag carries the target window. Controls(0) of the half's panel is
    ''' its front-most child. If that is another window's panel, it is cast to PanelEx and asked
    ''' through doEventInDenHintergrund whether it may go to the back, and the switch is dropped if
    ''' blnAbbrechen comes back True.
    ''' </summary>
    Private Sub Auswahl_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim FrmOpen As FrmMuster = CType(CType(sender, System.Windows.Forms.ToolStripButton).Tag, FrmMuster)
            Dim pan As Panel = CType(FrmOpen.PanMain.Parent, Panel)
            If Not FrmOpen.PanMain Is pan.Controls(0) Then
                Dim blnAbbrechen As Boolean = False
                CType(pan.Controls(0), PanelEx).doEventInDenHintergrund(blnAbbrechen)
                If blnAbbrechen Then Exit Sub
                FrmOpen.PanMain.BringToFront()
            Else
                FrmOpen.PanMain.BringToFront()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds both halves after any change. Each window in a half gets one button per window of
    ''' that half, with its own button checked; three windows on top give each of them three
    ''' buttons. Buttons are created anew on every call, and TspUnten is hidden when a half holds a
    ''' single window.
    ''' </summary>
    Public Sub FensterEinstellen()
        For Each FrmOben As FrmMuster In ClaFensterListeOben
            FensterEinstellen(FrmOben, enuDockTyp.Oben)
            If ClaFensterListeOben.Count > 1 Then '' Es gibt min. zwei Fenster zur Auswahl -> Toolbar-Button zum Umschalten anzeigen
                FrmOben.TspUnten.Items.Clear()
                For Each FrmOben2 As FrmMuster In ClaFensterListeOben
                    Dim btn As New ToolStripButton(FrmOben2.Text)
                    btn.Tag = FrmOben2
                    AddHandler btn.Click, AddressOf Auswahl_Click
                    If FrmOben Is FrmOben2 Then btn.Checked = True
                    FrmOben.TspUnten.Items.Add(btn)
                Next
                FrmOben.TspUnten.Visible = True
            Else '' Es gibt nur ein Fenster zur Auswahl -> das TspOben des letzten Fensters ausblenden
                FrmOben.TspUnten.Visible = False
                FrmOben.TspUnten.Items.Clear()
            End If


        Next
        For Each FrmUnten As FrmMuster In ClaFensterListeUnten
            FensterEinstellen(FrmUnten, enuDockTyp.Unten)
            If ClaFensterListeUnten.Count > 1 Then '' Es gibt min. zwei Fenster zur Auswahl -> Toolbar-Button zum Umschalten anzeigen
                FrmUnten.TspUnten.Items.Clear()
                For Each FrmUnten2 As FrmMuster In ClaFensterListeUnten
                    Dim btn As New ToolStripButton(FrmUnten2.Text)
                    btn.Tag = FrmUnten2
                    AddHandler btn.Click, AddressOf Auswahl_Click
                    If FrmUnten Is FrmUnten2 Then btn.Checked = True
                    FrmUnten.TspUnten.Items.Add(btn)
                Next
                FrmUnten.TspUnten.Visible = True
            Else '' Es gibt nur ein Fenster zur Auswahl -> das TspUnten des letzten Fensters ausblenden
                FrmUnten.TspUnten.Visible = False
                FrmUnten.TspUnten.Items.Clear()
            End If

        Next
        ' An empty list collapses its half; with every window on top, Panel2Collapsed is True and
        ' Panel1 fills the whole container.
        SpcContainer.Panel1Collapsed = ClaFensterListeOben.Count = 0
        SpcContainer.Panel2Collapsed = ClaFensterListeUnten.Count = 0
    End Sub
    ''' <summary>
    ''' The sender is some window's "dock on top" menu item. Only the lower list is searched because
    ''' that entry is disabled for windows already on top.
    ''' </summary>
    Private Sub TBOben_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each F As FrmMuster In ClaFensterListeUnten
            If F.TsmiEindockenOben Is sender Then
                Docken(F, enuDockTyp.Oben)
                ' Docken changes the list being iterated, so the loop must end right after it;
                ' continuing the For Each would fail.
                Exit Sub
            End If
        Next
    End Sub
    Private Sub TBUnten_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each F As FrmMuster In ClaFensterListeOben
            If F.TsmiEindockenUnten Is sender Then
                Docken(F, enuDockTyp.Unten)
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adding and removing pair list membership with the Click subscriptions of both dock menu
    ''' items, so a window leaving a list no longer triggers TBOben_Click or TBUnten_Click.
    ''' </summary>
    Private Sub FensterListeAdd(ByVal Liste As List(Of FrmMuster), ByVal Frm As FrmMuster)
        Liste.Add(Frm)
        AddHandler Frm.TsmiEindockenOben.Click, AddressOf TBOben_Click
        AddHandler Frm.TsmiEindockenUnten.Click, AddressOf TBUnten_Click
    End Sub
    Private Sub FensterListeRemove(ByVal Liste As List(Of FrmMuster), ByVal Frm As FrmMuster)
        Liste.Remove(Frm)
        RemoveHandler Frm.TsmiEindockenOben.Click, AddressOf TBOben_Click
        RemoveHandler Frm.TsmiEindockenUnten.Click, AddressOf TBUnten_Click
    End Sub
    Public Sub ObenAndocken(ByVal F As FrmMuster)
        ' The form name stored in the panel's Tag is what SaveLayoutToRegistry writes as the focus
        ' value, and what LoadLayoutFromRegistry matches against.
        F.PanMain.Tag = F.Name
        FensterListeRemove(ClaFensterListeUnten, F)
        FensterListeAdd(ClaFensterListeOben, F)
        FensterEinstellen()
    End Sub
    Public Sub UntenAndocken(ByVal F As FrmMuster)
        F.PanMain.Tag = F.Name
        FensterListeRemove(ClaFensterListeOben, F)
        FensterListeAdd(ClaFensterListeUnten, F)
        FensterEinstellen()
    End Sub
    Public Sub Docken(ByVal F As FrmMuster, ByVal DTyp As enuDockTyp)
        Select Case DTyp
            Case enuDockTyp.Oben
                ObenAndocken(F)
            Case enuDockTyp.Unten
                UntenAndocken(F)
        End Select
    End Sub
    Private Sub SpcContainer_SplitterMoving(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterCancelEventArgs) Handles SpcContainer.SplitterMoving
        '' Während Splitter verschoben wird: entsprechenden Mauszeiger anzeigen
        Me.Cursor = Cursors.HSplit
    End Sub
    ''' <summary>
    ''' Ends the drag cursor set in SplitterMoving and hands focus to the external splitter, as its
    ''' own SplitterMoved handler does.
    ''' </summary>
    Private Sub SpcContainer_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SpcContainer.SplitterMoved
        Me.Cursor = Cursors.Default
        If ClaSplitter IsNot Nothing Then ClaSplitter.Focus()
    End Sub
    ''' <summary>
    ''' Collapses the area to the narrow strip: header, main panel and external splitter are hidden,
    ''' and the control shrinks to the strip's width. TsbAusblendung_Click undoes this.
    ''' </summary>
    Private Sub BtnAusblenden_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAusblenden.Click
        PanKopfleiste.Visible = False
        PanHaupt.Visible = False
        If ClaSplitter IsNot Nothing Then ClaSplitter.Visible = False
        TspAusblendung.Visible = True
        Width = TspAusblendung.Width
    End Sub
    ''' <summary>
    ''' Floating form created once in Initialisieren and reused; a user close only hides it.
    ''' </summary>
    Private FrmToolbox As Form
    ''' <summary>
    ''' Switches to floating mode: the form is sized to the container and SpcContainer is moved into
    ''' it. The control's width is set to 0 so the docked area takes no room; FrmToolbox_FormClosing
    ''' moves the container back.
    ''' </summary>
    Private Sub BtnFenster_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnFenster.Click
        With FrmToolbox
            .Width = SpcContainer.Width
            .Height = SpcContainer.Height
            .Text = Titel
            .Icon = ProgrammIcon
            SpcContainer.Parent = FrmToolbox

            .Owner = FHauptform
        End With
        Width = 0 : If ClaSplitter IsNot Nothing Then ClaSplitter.Visible = False
        FrmToolbox.Show()
    End Sub
    ''' <summary>
    ''' Leaves collapsed mode: the width is rebuilt from the main panel plus the splitter. A
    ''' 236-wide PanHaupt and a 4-wide splitter give a width of 240.
    ''' </summary>
    Private Sub TsbAusblendung_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TsbAusblendung.Click
        Width = PanHaupt.Width
        If ClaSplitter IsNot Nothing Then Width += ClaSplitter.Width
        TspAusblendung.Visible = False
        If ClaSplitter IsNot Nothing Then ClaSplitter.Visible = True
        PanHaupt.Visible = True
        PanKopfleiste.Visible = True

    End Sub
    ''' <summary>
    ''' Moves the container back and restores the width. Only a user close is cancelled, so the form
    ''' is merely hidden, while other close reasons such as application exit go ahead.
    ''' </summary>
    Private Sub FrmToolbox_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Width = SpcContainer.Width
        If ClaSplitter IsNot Nothing Then ClaSplitter.Visible = True
        SpcContainer.Parent = PanHaupt
        If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True '' Form nicht schliessen -> normale Regeln für die Toolpanels gelten, z.B. minimieren möglich
        FrmToolbox.Visible = False
    End Sub
    ''' <summary>
    ''' Uses designer-created controls, so it must run after InitializeComponent.
    ''' </summary>
    Private Sub Initialisieren()
        '' FrmToolbox für Fensteransicht erzeugen
        TspAusblendung.Visible = False
        FrmToolbox = New Form
        With FrmToolbox
            .ShowInTaskbar = False
            .FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow
            .Width = SpcContainer.Width
            .Height = SpcContainer.Height
        End With
        AddHandler FrmToolbox.FormClosing, AddressOf FrmToolbox_FormClosing
        TsbAusblendung.Image = Nothing
        ' Assigning the property to itself pushes the header panel's current color into both
        ' buttons through the setter.
        FarbeKopfzeile = FarbeKopfzeile
        TspAusblendung.Renderer = New ClassRendererAusblendung()
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Initialisieren()
    End Sub
    ''' <summary>
    ''' The icon is drawn as 16x16 at (4,4) and the text then starts at x=20 instead of 4. Text is
    ''' white while a child has focus, matching the dark header set in the Enter handler, and black
    ''' otherwise.
    ''' </summary>
    Private Sub PanKopfleiste_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanKopfleiste.Paint
        '' PanKopfleiste: Icon und Text zeichnen
        Dim TextPosition As Integer = 0
        If Not Bild Is Nothing Then e.Graphics.DrawImage(Bild, New Rectangle(4, 4, 16, 16)) : TextPosition += 16
        If ActiveControl IsNot Nothing Then e.Graphics.DrawString(Titel, Font, Brushes.White, 4 + TextPosition, 4) Else e.Graphics.DrawString(Titel, Font, Brushes.Black, 4 + TextPosition, 4)
    End Sub
    ''' <summary>
    ''' Writes the layout: entries ToolboxWindow0, 1 and so on hold "Name Oben" or "Name Unten", top
    ''' list first, with the index running on. Two windows on top and two below give indexes 0 and 1
    ''' for Oben and 2 and 3 for Unten.
    ''' </summary>
    Public Sub SaveLayoutToRegistry()
        '' Docking-Layout speichern
        Reg.OpenForWrite("Software\Pelrolin Meßtechnik GmbH\ADwin\TiCo\Settings\Layout")
        Dim idx As Integer = 0
        For Each F As FrmMuster In ClaFensterListeOben
            Reg.SetValue("ToolboxWindow" & idx.ToString, F.Name & " Oben")
            idx += 1
        Next
        For Each F As FrmMuster In ClaFensterListeUnten
            Reg.SetValue("ToolboxWindow" & idx.ToString, F.Name & " Unten")
            idx += 1
        Next
        ' The focus value is the Tag, that is the form name, of each half's front-most panel, or
        ' an empty string if the half holds none.
        If SpcContainer.Panel1.Controls.Count > 0 Then
            Reg.SetValue("ToolboxTopFocus", SpcContainer.Panel1.Controls(0).Tag)
        Else
            Reg.SetValue("ToolboxTopFocus", "")
        End If
        If SpcContainer.Panel2.Controls.Count > 0 Then
            Reg.SetValue("ToolboxBottomFocus", SpcContainer.Panel2.Controls(0).Tag)
        Else
            Reg.SetValue("ToolboxBottomFocus", "")
        End If
        Reg.SetValue("ToolboxSplitterDistance", SpcContainer.SplitterDistance)
        Reg.SetValue("ToolboxWidth", PanHaupt.Width)

        ' Floating mode is read from the floating form's visibility and collapsed mode from the
        ' header's visibility; LoadLayoutFromRegistry replays both through the click handlers.
        Reg.SetValue("ToolboxInWindow", FrmToolbox.Visible)
        Reg.SetValue("ToolboxWindowRect", New Rectangle(FrmToolbox.Location.X, FrmToolbox.Location.Y, FrmToolbox.Size.Width, FrmToolbox.Size.Height))
        Reg.SetValue("ToolboxIsHiddeen", Not PanKopfleiste.Visible)

        With FHauptform
            ' The main window rectangle comes from LastLocation and LastSize on the main form, not
            ' from its current bounds.
            Reg.SetValue("MainWindowRect", New Rectangle(.LastLocation.X, .LastLocation.Y, .LastSize.Width, .LastSize.Height))
            Reg.SetValue("MainWindowMaximized", .WindowState = FormWindowState.Maximized)
            Reg.SetValue("ToolStripStandardVisible", .MenuItemStandardToolbar.Checked)
            Reg.SetValue("ToolStripEditorVisible", .MenuItemEditorToolbar.Checked)
            Reg.SetValue("StatusBarVisible", .MenuItemStatusBar.Checked)
            Reg.SetValue("ADtoolsBarVisible", .MenuItemADtoolsToolbar.Checked)
            ' Column widths are keyed by column index, which LoadLayoutFromRegistry uses to match
            ' them again.
            For Each Col As ColumnHeader In .OutputFenster.LV.Columns
                Reg.SetValue("InfoColumnWidth" & Col.Index, Col.Width)
            Next
        End With
        Reg.SetValue("OutputWindowHeight", FHauptform.OutputFenster.Height)
        Reg.close()

    End Sub
    ''' <summary>
    ''' Returns False and leaves the current layout untouched unless entries ToolboxWindow0 to
    ''' ToolboxWindow3, four in all given the array bound of 3, all exist and each splits at spaces
    ''' into exactly two parts. A name that contains a space therefore rejects the whole layout.
    ''' </summary>
    Public Function LoadLayoutFromRegistry() As Boolean
        Reg.OpenForRead("Software\Pelrolin Meßtechnik GmbH\ADwin\TiCo\Settings\Layout")
        '' Docking-Layout wiederherstellen
        Dim strToolBoxTop As String
        Dim strToolBoxButtom As String

        Const MaxLines As Integer = 3
        Dim strLines(MaxLines)() As String
        For idx As Integer = 0 To MaxLines
            Dim line As String = Reg.getValue("ToolboxWindow" & idx.ToString, "")
            If line = "" Then Reg.close() : Return False '' Für Update-Kompatibilität
            strLines(idx) = line.Split(" "c)
            If strLines(idx).GetLength(0) <> 2 Then Reg.close() : Return False
        Next
        ' Clearing happens only after all four entries have passed the checks, so a rejected
        ' layout changes nothing.
        PanelsLeeren()
        For Each strline() As String In strLines
            ' Unknown names are skipped, and any second part other than "Oben" docks the window at
            ' the bottom.
            Select Case strline(0)
                Case "FPar"
                    If strline(1) = "Oben" Then
                        Docken(FPar, enuDockTyp.Oben)
                    Else
                        Docken(FPar, enuDockTyp.Unten)
                    End If
                Case "FProcess"
                    If strline(1) = "Oben" Then
                        Docken(FProcess, enuDockTyp.Oben)
                    Else
                        Docken(FProcess, enuDockTyp.Unten)
                    End If
                Case "FProject"
                    If strline(1) = "Oben" Then
                        Docken(FProject, enuDockTyp.Oben)
                    Else
                        Docken(FProject, enuDockTyp.Unten)
                    End If
                Case "FRegister"
                    If strline(1) = "Oben" Then
                        Docken(FRegister, enuDockTyp.Oben)
                    Else
                        Docken(FRegister, enuDockTyp.Unten)
                    End If
            End Select
        Next
        ' Docking alone does not restore which panel was in front, so the saved names bring those
        ' panels forward again.
        strToolBoxTop = Reg.getValue("ToolboxTopFocus", "")
        Select Case strToolBoxTop
            Case "FPar"
                FPar.PanMain.BringToFront()
            Case "FProcess"
                FProcess.PanMain.BringToFront()
            Case "FProject"
                FProject.PanMain.BringToFront()
            Case "FRegister"
                FRegister.PanMain.BringToFront()
        End Select
        strToolBoxButtom = Reg.getValue("ToolboxBottomFocus", "")
        Select Case strToolBoxButtom
            Case "FPar"
                FPar.PanMain.BringToFront()
            Case "FProcess"
                FProcess.PanMain.BringToFront()
            Case "FProject"
                FProject.PanMain.BringToFront()
            Case "FRegister"
                FRegister.PanMain.BringToFront()
        End Select
        ' Setting SplitterDistance can throw, for example when the stored value does not fit the
        ' current size; the error is ignored and the current distance stays.
        Try
            SpcContainer.SplitterDistance = Reg.getValue("ToolboxSplitterDistance", SpcContainer.SplitterDistance)
        Catch ex As Exception
        End Try

        ' Floating mode is restored through the same handler as the button. The stored rectangle
        ' is applied only when its width is positive, and the default of -1 means none was saved.
        Dim inWindow As Boolean = Reg.getValue("ToolboxInWindow", False)
        If inWindow Then
            BtnFenster_Click(Nothing, New EventArgs()) '' Fensteransicht
            Dim rect As Rectangle = Reg.getValue("ToolboxWindowRect", New Rectangle(-1, -1, -1, -1))
            If rect.Width > 0 Then
                FrmToolbox.Location = New Point(rect.X, rect.Y)
                FrmToolbox.Size = New Size(rect.Width, rect.Height)

            End If
        Else
            Width = Reg.getValue("ToolboxWidth", PanHaupt.Width)
        End If

        ' Collapsed mode is applied after the width has been restored, so it shrinks the already
        ' restored area.
        If Reg.getValue("ToolboxIsHiddeen", False) Then
            BtnAusblenden_Click(Nothing, New EventArgs()) '' Wie zuletzt angeordnet (ein- oder ausgeblendet)
        End If

        '' Hauptfenster-Fenstergröße/-location wiederherstellen
        If Reg.getValue("MainWindowMaximized", False) Then
            FHauptform.WindowState = FormWindowState.Maximized '' Maximierte Anzeige
        Else
            Dim rect As Rectangle = Reg.getValue("MainWindowRect", New Rectangle(-1, -1, -1, -1))
            If rect.Width > 0 Then
                Dim wrkArea As Rectangle = Screen.FromControl(FHauptform).WorkingArea
                ' Position and size are applied only if the saved top-left corner lies left of and
                ' above the working area's right and bottom edges. On a 1920-wide working area, a
                ' saved X of 2500 is ignored and the window keeps its current bounds.
                If rect.X < wrkArea.Right And rect.Y < wrkArea.Bottom Then '' Konnte es passieren, dass das Hauptfenster total "verschoben" ist?
                    With FHauptform
                        .Location = New Point(rect.X, rect.Y)
                        .Size = New Size(rect.Width, rect.Height)
                    End With
                End If
            End If
        End If
        With FHauptform
            .MenuItemStandardToolbar.Checked = Reg.getValue("ToolStripStandardVisible", True)
            .MenuItemEditorToolbar.Checked = Reg.getValue("ToolStripEditorVisible", True)
            .MenuItemStatusBar.Checked = Reg.getValue("StatusBarVisible", True)
            .MenuItemADtoolsToolbar.Checked = Reg.getValue("ADtoolsBarVisible", True)
            For Each Col As ColumnHeader In .OutputFenster.LV.Columns
                ' A default of -1 marks a missing entry, and only positive widths are applied.
                Dim w As Integer = Reg.getValue("InfoColumnWidth" & Col.Index, -1)
                If w > 0 Then Col.Width = w
            Next
        End With
        FHauptform.OutputFenster.Height = Reg.getValue("OutputWindowHeight", FHauptform.OutputFenster.Height)
        Reg.close()
        Return True
    End Function
    ''' <summary>
    ''' While focus is inside the control, the header and buttons take a fixed dark color.
    ''' Invalidate makes PanKopfleiste_Paint redraw the title, which it then draws in white.
    ''' </summary>
    Private Sub ClassUcDockManager_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        Dim col As Color = System.Drawing.Color.FromArgb(255, 49, 106, 197)
        PanKopfleiste.BackColor = col
        BtnAusblenden.BackColor = col
        BtnAusblenden.ForeColor = col
        BtnFenster.BackColor = col
        BtnFenster.ForeColor = col
        PanKopfleiste.Invalidate()
    End Sub
    ''' <summary>
    ''' On leaving, the header goes back to the strip's background color, and the repaint draws the
    ''' title in black.
    ''' </summary>
    Private Sub ClassUcDockManager_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        PanKopfleiste.BackColor = TspAusblendung.BackColor
        BtnAusblenden.BackColor = TspAusblendung.BackColor
        BtnAusblenden.ForeColor = TspAusblendung.BackColor
        BtnFenster.BackColor = TspAusblendung.BackColor
        BtnFenster.ForeColor = TspAusblendung.BackColor
        PanKopfleiste.Invalidate()
    End Sub
End Class
