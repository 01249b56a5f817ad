<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCDebugFenster
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblHeader = New System.Windows.Forms.Label
        Me.LBDebug = New System.Windows.Forms.ListBox
        Me.ImageListOutput = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'lblHeader
        '
        Me.lblHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHeader.ForeColor = System.Drawing.Color.Red
        Me.lblHeader.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHeader.ImageIndex = 0
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(379, 15)
        Me.lblHeader.TabIndex = 3
        Me.lblHeader.Text = "  Debug Errors"
        '
        'LBDebug
        '
        Me.LBDebug.BackColor = System.Drawing.SystemColors.Window
        Me.LBDebug.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LBDebug.ForeColor = System.Drawing.Color.Black
        Me.LBDebug.FormattingEnabled = True
        Me.LBDebug.IntegralHeight = False
        Me.LBDebug.Location = New System.Drawing.Point(0, 15)
        Me.LBDebug.Name = "LBDebug"
        Me.LBDebug.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.LBDebug.Size = New System.Drawing.Size(379, 135)
        Me.LBDebug.TabIndex = 4
        '
        'ImageListOutput
        '
        Me.ImageListOutput.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageListOutput.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListOutput.TransparentColor = System.Drawing.Color.Transparent
        '
        'UCDebugFenster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LBDebug)
        Me.Controls.Add(Me.lblHeader)
        Me.Name = "UCDebugFenster"
        Me.Size = New System.Drawing.Size(379, 150)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents LBDebug As System.Windows.Forms.ListBox
    Friend WithEvents ImageListOutput As System.Windows.Forms.ImageList

End Class
