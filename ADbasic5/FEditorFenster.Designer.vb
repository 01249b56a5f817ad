<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FEditorFenster
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FEditorFenster))
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.TSLEvent = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.TSLInitialDelay = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.TSLProcess = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel
        Me.TSLPrioritaet = New System.Windows.Forms.ToolStripStatusLabel
        Me.TSSLOptimize = New System.Windows.Forms.ToolStripStatusLabel
        Me.TSLOptimize = New System.Windows.Forms.ToolStripStatusLabel
        Me.SyntaxEdit = New QWhale.Editor.SyntaxEdit(Me.components)
        Me.FSW = New System.IO.FileSystemWatcher
        Me.StatusStrip.SuspendLayout()
        CType(Me.FSW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.TSLEvent, Me.ToolStripStatusLabel3, Me.TSLInitialDelay, Me.ToolStripStatusLabel5, Me.TSLProcess, Me.ToolStripStatusLabel7, Me.TSLPrioritaet, Me.TSSLOptimize, Me.TSLOptimize})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 356)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(777, 22)
        Me.StatusStrip.SizingGrip = False
        Me.StatusStrip.TabIndex = 1
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(45, 17)
        Me.ToolStripStatusLabel1.Text = "  Event:"
        '
        'TSLEvent
        '
        Me.TSLEvent.AutoSize = False
        Me.TSLEvent.BackColor = System.Drawing.SystemColors.Control
        Me.TSLEvent.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.TSLEvent.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.TSLEvent.Name = "TSLEvent"
        Me.TSLEvent.Size = New System.Drawing.Size(50, 17)
        Me.TSLEvent.Text = "-"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(109, 17)
        Me.ToolStripStatusLabel3.Text = "  Initial Processdelay:"
        '
        'TSLInitialDelay
        '
        Me.TSLInitialDelay.AutoSize = False
        Me.TSLInitialDelay.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.TSLInitialDelay.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.TSLInitialDelay.Name = "TSLInitialDelay"
        Me.TSLInitialDelay.Size = New System.Drawing.Size(80, 17)
        Me.TSLInitialDelay.Text = "-"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(31, 17)
        Me.ToolStripStatusLabel5.Text = "  Pr.:"
        '
        'TSLProcess
        '
        Me.TSLProcess.AutoSize = False
        Me.TSLProcess.BackColor = System.Drawing.SystemColors.Control
        Me.TSLProcess.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.TSLProcess.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.TSLProcess.Name = "TSLProcess"
        Me.TSLProcess.Size = New System.Drawing.Size(20, 17)
        Me.TSLProcess.Text = "-"
        '
        'ToolStripStatusLabel7
        '
        Me.ToolStripStatusLabel7.Name = "ToolStripStatusLabel7"
        Me.ToolStripStatusLabel7.Size = New System.Drawing.Size(51, 17)
        Me.ToolStripStatusLabel7.Text = "  Priority:"
        '
        'TSLPrioritaet
        '
        Me.TSLPrioritaet.AutoSize = False
        Me.TSLPrioritaet.BackColor = System.Drawing.SystemColors.Control
        Me.TSLPrioritaet.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.TSLPrioritaet.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.TSLPrioritaet.Name = "TSLPrioritaet"
        Me.TSLPrioritaet.Size = New System.Drawing.Size(40, 17)
        Me.TSLPrioritaet.Text = "-"
        '
        'TSSLOptimize
        '
        Me.TSSLOptimize.Name = "TSSLOptimize"
        Me.TSSLOptimize.Size = New System.Drawing.Size(86, 17)
        Me.TSSLOptimize.Text = "  Optimize Level:"
        '
        'TSLOptimize
        '
        Me.TSLOptimize.AutoSize = False
        Me.TSLOptimize.BackColor = System.Drawing.SystemColors.Control
        Me.TSLOptimize.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.TSLOptimize.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.TSLOptimize.Name = "TSLOptimize"
        Me.TSLOptimize.Size = New System.Drawing.Size(40, 17)
        Me.TSLOptimize.Text = "-"
        '
        'SyntaxEdit
        '
        Me.SyntaxEdit.AutoCorrection = True
        Me.SyntaxEdit.BackColor = System.Drawing.SystemColors.Window
        Me.SyntaxEdit.BorderStyle = QWhale.Common.EditBorderStyle.FixedSingle
        Me.SyntaxEdit.Braces.BracesOptions = QWhale.Editor.BracesOptions.HighLight
        Me.SyntaxEdit.Braces.ForeColor = System.Drawing.Color.Maroon
        Me.SyntaxEdit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.SyntaxEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SyntaxEdit.DrawColumnsIndent = True
        Me.SyntaxEdit.Font = New System.Drawing.Font("Courier New", 10.0!)
        Me.SyntaxEdit.Gutter.LineNumbersLeftIndent = 18
        Me.SyntaxEdit.Gutter.LineNumbersRightIndent = 3
        Me.SyntaxEdit.Gutter.Options = CType(((QWhale.Editor.GutterOptions.ShowNumbers Or QWhale.Editor.GutterOptions.ShowMargin) _
            Or QWhale.Editor.GutterOptions.ShowGutter), QWhale.Editor.GutterOptions)
        Me.SyntaxEdit.Gutter.Width = 45
        Me.SyntaxEdit.Location = New System.Drawing.Point(0, 0)
        Me.SyntaxEdit.Name = "SyntaxEdit"
        Me.SyntaxEdit.Outlining.AllowOutlining = True
        Me.SyntaxEdit.Printing.AllowedOptions = QWhale.Editor.PrintOptions.All
        Me.SyntaxEdit.Scroll.Options = CType((QWhale.Editor.ScrollingOptions.DragDrop Or QWhale.Editor.ScrollingOptions.Auto), QWhale.Editor.ScrollingOptions)
        Me.SyntaxEdit.Selection.InActiveBackColor = System.Drawing.SystemColors.Highlight
        Me.SyntaxEdit.Selection.InActiveForeColor = System.Drawing.SystemColors.HighlightText
        Me.SyntaxEdit.Size = New System.Drawing.Size(777, 356)
        Me.SyntaxEdit.TabIndex = 0
        Me.SyntaxEdit.Text = ""
        Me.SyntaxEdit.UseDefaultMenu = False
        '
        'FSW
        '
        Me.FSW.EnableRaisingEvents = True
        Me.FSW.NotifyFilter = System.IO.NotifyFilters.LastWrite
        Me.FSW.SynchronizingObject = Me
        '
        'FEditorFenster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(777, 378)
        Me.Controls.Add(Me.SyntaxEdit)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FEditorFenster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FClient"
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        CType(Me.FSW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SyntaxEdit As QWhale.Editor.SyntaxEdit
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSLEvent As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSLInitialDelay As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSLProcess As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSLPrioritaet As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSSLOptimize As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSLOptimize As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents FSW As System.IO.FileSystemWatcher
End Class
