' The window, options, tools and error report jobs of the IDE (ADbasic5), run through its own actions
' and dialogs on the main form as the program makes it; modal dialogs are filled and closed by a timer.
Public Class WindowOptionsTests

    ''' <summary>The main form as the program makes it, shown once; the dialogs of its start are cancelled.</summary>
    Private Shared Function Hauptform() As Global.ADbasic5.FHauptform
        Return IdeStartTests.Hauptform()
    End Function

    Private Shared Function Editor(ByVal F As Global.ADbasic5.FHauptform) As Global.ADbasic5.FEditorFenster
        Return CType(F.ActiveMdiChild, Global.ADbasic5.FEditorFenster)
    End Function

    <Fact>
    Public Sub WindowsTabsBarsAndLayoutKeptOverARestart()
        Dim F = Hauptform()
        Dim MF = Global.ADbasic5.My.MyProject.Forms
        F.ActionFileNew.Execute()
        Dim Neu As New List(Of Form) From {F.ActiveMdiChild}
        F.ActionFileNew.Execute()
        Neu.Add(F.ActiveMdiChild)
        Dim Sichtbar = F.MdiChildren.Where(Function(c) c.Visible).ToList()
        F.WindowAktionen(Global.ADbasic5.FHauptform.eWindowAction.TileVertical)
        Assert.NotEqual(Neu(0).Location, Neu(1).Location)
        F.WindowAktionen(Global.ADbasic5.FHauptform.eWindowAction.Cascade)
        Assert.NotEqual(Neu(0).Top, Neu(1).Top)
        ' one tab per visible editor; a change puts the star on the active one's tab
        Assert.Equal(Sichtbar.Count, F.ToolStripDateien.Items.Count)
        Dim E = Editor(F)
        E.DateiInfo.Geaendert = True
        Assert.EndsWith("*  ", E.Reiter.Text)
        E.DateiInfo.Geaendert = False
        ' the inactive tab's name is drawn: grey text pixels inside its bounds
        Dim Anderer = F.ToolStripDateien.Items.Cast(Of Global.ADbasic5.ClassExToolSTripButton)().First(Function(t) Not t.Checked)
        Using B As New Bitmap(F.ToolStripDateien.Width, F.ToolStripDateien.Height)
            F.ToolStripDateien.DrawToBitmap(B, New Rectangle(0, 0, B.Width, B.Height))
            Dim R = Anderer.Bounds, Grau As Integer = 0
            For x = R.Left + 4 To R.Right - 24
                For y = R.Top + 4 To R.Bottom - 4
                    Dim P = B.GetPixel(x, y)
                    If P.R < 160 AndAlso Math.Abs(CInt(P.R) - P.B) < 10 Then Grau += 1
                Next
            Next
            Assert.True(Grau > 10, "no text on the inactive tab")
        End Using
        ' bars off, the Parameters window docked at the top, the pane hidden: saved as on exit, undone by Restore default layout
        F.MenuItemStatusBar.Checked = False
        F.MenuItemEditorToolbar.Checked = False
        Assert.False(F.StatusStrip.Visible)
        F.classUcDockManager.Docken(MF.FPar, Global.ADbasic5.ClassUcDockManager.enuDockTyp.Oben)
        Assert.Same(F.classUcDockManager.SpcContainer.Panel1, MF.FPar.PanMain.Parent)
        F.classUcDockManager.BtnAusblenden.PerformClick()
        F.classUcDockManager.SaveLayoutToRegistry()
        F.RestoreDefaultLayoutToolStripMenuItem.PerformClick()
        Assert.True(F.StatusStrip.Visible)
        Assert.Same(F.classUcDockManager.SpcContainer.Panel2, MF.FPar.PanMain.Parent)
        ' the next start loads what was saved
        Assert.True(F.classUcDockManager.LoadLayoutFromRegistry())
        Assert.False(F.MenuItemStatusBar.Checked)
        Assert.False(F.ToolStripEditor.Visible)
        Assert.Same(F.classUcDockManager.SpcContainer.Panel1, MF.FPar.PanMain.Parent)
        Assert.False(F.classUcDockManager.PanHaupt.Visible)
        F.RestoreDefaultLayoutToolStripMenuItem.PerformClick()
        F.classUcDockManager.TsbAusblendung.PerformClick()
        Assert.True(F.classUcDockManager.PanHaupt.Visible)
        ' floated into its own window and docked back when that closes
        F.classUcDockManager.BtnFenster.PerformClick()
        Dim Fenster As Form = F.classUcDockManager.SpcContainer.FindForm()
        Assert.NotSame(F, Fenster)
        ' closing runs Validating on every child under Mono: the Processes pane's untouched delay boxes must not cancel it
        Assert.Empty(IdeStartTests.MitDialogen(Sub() Fenster.Close()))
        Assert.Same(F, F.classUcDockManager.SpcContainer.FindForm())
        ' Close All closes the visible editors
        F.WindowAktionen(Global.ADbasic5.FHauptform.eWindowAction.CloseAll)
        Assert.Empty(F.MdiChildren.Where(Function(c) c.Visible))
        ' with no file open, Options > Process is off and the status bar shows no position
        Assert.False(F.ActionOptionsProcess.Enabled)
        Assert.Equal("", F.TSSLPos.Text)
        F.ActionFileNew.Execute()
    End Sub

    ''' <summary>A left click at Punkt on the tab strip, in the strip's coordinates, as Mono's message loop hands it on.</summary>
    Private Shared Sub ReiterKlicken(ByVal F As Global.ADbasic5.FHauptform, ByVal Punkt As Point)
        For Each Ereignis In {"OnMouseMove", "OnMouseDown", "OnMouseUp"}
            GetType(ToolStrip).GetMethod(Ereignis, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F.ToolStripDateien, {New MouseEventArgs(MouseButtons.Left, 1, Punkt.X, Punkt.Y, 0)})
        Next
    End Sub

    <Fact>
    Public Sub ATabClickMakesItsFileActiveWithItsTitleStatusBarAndToolbar()
        Dim F = Hauptform()
        ' only this test's tabs are open, so none of them lies in the strip's overflow
        F.WindowAktionen(Global.ADbasic5.FHauptform.eWindowAction.CloseAll)
        F.ActionFileNew.Execute()
        Dim Erster = Editor(F)
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Erster.SyntaxEdit, {New KeyPressEventArgs("x"c)})
        F.ActionFileNew.Execute()
        Assert.False(F.ActionUndo.Enabled)
        ReiterKlicken(F, Erster.Reiter.Bounds.Location + New Size(6, 6))
        Assert.Same(Erster, F.ActiveMdiChild)
        Assert.Contains(Erster.DateiInfo.Dateiname, F.Text)
        Assert.Equal(" Ln 1, Col 2", F.TSSLPos.Text)
        Assert.True(F.ActionUndo.Enabled)
        Erster.DateiInfo.Geaendert = False
    End Sub

    <Fact>
    Public Sub ExitAsksForAChangedFileAndKeepsTheLayoutForTheNextStart()
        Dim F = Hauptform()
        F.ActionFileNew.Execute()
        Dim E = Editor(F)
        E.DateiInfo.Geaendert = True
        F.MenuItemStatusBar.Checked = False
        ' the question for the changed file, cancelled: the program stays, the layout is written
        Dim Gesehen = IdeStartTests.MitDialogen(Sub() F.ExitToolStripMenuItem.PerformClick())
        Assert.Single(Gesehen)
        Assert.Contains(E.DateiInfo.Dateiname, Gesehen(0))
        Assert.True(F.Visible)
        F.MenuItemStatusBar.Checked = True
        Assert.True(F.classUcDockManager.LoadLayoutFromRegistry())
        Assert.False(F.MenuItemStatusBar.Checked)
        F.RestoreDefaultLayoutToolStripMenuItem.PerformClick()
        E.DateiInfo.Geaendert = False
    End Sub

    <Fact>
    Public Sub WindowListPicksAndTabCloseBoxClosesItsOwnFile()
        Dim F = Hauptform()
        ' only this test's tabs are open, so none of them lies in the strip's overflow
        F.WindowAktionen(Global.ADbasic5.FHauptform.eWindowAction.CloseAll)
        Dim Neu As New List(Of Global.ADbasic5.FEditorFenster)
        For i = 1 To 3
            F.ActionFileNew.Execute()
            Neu.Add(Editor(F))
        Next
        Neu(0).DateiInfo.DateiTyp = Global.ADbasic5.ClassDateiInfo.eDateityp.LIB
        ' the first file picked from the Window menu's list: its tab checked, Make Lib File on
        F.WindowsMenu.DropDownItems.Cast(Of ToolStripItem)().Last(Function(i) i.Text.EndsWith(Neu(0).Text)).PerformClick()
        Application.DoEvents()
        Assert.Same(Neu(0), F.ActiveMdiChild)
        Assert.True(CType(Neu(0).Reiter, ToolStripButton).Checked)
        Assert.True(F.ActionBuildMakeLib.Enabled)
        ' a click on the second tab's close box, where the strip drew it
        Dim Reiter = CType(Neu(1).Reiter, Global.ADbasic5.ClassExToolSTripButton)
        F.ToolStripDateien.DrawToBitmap(New Bitmap(F.ToolStripDateien.Width, F.ToolStripDateien.Height), F.ToolStripDateien.ClientRectangle)
        ReiterKlicken(F, Reiter.Bounds.Location + CType(Reiter.ImageRect.Location, Size) + New Size(3, 3))
        Assert.False(Neu(1).Visible)
        Assert.True(Neu(2).Visible)
    End Sub

    <Fact>
    Public Sub CompilerOptionsKeptAndShownInTheStatusBar()
        Dim F = Hauptform()
        Dim CO = Global.ADbasic5.My.MyProject.Forms.FCompilerOptions
        IdeStartTests.MitDialogen(Sub() F.OptionsAktionen(Global.ADbasic5.FHauptform.eOptionsAction.Compiler),
                    Function(d)
                        If d IsNot CO Then Return DialogResult.Cancel
                        ' Do Not Access The Device greys the device box, and back
                        CO.CheckBoxDoNotUse.Checked = True
                        Assert.False(CO.DeviceBox1.Enabled)
                        CO.CheckBoxDoNotUse.Checked = False
                        Assert.True(CO.DeviceBox1.Enabled)
                        CO.ComboBoxSystem.Text = "ADwin-Pro II"
                        Assert.True(CO.DeviceBox1.DeviceNo_Setzen(2))
                        CO.ComboBoxModul.Text = "3"
                        CO.ButtonOK.PerformClick()
                        Return DialogResult.None
                    End Function)
        Assert.Equal(CShort(2), CO.shtDeviceNo)
        Assert.Equal(3, CO.intModulAddress)
        Assert.Equal(2, F.clADwinTimer.ADwin.DeviceNo)
        Assert.Contains("2 Hex", F.ToolStripStatusLabelDeviceNo.Text)
        Assert.Contains("ADwin-Pro II", F.ToolStripStatusLabelSystem.Text)
    End Sub

    <Fact>
    Public Sub AdtoolStartsWithTheDeviceNumberInTheRegistry()
        Dim F = Hauptform()
        Dim Ordner = IO.Path.Combine(IO.Path.GetTempPath(), "adtools-" & Guid.NewGuid().ToString("N")) & "/"
        IO.Directory.CreateDirectory(Ordner)
        Dim Spur = Ordner & "ran.txt"
        IO.File.WriteAllText(Ordner & "TGraph.exe", "#!/bin/sh" & vbLf & "echo ok > " & Spur & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & Ordner & "TGraph.exe").WaitForExit()
        Dim Hklm = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Pelrolin Meßtechnik GmbH\ADwin\TiCo\ADtools")
        Dim Alt = Hklm.GetValue("InstallDir")
        Hklm.SetValue("InstallDir", Ordner)
        Try
            Dim Menue As New ToolStripMenuItem(), Leiste As New ToolStrip()
            Dim Tools As New Global.ADbasic5.ClassADTools(Menue, Leiste, F.ILADtools)
            Dim Knopf = Leiste.Items.Cast(Of ToolStripItem)().Single(Function(i) i.Text = "TGraph")
            Assert.True(Knopf.Enabled)
            Assert.False(Leiste.Items.Cast(Of ToolStripItem)().Single(Function(i) i.Text = "TMeter").Enabled)
            Global.ADbasic5.My.MyProject.Forms.FCompilerOptions.shtDeviceNo = 336
            Global.ADbasic5.My.MyProject.Forms.FCompilerOptions.blnDoNotUseDevice = False
            Knopf.PerformClick()
            Assert.Equal(336, CInt(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Pelrolin Meßtechnik GmbH\ADtools").GetValue("Linkadresse")))
            For i = 1 To 50
                If IO.File.Exists(Spur) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.True(IO.File.Exists(Spur))
        Finally
            If Alt Is Nothing Then Hklm.DeleteValue("InstallDir") Else Hklm.SetValue("InstallDir", Alt)
            Hklm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ErrorReportDetailsAndWrongLicenceKey()
        Dim F = Hauptform()
        Dim FF = Global.ADbasic5.My.MyProject.Forms.FFehler
        Dim Details As String = Nothing
        IdeStartTests.MitDialogen(Sub() F.FeedBack("Test failure"),
                    Function(d)
                        If d IsNot FF Then Return DialogResult.Cancel
                        Assert.Equal("Test failure", FF.LFehler.Text)
                        Assert.False(FF.BClipboard.Visible)
                        FF.BDetails.PerformClick()
                        Assert.True(FF.BClipboard.Visible)
                        Details = FF.TBFehler.Text
                        FF.BClipboard.PerformClick()
                        FF.BOK.PerformClick()
                        FF.Close()
                        Return DialogResult.None
                    End Function)
        Assert.Contains(">>> MDI-Windows <<<", Details)
        Assert.Contains("Test failure", Details)
        Assert.Equal(Details, Clipboard.GetText())
        ' a wrong key is refused with its message; demo mode stays
        Dim L = Global.ADbasic5.My.MyProject.Forms.FLizenz
        Dim Gesehen = IdeStartTests.MitDialogen(Sub() L.ShowDialog(),
                                  Function(d)
                                      If d IsNot L Then Return DialogResult.OK
                                      L.TBLizens.Text = "ABCDEF_1234567890"
                                      L.BeginInvoke(New Action(Sub()
                                                                   L.ButtonOK.PerformClick()
                                                                   If L.Visible Then L.Close()
                                                               End Sub))
                                      Return DialogResult.None
                                  End Function)
        Assert.Equal(2, Gesehen.Count)
        Assert.NotEqual(DialogResult.OK, L.DialogResult)
        Assert.True(L.Demomode())
    End Sub
End Class
