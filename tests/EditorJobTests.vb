' The editor jobs of the IDE that reach the editor replacement beyond its core, run through the IDE's own actions and
' search dialog on the editor window the start opens: find, find selected, replace, mark all, go to line, declaration
' info, code snippets, print preview, a name dropped from the Declarations window.
Public Class EditorJobTests

    ''' <summary>The main form as the program makes it (its start dialogs closed), and the editor of its active window with Text loaded.</summary>
    Friend Shared Function Editor(ByVal Text As String, ByRef F As Global.ADbasic5.FHauptform) As QWhale.Editor.SyntaxEdit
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
        Dim Gefunden As New List(Of Point), Dialoge As List(Of String) = Nothing
        For i = 1 To 3
            Dialoge = IdeStartTests.MitDialogen(Sub() F.ActionFindNext.Execute())
            Gefunden.Add(SE.Selection.First)
        Next
        ' from the caret on, whole words only; then round to the start; back at the start the dialog says so
        Assert.Equal(New Point() {New Point(8, 1), New Point(0, 0), New Point(0, 0)}, Gefunden)
        Assert.Single(Dialoge)
        IdeStartTests.MitDialogen(Sub() F.FindNextToolStripMenuItem1.PerformClick())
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
        Dim Dialoge = IdeStartTests.MitDialogen(Sub() D.btReplaceAll.PerformClick())
        Assert.Equal("1 = a" & vbCrLf & "2 = b" & vbCrLf & "c", SE.Text)
        Assert.Single(Dialoge)
        ' history kept, most recent first
        Assert.Equal("(\w) = (\d)", D.cbFindWhat.Items(0))
        ' tokens from the two popups, two in a row over a selection: the second follows the first
        For Each Box In {D.cbFindWhat, D.cbReplaceWith}
            Box.Text = "abcdef"
            Box.Select(2, 4)
            GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Box, {New KeyEventArgs(Keys.ShiftKey)})
        Next
        D.miBeginLine.PerformClick()
        D.miEndLine.PerformClick()
        Dim Ersetzen = CType(GetType(Global.ADbasic5.ADbasicSearchDialog).GetProperty("cmReplace", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(D), ContextMenu)
        Ersetzen.MenuItems(1).PerformClick()
        Ersetzen.MenuItems(2).PerformClick()
        Assert.Equal("ab^$", D.cbFindWhat.Text)
        Assert.Equal("ab$1$2", D.cbReplaceWith.Text)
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
        IdeStartTests.MitDialogen(Sub() F.ActionFindNext.Execute())
        D.cbFindWhat.Text = "Zzz"
        Assert.Single(IdeStartTests.MitDialogen(Sub() F.ActionFindNext.Execute()))
        ' "Alpha" again: the next one, without a message
        D.cbFindWhat.Text = "Alpha"
        Assert.Empty(IdeStartTests.MitDialogen(Sub() F.ActionFindNext.Execute()))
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
        IdeStartTests.MitDialogen(Sub() F.ActionFindNext.Execute())
        D.btReplace.PerformClick()
        Dim Meldung = IdeStartTests.MitDialogen(Sub() D.btReplaceAll.PerformClick()).Single()
        D.Close()
        Assert.DoesNotContain("Alpha", SE.Text)
        ' Replace replaced the first; Replace All the other three
        Assert.StartsWith("3 ", Meldung)
        ' in all open files each once, the one it starts in too, though the replacement holds the searched text
        Dim Erster = CType(F.ActiveMdiChild, Global.ADbasic5.FEditorFenster)
        F.ActionFileNew.Execute()
        Dim Zweiter = CType(F.ActiveMdiChild, Global.ADbasic5.FEditorFenster)
        Zweiter.SyntaxEdit.Text = "Gamma7"
        SE.Text = "Gamma7"
        F.ActionReplace.Execute()
        D.rbSearchAllOpen.Checked = True
        D.cbFindWhat.Text = "Gamma7"
        D.cbReplaceWith.Text = "Gamma7x"
        Meldung = IdeStartTests.MitDialogen(Sub() D.btReplaceAll.PerformClick()).Single()
        D.rbSearchCurrent.Checked = True
        D.Close()
        Erster.DateiInfo.Geaendert = False
        Zweiter.DateiInfo.Geaendert = False
        Assert.Equal("Gamma7x", Zweiter.SyntaxEdit.Text)
        Assert.Equal("Gamma7x", SE.Text)
        Assert.StartsWith("2 ", Meldung)
    End Sub

    <Fact>
    Public Sub FindBoxTakesTheSelectionOrTheWordAtTheCaret()
        Dim F As Global.ADbasic5.FHauptform = Nothing
        Dim SE = Editor(Quelle, F)
        Dim D = F.ADbasicSearch
        SE.Position = New Point(6, 0)
        IdeStartTests.MitDialogen(Sub() F.ActionFind.Execute())
        Assert.Equal("Zaehler", D.cbFindWhat.Text)
        D.Close()
        SE.Selection.SelectLine()
        IdeStartTests.MitDialogen(Sub() F.ActionFind.Execute())
        Assert.Equal("Dim Zaehler As Long", D.cbFindWhat.Text)
        D.Close()
    End Sub

    <Fact>
    Public Sub FindNextAndPreviousSelectedSearchTheWordAtTheCaret()
        Dim F As Global.ADbasic5.FHauptform = Nothing
        Dim SE = Editor(Quelle, F)
        ' "Zaehler" at the caret in line 6: the next is the second on that line, the one before the line's first that of line 1
        SE.Position = New Point(4, 5)
        IdeStartTests.MitDialogen(Sub() F.FindNextSelectedToolStripMenuItem.PerformClick())
        Assert.Equal(New Point(12, 5), SE.Selection.First)
        SE.Position = New Point(2, 5)
        IdeStartTests.MitDialogen(Sub() F.FindPreviousSelectedToolStripMenuItem.PerformClick())
        Assert.Equal(New Point(4, 0), SE.Selection.First)
        Assert.Equal("Zaehler", F.ADbasicSearch.cbFindWhat.Text)
    End Sub

    <Fact>
    Public Sub GotoLineMovesTheCaret()
        Dim F As Global.ADbasic5.FHauptform = Nothing
        Dim SE = Editor(Quelle, F)
        IdeStartTests.MitDialogen(Sub() F.ActionGotoLine.Execute(), Function(D)
                                                                         D.Controls.OfType(Of NumericUpDown)().Single().Value = 5
                                                                         Return DialogResult.OK
                                                                     End Function)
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
        IdeStartTests.MitDialogen(Sub() F.ActionFilePrintPreview.Execute(),
                                  Function(D)
                                      Seiten.AddRange(D.Controls.OfType(Of FlowLayoutPanel)().Single().Controls.OfType(Of PictureBox)().Select(Function(p) New Bitmap(p.Image)))
                                      Return DialogResult.OK
                                  End Function)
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

    <Fact>
    Public Sub DroppedDeclarationNameIsInsertedUnderTheMouseAsOneUndoStep()
        Dim F As Global.ADbasic5.FHauptform = Nothing
        Dim SE = Editor("Event:" & vbCrLf & "  Par_1 = " & vbCrLf & "  Par_2 = 2", F)
        ' the data LV_ItemDrag's DoDragDrop(S, Move) hands on, over character 10 of line 2
        Dim Daten As New DataObject("Data_1")
        Dim P = SE.PointToScreen(SE.TextToClient(New Point(10, 1)) + New Size(1, SE.LineHeight \ 2))
        Dim E As New DragEventArgs(Daten, 1, P.X, P.Y, DragDropEffects.Move, DragDropEffects.None)
        Const B = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        GetType(Control).GetMethod("OnDragOver", B).Invoke(SE, New Object() {E})
        Assert.Equal(DragDropEffects.Move, E.Effect)
        GetType(Control).GetMethod("OnDragDrop", B).Invoke(SE, New Object() {E})
        Assert.Equal("  Par_1 = Data_1", SE.Lines(1))
        SE.Source.Undo()
        Assert.Equal("  Par_1 = ", SE.Lines(1))
    End Sub

End Class
