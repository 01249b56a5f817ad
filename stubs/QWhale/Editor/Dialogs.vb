' Stand-in for the editor component: the editor's own dialogs (go to line, search).
Namespace QWhale.Editor.Dialogs

    ''' <summary>Asks for a line number (1 .. count).</summary>
    Public Class GotoLineDialog
        Inherits Form

        Private ReadOnly mNumber As New NumericUpDown()

        Public Sub New(ByVal lineCount As Integer, ByVal currentLine As Integer)
            Text = "Go To Line"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(260, 90)
            Dim caption As New Label With {.Text = String.Format("Line number (1 - {0}):", lineCount), .Location = New Point(10, 10), .AutoSize = True}
            mNumber.Location = New Point(10, 30)
            mNumber.Width = 240
            mNumber.Minimum = 1
            mNumber.Maximum = Math.Max(1, lineCount)
            mNumber.Value = Math.Max(1, Math.Min(lineCount, currentLine))
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(94, 60)}
            Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(175, 60)}
            Controls.AddRange(New Control() {caption, mNumber, ok, cancel})
            AcceptButton = ok
            CancelButton = cancel
        End Sub

        ''' <summary>The chosen line, 1-based.</summary>
        Public ReadOnly Property LineNumber() As Integer
            Get
                Return CInt(mNumber.Value)
            End Get
        End Property
    End Class

    ''' <summary>The editor's built-in search window (the project uses its own dialog; this one is only asked whether it is open).</summary>
    Public Class SearchDialog
        Inherits Form

        Public Sub New()
            Text = "Find"
            ShowInTaskbar = False
        End Sub
    End Class

End Namespace
