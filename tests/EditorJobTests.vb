' The editor jobs of the IDE that reach the editor replacement beyond its core, run through the IDE's own actions and
' search dialog on the editor window the start opens: find, replace, mark all, captions, go to line, declaration info,
' code snippets, print preview.
Public Class EditorJobTests

    ''' <summary>The forms that came up modal while Run ran, by type name.</summary>
    Private Shared ReadOnly Dialoge As New List(Of String)

    ''' <summary>Runs a job; each modal form it shows is handed to Antwort (which may fill it in), then closed as OK.</summary>
    Private Shared Sub Run(ByVal Job As Action, Optional ByVal Antwort As Action(Of Form) = Nothing)
        IdeStartTests.MitDialogen(Job, Sub(D)
                                           Dialoge.Add(D.GetType().Name)
                                           If Antwort IsNot Nothing Then Antwort(D)
                                           D.DialogResult = DialogResult.OK
                                           D.Close()
                                       End Sub)
    End Sub

    ''' <summary>The main form as the program makes it (its start dialogs closed), and the editor of its active window with Text loaded.</summary>
    Private Shared Function Editor(ByVal Text As String, ByRef F As Global.ADbasic5.FHauptform) As QWhale.Editor.SyntaxEdit
        F = IdeStartTests.Hauptform()
        Dim SE = CType(F.ActiveMdiChild, Global.ADbasic5.FEditorFenster).SyntaxEdit
        SE.Text = Text
        Return SE
    End Function

    Private Const Quelle As String = "Dim Zaehler As Long" & vbCrLf & "Sub Setze(ByVal Wert As Long)" & vbCrLf & "  Par_1 = Wert" & vbCrLf &
                                     "EndSub" & vbCrLf & "Event:" & vbCrLf & "  Zaehler = Zaehler + 1" & vbCrLf & "  Setze(Zaehler)"

    <Fact>
    Public Sub FindNextAndPreviousWrapToTheStartThroughTheDialog()
        Dim F As Global.ADbasic5.FHauptform = Nothing
        Dim SE = Editor("x = 1" & vbCrLf & "Dim xy, x", F)
        Dim D = F.ADbasicSearch
        D.cbFindWhat.Text = "x"
        D.chbMatchWholeWord.Checked = True
        SE.Position = New Point(1, 0)
        Dim Gefunden As New List(Of Point)
        For i = 1 To 3
            Dialoge.Clear()
            Run(Sub() F.ActionFindNext.Execute())
            Gefunden.Add(SE.Selection.First)
        Next
        ' from the caret on, whole words only; then round to the start; back at the start the dialog says so
        Assert.Equal(New Point() {New Point(8, 1), New Point(0, 0), New Point(0, 0)}, Gefunden)
        Assert.Single(Dialoge)
        Run(Sub() F.FindNextToolStripMenuItem1.PerformClick())
        Assert.Equal(New Point(8, 1), SE.Selection.First)
        D.chbMatchWholeWord.Checked = False
    End Sub

    <Fact>
    Public Sub ReplaceAllWithGroupsThenMarkAllClearsOldBookmarks()
        Dim F As Global.ADbasic5.FHauptform = Nothing
        Dim SE = Editor("a = 1" & vbCrLf & "b = 2" & vbCrLf & "c", F)
        Dim D = F.ADbasicSearch
        SE.Source.BookMarks.ToggleBookMark(New Point(0, 2), Integer.MaxValue)
        ' Ctrl+H opens the dialog in replace mode
        F.ActionReplace.Execute()
        D.chbUseRegularExpressions.Checked = True
        D.cbFindWhat.Text = "(\w) = (\d)"
        D.cbReplaceWith.Text = "$2 = $1"
        Dialoge.Clear()
        Run(Sub() D.btReplaceAll.PerformClick())
        Assert.Equal("1 = a" & vbCrLf & "2 = b" & vbCrLf & "c", SE.Text)
        Assert.Single(Dialoge)
        ' history kept, most recent first
        Assert.Equal("(\w) = (\d)", D.cbFindWhat.Items(0))
        D.chbUseRegularExpressions.Checked = False
        D.IsReplace = False
        D.cbFindWhat.Text = "="
        CType(GetType(Global.ADbasic5.ADbasicSearchDialog).GetField("myClearBookmarks", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), Reflection.FieldInfo).SetValue(D, True)
        D.btMarkAll.PerformClick()
        D.Close()
        Assert.Equal(New Integer() {0, 1}, SE.Source.BookMarks.Cast(Of QWhale.Editor.BookMark)().Select(Function(b) b.Line).OrderBy(Function(l) l).ToArray())
    End Sub

    <Fact>
    Public Sub ANewTextAfterOneNotFoundIsSearchedAfresh()
        Dim F As Global.ADbasic5.FHauptform = Nothing
        Dim SE = Editor("Alpha 1" & vbCrLf & "Alpha 2" & vbCrLf & "Alpha 3", F)
        Dim D = F.ADbasicSearch
        SE.Position = New Point(0, 0)
        D.cbFindWhat.Text = "Alpha"
        Run(Sub() F.ActionFindNext.Execute())
        D.cbFindWhat.Text = "Zzz"
        Dialoge.Clear()
        Run(Sub() F.ActionFindNext.Execute())
        Assert.Single(Dialoge)
        ' "Alpha" again: the next one, without a message
        D.cbFindWhat.Text = "Alpha"
        Dialoge.Clear()
        Run(Sub() F.ActionFindNext.Execute())
        Assert.Empty(Dialoge)
        Assert.Equal(New Point(0, 1), SE.Selection.First)
    End Sub

    <Fact>
    Public Sub ReplaceAllAfterReplaceCountsEveryReplacement()
        Dim F As Global.ADbasic5.FHauptform = Nothing
        Dim SE = Editor("Alpha 1" & vbCrLf & "Alpha 2" & vbCrLf & "Alpha 3" & vbCrLf & "Alpha 4", F)
        Dim D = F.ADbasicSearch
        SE.Position = New Point(0, 0)
        F.ActionReplace.Execute()
        D.cbFindWhat.Text = "Alpha"
        D.cbReplaceWith.Text = "Beta"
        Run(Sub() F.ActionFindNext.Execute())
        D.btReplace.PerformClick()
        Dim Meldung As String = Nothing
        IdeStartTests.MitDialogen(Sub() D.btReplaceAll.PerformClick(), Sub(M)
                                                                           Meldung = IdeStartTests.Meldungstext(M) : M.Close()
                                                                       End Sub)
        D.Close()
        Assert.DoesNotContain("Alpha", SE.Text)
        ' Replace replaced the first; Replace All the other three
        Assert.StartsWith("3 ", Meldung)
    End Sub

    <Fact>
    Public Sub FindBoxTakesTheSelectionOrTheWordAtTheCaret()
        Dim F As Global.ADbasic5.FHauptform = Nothing
        Dim SE = Editor(Quelle, F)
        Dim D = F.ADbasicSearch
        SE.Position = New Point(6, 0)
        Run(Sub() F.ActionFind.Execute())
        Assert.Equal("Zaehler", D.cbFindWhat.Text)
        D.Close()
        SE.Selection.SelectLine()
        Run(Sub() F.ActionFind.Execute())
        Assert.Equal("Dim Zaehler As Long", D.cbFindWhat.Text)
        D.Close()
    End Sub

    <Fact>
    Public Sub DialogCaptionsFollowLocalize()
        Dim F As Global.ADbasic5.FHauptform = Nothing
        Editor("", F)
        Dim D = F.ADbasicSearch
        D.IsReplace = False
        QWhale.Common.StringConsts.Localize(Globalization.CultureInfo.GetCultureInfo("de"))
        D.IsReplace = True
        Assert.Equal("Ersetzen", D.Text)
        QWhale.Common.StringConsts.Localize(Globalization.CultureInfo.GetCultureInfo("en"))
        D.IsReplace = False
        Assert.Equal("Find", D.Text)
        Assert.Equal(New String() {"a", ""}, QWhale.Common.StrItem.Split("a" & vbCrLf))
    End Sub

    <Fact>
    Public Sub GotoLineMovesTheCaret()
        Dim F As Global.ADbasic5.FHauptform = Nothing
        Dim SE = Editor(Quelle, F)
        Run(Sub() F.ActionGotoLine.Execute(), Sub(D) D.Controls.OfType(Of NumericUpDown)().Single().Value = 5)
        Assert.Equal(New Point(0, 4), SE.Position)
    End Sub

    <Fact>
    Public Sub DeclarationInfoAndTypedCompletionCharacterAskTheParser()
        Dim F As Global.ADbasic5.FHauptform = Nothing
        Dim SE = Editor(Quelle, F)
        SE.Position = New Point(4, 6)
        F.ActionDeclarationInfo.Execute()
        Assert.Equal("Sub Setze(Wert) ", SE.mTipText)
        SE.Position = New Point(4, 5)
        F.ActionDeclarationInfo.Execute()
        Assert.Equal("Dim Zaehler As Long", SE.mTipText)
        ' "(" typed after the name: parameter info without the parameter tip FEditorFenster switched off
        SE.Text = Quelle & vbCrLf & "  "
        SE.Position = New Point(2, 7)
        Dim Tippen = GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each c In "Setze("
            Tippen.Invoke(SE, New Object() {New KeyPressEventArgs(c)})
        Next
        Assert.Equal("Sub Setze(Wert) ", SE.mTipText)
        Assert.Equal(QWhale.Editor.CodeCompletionFlags.None, SE.CodeCompletionHint.CompletionFlags)
    End Sub

    <Fact>
    Public Sub PrintPreviewShowsThePagesOfTheActiveEditorWithoutAPrinter()
        Dim F As Global.ADbasic5.FHauptform = Nothing
        Dim SE = Editor(String.Join(vbCrLf, Enumerable.Repeat(Quelle, 12)), F)
        Dim Seiten As New List(Of Bitmap)
        Run(Sub() F.ActionFilePrintPreview.Execute(),
            Sub(D) Seiten.AddRange(D.Controls.OfType(Of FlowLayoutPanel)().Single().Controls.OfType(Of PictureBox)().Select(Function(p) New Bitmap(p.Image))))
        ' the hidden print editor shares the active one's text; 84 lines take two A4 pages, each with its header band drawn
        Assert.Same(SE.Source, F.PrintEditFenster.SyntaxEdit.Source)
        Assert.Equal(2, Seiten.Count)
        Dim Kopf = Enumerable.Range(60, 40).Any(Function(y) Enumerable.Range(100, 627).Any(Function(x) Seiten(0).GetPixel(x, y).ToArgb() <> Color.White.ToArgb()))
        Assert.True(Kopf)
    End Sub

    <Fact>
    Public Sub CodeSnippetsFromTheShippedFileAreInserted()
        Dim F As Global.ADbasic5.FHauptform = Nothing
        Editor("", F)
        ' a new editor window reads the snippets shipped next to the program (here: next to the tests)
        Global.ADbasic5.ModulGlobal.CodeSnippetsDatei = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(EditorJobTests).Assembly.Location), "CodeSnippets", "TiCoBasicCS.XML")
        F.ActionFileNew.Execute()
        Dim SE = Editor("  x", F)
        Dim Parser = CType(F.ActiveMdiChild, Global.ADbasic5.FEditorFenster).Parser
        Assert.True(Parser.CodeSnippets.Items.Count > 0)
        SE.Position = New Point(3, 0)
        F.ActionCodeSnippets.Execute()
        Dim Punkt = SE.mSnippetMenu.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text = "For Next")
        SE.mSnippetMenu.Close()
        Punkt.PerformClick()
        Assert.Equal("  xFor i = 1 To 10" & vbCrLf & "    " & vbCrLf & "  Next i", SE.Text)
    End Sub

End Class
