' The IDE (ADbasic5) started as its users start it: the main form from the program's own start path (My.Forms, as
' My.MyApplication's OnCreateMainForm makes it), and the mends its start and its jobs rest on.
Public Class IdeStartTests

    ''' <summary>What the modal dialogs of the start said; they were closed as a user closes them (Cancel).</summary>
    Private Shared Dialoge As New List(Of String)
    Private Shared Starteditor As String

    ''' <summary>The main form as the program makes it, shown once: Load and Shown run, its modal dialogs are cancelled.</summary>
    Friend Shared Function Hauptform() As Global.ADbasic5.FHauptform
        Dim F As Global.ADbasic5.FHauptform = Global.ADbasic5.My.MyProject.Forms.FHauptform
        If Not F.Visible Then
            Dialoge = MitDialogen(AddressOf F.Show)
            Starteditor = CType(F.ActiveMdiChild, Global.ADbasic5.FEditorFenster).DateiInfo.Dateiname
        End If
        Return F
    End Function

    ''' <summary>
    ''' Runs Aktion while a timer hands each modal dialog it shows, once each time it is shown and the topmost first, to
    ''' Antwort, which answers it as a user would: with the result it returns, or with None when Antwort filled or closed
    ''' it itself.
    ''' Without Antwort each dialog is cancelled. Returns what the dialogs said: a message box's text, else its type
    ''' name and the texts of its controls.
    ''' </summary>
    Friend Shared Function MitDialogen(ByVal Aktion As Action, Optional ByVal Antwort As Func(Of Form, DialogResult) = Nothing) As List(Of String)
        Dim Gesehen As New List(Of String), Erledigt As New HashSet(Of Form), Alle As New HashSet(Of Form)
        ' a dialog hidden and shown again between two ticks is handed on again
        Dim Verborgen As EventHandler = Sub(s, e) If Not CType(s, Form).Visible Then Erledigt.Remove(CType(s, Form))
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               Dim D = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso Not Erledigt.Contains(x))
                               If D Is Nothing Then Return
                               Erledigt.Add(D)
                               If Alle.Add(D) Then AddHandler D.VisibleChanged, Verborgen
                               Gesehen.Add(If(Meldungstext(D), D.GetType().Name & ": " & String.Join(" ", Texte(D))))
                               Dim R = If(Antwort Is Nothing, DialogResult.Cancel, Antwort(D))
                               If R <> DialogResult.None Then D.DialogResult = R
                           End Sub
        T.Start()
        Try
            Aktion()
        Finally
            T.Stop()
            For Each D In Alle : RemoveHandler D.VisibleChanged, Verborgen : Next
        End Try
        Return Gesehen
    End Function

    Private Shared Function Texte(ByVal C As Control) As IEnumerable(Of String)
        Return C.Controls.Cast(Of Control)().SelectMany(Function(x) {x.Text}.Concat(Texte(x)))
    End Function

    ''' <summary>The text of a message box (Mono's MessageBox form keeps it in msgbox_text); Nothing for another form.</summary>
    Private Shared Function Meldungstext(ByVal D As Form) As String
        Dim Feld = D.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(Feld Is Nothing, Nothing, CStr(Feld.GetValue(D)))
    End Function

    ''' <summary>The objects whose methods are joined to an event of Quelle (its VB backing field NameEvent).</summary>
    Private Shared Function Ziele(ByVal Quelle As Object, ByVal Name As String) As List(Of Object)
        Dim Feld = Quelle.GetType().GetField(Name & "Event", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim D As [Delegate] = CType(Feld.GetValue(Quelle), [Delegate])
        Dim Liste As New List(Of Object)
        If D IsNot Nothing Then
            For Each T In D.GetInvocationList() : Liste.Add(T.Target) : Next
        End If
        Return Liste
    End Function

    <Fact>
    Public Sub StartShowsMdiWindowWithDockedAndJoinedToolWindows()
        Dim F = Hauptform()
        Dim MF = Global.ADbasic5.My.MyProject.Forms
        Assert.True(F.IsMdiContainer)
        Assert.StartsWith("TiCoBasic", F.Text)
        ' demo mode: the licence dialog came up and was closed; an empty editor is open
        Assert.Contains(Dialoge, Function(D) D.StartsWith("FLizenz: "))
        Assert.Equal("TiCoBasic1", Starteditor)
        ' the four tool windows sit in the dock manager's panes
        For Each T As Global.ADbasic5.FrmMuster In New Global.ADbasic5.FrmMuster() {MF.FProject, MF.FPar, MF.FProcess, MF.FRegister}
            Assert.True(F.classUcDockManager.Contains(T.PanMain), T.Name)
        Next
        ' joined: project context menu, parameter setting and scan, status label, the poller, the process rows
        Assert.Contains(F, Ziele(MF.FProject, "ProjectContextClick"))
        Assert.Contains(F, Ziele(MF.FPar, "Parameter_setzen"))
        Assert.Contains(F, Ziele(MF.FPar, "eventScan"))
        Assert.Same(F.ToolStripStatusLabel, MF.FPar.StatusLabel)
        For Each Ziel As Object In New Object() {F, MF.FPar, MF.FProcess, MF.FRegister}
            Assert.Contains(Ziel, Ziele(F.clADwinTimer, "Neue_Daten"))
            Assert.Contains(Ziel, Ziele(F.clADwinTimer, "Timer_hat_sich_abgeschaltet"))
        Next
        Assert.Equal(4, MF.FProcess.UCProcesses.Count)
        For Each Zeile In MF.FProcess.UCProcesses
            Assert.Contains(F, Ziele(Zeile, "StartPressed"))
            Assert.Contains(F, Ziele(Zeile, "StopPressed"))
            Assert.Contains(F, Ziele(Zeile, "SetProcessDelay"))
        Next
        ' the editor's parser is set to the TiCo system, the search dialog exists
        Assert.Equal(Global.SoldeVia.AlreVia.classSystemStruktur.eSystem.TiCo, Global.SoldeVia.AlreVia.classSystemStruktur.System)
        Assert.NotNull(F.ADbasicSearch)
    End Sub

    <Fact>
    Public Sub MainWindowLayoutMenusToolbarsAndKeys()
        Dim F = Hauptform()
        Assert.True(F.AllowDrop)
        Assert.Same(F.MenuStrip, F.MainMenuStrip)
        Assert.Same(F.Splitter, F.classUcDockManager.Splitter)
        Assert.Equal(DockStyle.Left, F.classUcDockManager.Dock)
        Assert.Equal(DockStyle.Bottom, F.OutputFenster.Dock)
        Assert.Equal(DockStyle.Bottom, F.Splitter1.Dock)
        Assert.Same(F, F.ToolStripDateien.Parent)
        ' image lists as large as the indexes ClassAction and ClassADTools use
        Assert.True(F.ILActions.Images.Count >= 44)
        Assert.True(F.ILReiter.Images.Count >= 3)
        Assert.True(F.ILADtools.Images.Count >= 13)
        ' every item sits in its menu; the keys the actions display work
        Assert.Same(F.FileMenu, F.NewToolStripMenuItem.OwnerItem)
        Assert.Same(F.ContextMenuEditor, F.CommentBlockToolStripMenuItem.Owner)
        Assert.Equal(Keys.Control Or Keys.N, F.NewToolStripMenuItem.ShortcutKeys)
        Assert.Equal(Keys.F8, F.CompileToolStripMenuItem.ShortcutKeys)
        Assert.Equal(Keys.Control Or Keys.F5, F.BootToolStripMenuItem.ShortcutKeys)
        ' toolbar buttons show their image, the long caption is only the tooltip
        For Each Strip As ToolStrip In New ToolStrip() {F.ToolStripStandard, F.ToolStripEditor}
            For Each B In Strip.Items.OfType(Of ToolStripButton)()
                Assert.Equal(ToolStripItemDisplayStyle.Image, B.DisplayStyle)
            Next
        Next
    End Sub

    <Fact>
    Public Sub StartPathMakesMainFormAndSplash()
        Dim App As New Global.ADbasic5.My.MyApplication()
        Dim T = GetType(Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase)
        App.GetType().GetMethod("OnCreateMainForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(App, Nothing)
        App.GetType().GetMethod("OnCreateSplashScreen", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(App, Nothing)
        Assert.Same(Global.ADbasic5.My.MyProject.Forms.FHauptform, T.GetProperty("MainForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(App))
        Assert.IsType(Of Global.ADbasic5.FSplash)(T.GetProperty("SplashScreen").GetValue(App))
        Assert.Equal("TiCoBasic", Reflection.CustomAttributeExtensions.GetCustomAttribute(Of Reflection.AssemblyTitleAttribute)(GetType(Global.ADbasic5.FHauptform).Assembly).Title)
    End Sub
End Class
