<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCOutputFenster
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCOutputFenster))
        Me.LV = New System.Windows.Forms.ListView
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenuInfo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MICopy = New System.Windows.Forms.ToolStripMenuItem
        Me.MICopyAll = New System.Windows.Forms.ToolStripMenuItem
        Me.IL = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'LV
        '
        Me.LV.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader5, Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.LV.ContextMenuStrip = Me.ContextMenuInfo
        Me.LV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LV.FullRowSelect = True
        Me.LV.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.LV.HideSelection = False
        Me.LV.Location = New System.Drawing.Point(0, 0)
        Me.LV.MultiSelect = False
        Me.LV.Name = "LV"
        Me.LV.ShowItemToolTips = True
        Me.LV.Size = New System.Drawing.Size(379, 124)
        Me.LV.SmallImageList = Me.IL
        Me.LV.TabIndex = 5
        Me.LV.UseCompatibleStateImageBehavior = False
        Me.LV.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Description"
        Me.ColumnHeader2.Width = 400
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Line"
        Me.ColumnHeader5.Width = 150
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Path"
        Me.ColumnHeader1.Width = 100
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "File"
        Me.ColumnHeader3.Width = 150
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Line no."
        '
        'ContextMenuInfo
        '
        Me.ContextMenuInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MICopy, Me.MICopyAll})
        Me.ContextMenuInfo.Name = "ContextMenuInfo"
        Me.ContextMenuInfo.Size = New System.Drawing.Size(125, 48)
        '
        'MICopy
        '
        Me.MICopy.Name = "MICopy"
        Me.MICopy.Size = New System.Drawing.Size(124, 22)
        Me.MICopy.Text = "&Copy"
        '
        'MICopyAll
        '
        Me.MICopyAll.Name = "MICopyAll"
        Me.MICopyAll.Size = New System.Drawing.Size(124, 22)
        Me.MICopyAll.Text = "Copy &All"
        '
        'IL
        '
        Me.IL.ImageStream = CType(resources.GetObject("IL.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL.TransparentColor = System.Drawing.Color.Fuchsia
        Me.IL.Images.SetKeyName(0, "Error.bmp")
        Me.IL.Images.SetKeyName(1, "warning.bmp")
        '
        'UCOutputFenster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LV)
        Me.Name = "UCOutputFenster"
        Me.Size = New System.Drawing.Size(379, 124)
        Me.ContextMenuInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LV As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents IL As System.Windows.Forms.ImageList
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ContextMenuInfo As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MICopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MICopyAll As System.Windows.Forms.ToolStripMenuItem
End Class
