' Stand-in for the editor component: printing of a SyntaxEdit (header, footer, line numbers, syntax colours) through a PrintDocument.
Namespace QWhale.Editor

    ''' <summary>Text printed at the top or bottom of each page.</summary>
    Public Class PageHeaderFooter
        Public Property LeftText As String = ""
        Public Property CenterText As String = ""
        Public Property RightText As String = ""
        Public Property FontColor As Color = Color.Black
        Public Property Font As Font
    End Class

    Public Class Printing
        Private ReadOnly mOwner As SyntaxEdit
        Private mDocument As System.Drawing.Printing.PrintDocument
        Private mPreview As PrintPreviewDialog
        Private mRows As List(Of Integer)
        Private mNextRow As Integer
        Private mPage As Integer

        Friend Sub New(ByVal owner As SyntaxEdit)
            mOwner = owner
        End Sub

        Public ReadOnly Property Header As New PageHeaderFooter()
        Public ReadOnly Property Footer As New PageHeaderFooter()
        Public Property Options As PrintOptions = PrintOptions.OutputPageHeader Or PrintOptions.OutputPageFooter Or PrintOptions.OutputSyntaxColoring
        Public Property AllowedOptions As PrintOptions = PrintOptions.All

        ''' <summary>The document that prints the editor's text (created on first use).</summary>
        Public ReadOnly Property PrintDocument() As System.Drawing.Printing.PrintDocument
            Get
                If mDocument Is Nothing Then
                    mDocument = New System.Drawing.Printing.PrintDocument()
                    AddHandler mDocument.BeginPrint, AddressOf OnBeginPrint
                    AddHandler mDocument.PrintPage, AddressOf OnPrintPage
                End If
                Return mDocument
            End Get
        End Property

        Public ReadOnly Property PrinterSettings() As System.Drawing.Printing.PrinterSettings
            Get
                Return PrintDocument.PrinterSettings
            End Get
        End Property

        Public ReadOnly Property PrintPreviewDialog() As PrintPreviewDialog
            Get
                If mPreview Is Nothing OrElse mPreview.IsDisposed Then mPreview = New PrintPreviewDialog()
                Return mPreview
            End Get
        End Property

        Public Function ExecutePrintDialog(ByVal owner As IWin32Window) As DialogResult
            Using dlg As New PrintDialog()
                dlg.Document = PrintDocument
                dlg.AllowSomePages = True
                dlg.AllowSelection = True
                dlg.UseEXDialog = True
                Return dlg.ShowDialog(owner)
            End Using
        End Function

        Public Function ExecutePageSetupDialog(ByVal owner As IWin32Window) As DialogResult
            Using dlg As New PageSetupDialog()
                dlg.Document = PrintDocument
                Return dlg.ShowDialog(owner)
            End Using
        End Function

        ''' <summary>
        ''' Shows the pages in the preview dialog. Without an installed printer there are no page
        ''' settings to lay pages out on (Mono throws), so the pages are drawn here on A4 with the
        ''' default margins and shown in the dialog instead of its preview control.
        ''' </summary>
        Public Function ExecutePrintPreviewDialog() As DialogResult
            If PrinterSettings.IsValid Then
                ' Mono's preview control takes the document over only from a controller without a status dialog
                PrintDocument.PrintController = New System.Drawing.Printing.StandardPrintController()
                PrintPreviewDialog.Document = PrintDocument
                Return PrintPreviewDialog.ShowDialog()
            End If
            PrintPreviewDialog.Document = Nothing
            Dim pages As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = SystemColors.AppWorkspace}
            For Each page As Bitmap In DrawPages()
                pages.Controls.Add(New PictureBox With {.Image = page, .Size = page.Size, .Margin = New Padding(12)})
            Next
            PrintPreviewDialog.Controls.Add(pages)
            pages.BringToFront()
            Try
                Return PrintPreviewDialog.ShowDialog()
            Finally
                PrintPreviewDialog.Controls.Remove(pages)
                For Each box As PictureBox In pages.Controls
                    box.Image.Dispose()
                Next
                pages.Dispose()
            End Try
        End Function

        ''' <summary>The pages drawn on A4 bitmaps (one pixel per hundredth of an inch) with the default margins.</summary>
        Friend Function DrawPages() As List(Of Bitmap)
            Dim pages As New List(Of Bitmap)
            Dim paper As New Rectangle(0, 0, 827, 1169)
            Dim m As New System.Drawing.Printing.Margins()
            Dim bounds As New Rectangle(m.Left, m.Top, paper.Width - m.Left - m.Right, paper.Height - m.Top - m.Bottom)
            OnBeginPrint(Me, Nothing)
            Do
                Dim page As New Bitmap(paper.Width, paper.Height)
                page.SetResolution(100, 100)
                Dim e As System.Drawing.Printing.PrintPageEventArgs
                Using g As Graphics = Graphics.FromImage(page)
                    g.Clear(Color.White)
                    e = New System.Drawing.Printing.PrintPageEventArgs(g, bounds, paper, Nothing)
                    OnPrintPage(Me, e)
                End Using
                pages.Add(page)
                If Not e.HasMorePages Then Exit Do
            Loop
            Return pages
        End Function

        ''' <summary>Prints the document; without an installed printer it says so, as the page setup dialog does.</summary>
        Public Sub Print()
            If Not PrinterSettings.IsValid Then
                MessageBox.Show(New System.Drawing.Printing.InvalidPrinterException(PrinterSettings).Message, "Print", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            ' to the printer, not to a preview controller left on the document
            PrintDocument.PrintController = New System.Drawing.Printing.StandardPrintController()
            PrintDocument.Print()
        End Sub

        ''' <summary>Collects the text lines to print: the displayed lines, or with OutputSelectedOnly those of the selection.</summary>
        Private Sub OnBeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
            mRows = New List(Of Integer)(mOwner.Outlining.Map())
            If (Options And PrintOptions.OutputSelectedOnly) <> 0 AndAlso Not mOwner.Selection.IsEmpty Then
                Dim a As Integer = mOwner.Selection.First.Y, b As Integer = mOwner.Selection.Last.Y
                mRows = mRows.FindAll(Function(l) l >= a AndAlso l <= b)
            End If
            mNextRow = 0
            mPage = 0
        End Sub

        Private Sub OnPrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            If mRows Is Nothing Then OnBeginPrint(sender, Nothing)
            mPage += 1
            Dim g As Graphics = e.Graphics
            Dim bounds As Rectangle = e.MarginBounds
            Dim font As Font = mOwner.Font
            Dim lh As Single = font.GetHeight(g)
            Dim format As StringFormat = StringFormat.GenericTypographic
            Dim cw As Single = g.MeasureString(New String("M"c, 40), font, PointF.Empty, format).Width / 40
            Dim top As Single = bounds.Top, bottom As Single = bounds.Bottom
            If (Options And PrintOptions.OutputPageHeader) <> 0 Then
                DrawBand(g, Header, bounds, bounds.Top - lh * 1.5F)
            End If
            If (Options And PrintOptions.OutputPageFooter) <> 0 Then
                DrawBand(g, Footer, bounds, bounds.Bottom + lh * 0.5F)
            End If
            Dim numbers As Boolean = (Options And PrintOptions.OutputLineNumbers) <> 0
            Dim colours As Boolean = (Options And PrintOptions.OutputSyntaxColoring) <> 0
            Dim numberWidth As Single = If(numbers, (mOwner.Lines.Count.ToString().Length + 1) * cw, 0)
            If (Options And PrintOptions.HardClip) <> 0 Then g.SetClip(bounds)
            ' With a page range, the pages before FromPage are laid out without being drawn.
            Dim settings As System.Drawing.Printing.PrinterSettings = PrintDocument.PrinterSettings
            Dim rowsPerPage As Integer = Math.Max(1, CInt(Math.Floor((bottom - top + 0.5F) / lh)))
            Dim somePages As Boolean = settings.PrintRange = System.Drawing.Printing.PrintRange.SomePages
            If somePages Then
                While mPage < settings.FromPage AndAlso mNextRow < mRows.Count
                    mNextRow += rowsPerPage
                    mPage += 1
                End While
            End If
            Dim y As Single = top
            While mNextRow < mRows.Count AndAlso y + lh <= bottom + 0.5F
                Dim line As Integer = mRows(mNextRow)
                Dim s As String = mOwner.Lines(line)
                If numbers Then
                    Dim n As String = (line + 1).ToString()
                    Dim lineColor As Color = If((Options And PrintOptions.AdoptScreenColors) <> 0, mOwner.Gutter.LineNumbersForeColor, Color.Black)
                    Using b As New SolidBrush(lineColor)
                        g.DrawString(n, font, b, bounds.Left + numberWidth - (n.Length + 1) * cw, y, format)
                    End Using
                End If
                For Each tok As QWhale.Syntax.LexToken In mOwner.LexLine(line, s)
                    If tok.Length <= 0 OrElse tok.Start >= s.Length Then Continue For
                    Dim chunk As String = s.Substring(tok.Start, Math.Min(tok.Length, s.Length - tok.Start)).Replace(ControlChars.Tab, " "c)
                    Dim color As Color = Color.Black, fs As FontStyle = FontStyle.Regular
                    Dim style As QWhale.Syntax.LexStyle = If(colours, mOwner.GetLexStyle(tok.Style), Nothing)
                    If style IsNot Nothing Then
                        If Not style.ForeColor.IsEmpty Then color = style.ForeColor
                        fs = style.FontStyle
                    End If
                    Using f As New Font(font, fs), b As New SolidBrush(color)
                        g.DrawString(chunk, f, b, bounds.Left + numberWidth + mOwner.ColumnOf(s, tok.Start) * cw, y, format)
                    End Using
                Next
                y += lh
                mNextRow += 1
            End While
            g.ResetClip()
            e.HasMorePages = mNextRow < mRows.Count AndAlso Not (somePages AndAlso mPage >= settings.ToPage)
            If Not e.HasMorePages Then mRows = Nothing
        End Sub

        Private Sub DrawBand(ByVal g As Graphics, ByVal band As PageHeaderFooter, ByVal bounds As Rectangle, ByVal y As Single)
            Dim font As Font = If(band.Font, mOwner.Font)
            Using b As New SolidBrush(band.FontColor)
                If Not String.IsNullOrEmpty(band.LeftText) Then g.DrawString(band.LeftText, font, b, bounds.Left, y)
                If Not String.IsNullOrEmpty(band.CenterText) Then
                    Dim w As Single = g.MeasureString(band.CenterText, font).Width
                    g.DrawString(band.CenterText, font, b, bounds.Left + (bounds.Width - w) / 2, y)
                End If
                If Not String.IsNullOrEmpty(band.RightText) Then
                    Dim w As Single = g.MeasureString(band.RightText, font).Width
                    g.DrawString(band.RightText, font, b, bounds.Right - w, y)
                End If
            End Using
        End Sub
    End Class

End Namespace
