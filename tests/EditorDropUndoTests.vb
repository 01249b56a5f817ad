' Dropping a name into the editor as the Declarations window drags it, and undoing a comment block, on the editor
' window the IDE's start opens.
Public Class EditorDropUndoTests

    ''' <summary>The editor of the main form's active window with Text loaded.</summary>
    Private Shared Function Editor(ByVal Text As String, ByRef F As Global.ADbasic5.FHauptform) As QWhale.Editor.SyntaxEdit
        F = IdeStartTests.Hauptform()
        Dim SE = CType(F.ActiveMdiChild, Global.ADbasic5.FEditorFenster).SyntaxEdit
        SE.Text = Text
        Return SE
    End Function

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

    <Fact>
    Public Sub CommentBlockWithItsReformattingIsUndoneInOneStep()
        Dim F As Global.ADbasic5.FHauptform = Nothing
        Dim Text = "Event:" & vbCrLf & "  Par_1 = 1" & vbCrLf & "  Par_2 = 2"
        Dim SE = Editor(Text, F)
        SE.Position = New Point(0, 1)
        F.CommentBlockToolStripMenuItem.PerformClick()
        Assert.NotEqual(Text, SE.Text)
        SE.Source.Undo()
        Assert.Equal(Text, SE.Text)
    End Sub

End Class
