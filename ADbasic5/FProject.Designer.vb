<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FProject
    Inherits FrmMuster

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.components = New System.ComponentModel.Container()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ADwina.Bas")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Regler.bas")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Global.inc")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Test", New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3})
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("BAS-Files", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("INC-Files", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup3 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("LIB-Files", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Regler.bas", "c:\ADwin"}, 2)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Messprogramm.inc", "c:\Adwin"}, 2)
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Counter.bas", "c:\ADwin"}, 2)
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Fuktionen.lib", "c:\Adwin"}, 2)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FProject))
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.ListView = New System.Windows.Forms.ListView
        Me.CHDatei = New System.Windows.Forms.ColumnHeader
        Me.CHPfad = New System.Windows.Forms.ColumnHeader
        Me.ContextMenuProject = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddOpenFilesToProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.SaveAllFilesOfProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RemoveFromProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageListProjekt = New System.Windows.Forms.ImageList(Me.components)
        Me.PanMain.SuspendLayout()
        Me.PanClient.SuspendLayout()
        Me.ContextMenuProject.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanMain
        '
        Me.PanMain.Size = New System.Drawing.Size(255, 290)
        '
        'PanClient
        '
        Me.PanClient.Controls.Add(Me.ListView)
        Me.PanClient.Size = New System.Drawing.Size(255, 265)
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.LineColor = System.Drawing.Color.Empty
        Me.TreeView1.Location = New System.Drawing.Point(0, 25)
        Me.TreeView1.Name = "TreeView1"
        TreeNode1.Name = "Knoten2"
        TreeNode1.Text = "ADwina.Bas"
        TreeNode2.Name = "Knoten3"
        TreeNode2.Text = "Regler.bas"
        TreeNode3.Name = "Knoten4"
        TreeNode3.Text = "Global.inc"
        TreeNode4.Name = "Test"
        TreeNode4.Text = "Test"
        Me.TreeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode4})
        Me.TreeView1.Size = New System.Drawing.Size(206, 226)
        Me.TreeView1.TabIndex = 1
        '
        'ListView
        '
        Me.ListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHDatei, Me.CHPfad})
        Me.ListView.ContextMenuStrip = Me.ContextMenuProject
        Me.ListView.Dock = System.Windows.Forms.DockStyle.Fill
        ListViewGroup1.Header = "BAS-Files"
        ListViewGroup1.Name = "ListViewGroupBAS"
        ListViewGroup2.Header = "INC-Files"
        ListViewGroup2.Name = "ListViewGroupINC"
        ListViewGroup3.Header = "LIB-Files"
        ListViewGroup3.Name = "ListViewGroupLIB"
        Me.ListView.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2, ListViewGroup3})
        Me.ListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView.HideSelection = False
        Me.ListView.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4})
        Me.ListView.LargeImageList = Me.ImageListProjekt
        Me.ListView.Location = New System.Drawing.Point(0, 0)
        Me.ListView.Name = "ListView"
        Me.ListView.Size = New System.Drawing.Size(255, 265)
        Me.ListView.SmallImageList = Me.ImageListProjekt
        Me.ListView.TabIndex = 0
        Me.ListView.UseCompatibleStateImageBehavior = False
        Me.ListView.View = System.Windows.Forms.View.Details
        '
        'CHDatei
        '
        Me.CHDatei.Text = "Filename"
        Me.CHDatei.Width = 130
        '
        'CHPfad
        '
        Me.CHPfad.Text = "Directory"
        Me.CHPfad.Width = 100
        '
        'ContextMenuProject
        '
        Me.ContextMenuProject.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddOpenFilesToProjectToolStripMenuItem, Me.ToolStripSeparator1, Me.SaveAllFilesOfProjectToolStripMenuItem, Me.ToolStripSeparator2, Me.OpenToolStripMenuItem, Me.RemoveFromProjectToolStripMenuItem})
        Me.ContextMenuProject.Name = "ContextMenuProject"
        Me.ContextMenuProject.Size = New System.Drawing.Size(208, 104)
        '
        'AddOpenFilesToProjectToolStripMenuItem
        '
        Me.AddOpenFilesToProjectToolStripMenuItem.Name = "AddOpenFilesToProjectToolStripMenuItem"
        Me.AddOpenFilesToProjectToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.AddOpenFilesToProjectToolStripMenuItem.Text = "Add Open Files to Project"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(204, 6)
        '
        'SaveAllFilesOfProjectToolStripMenuItem
        '
        Me.SaveAllFilesOfProjectToolStripMenuItem.Name = "SaveAllFilesOfProjectToolStripMenuItem"
        Me.SaveAllFilesOfProjectToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.SaveAllFilesOfProjectToolStripMenuItem.Text = "Save All Files of Project"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(204, 6)
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'RemoveFromProjectToolStripMenuItem
        '
        Me.RemoveFromProjectToolStripMenuItem.Name = "RemoveFromProjectToolStripMenuItem"
        Me.RemoveFromProjectToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.RemoveFromProjectToolStripMenuItem.Text = "Remove from Project"
        '
        'ImageListProjekt
        '
        Me.ImageListProjekt.ImageStream = CType(resources.GetObject("ImageListProjekt.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListProjekt.TransparentColor = System.Drawing.Color.Teal
        Me.ImageListProjekt.Images.SetKeyName(0, "DokumentADBasic.bmp")
        Me.ImageListProjekt.Images.SetKeyName(1, "DokumentInclude.bmp")
        Me.ImageListProjekt.Images.SetKeyName(2, "Dokument.bmp")
        '
        'FProject
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(255, 290)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FProject"
        Me.Text = "Project"
        Me.Controls.SetChildIndex(Me.PanMain, 0)
        Me.PanMain.ResumeLayout(False)
        Me.PanMain.PerformLayout()
        Me.PanClient.ResumeLayout(False)
        Me.ContextMenuProject.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents CHDatei As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHPfad As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageListProjekt As System.Windows.Forms.ImageList
    Friend WithEvents AddOpenFilesToProjectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveAllFilesOfProjectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveFromProjectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ContextMenuProject As System.Windows.Forms.ContextMenuStrip
    Protected WithEvents ListView As System.Windows.Forms.ListView

End Class
