<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCProcess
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabelNr = New System.Windows.Forms.ToolStripLabel
        Me.ToolSTripRunIcon = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripLeerIcon = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripButtonStart = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonStop = New System.Windows.Forms.ToolStripButton
        Me.tstbDelay = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ToolStrip1.CanOverflow = False
        Me.ToolStrip1.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabelNr, Me.ToolSTripRunIcon, Me.ToolStripLeerIcon, Me.ToolStripLabel2, Me.ToolStripButtonStart, Me.ToolStripButtonStop, Me.tstbDelay})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.MinimumSize = New System.Drawing.Size(220, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(256, 44)
        Me.ToolStrip1.TabIndex = 5
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabelNr
        '
        Me.ToolStripLabelNr.AutoSize = False
        Me.ToolStripLabelNr.Name = "ToolStripLabelNr"
        Me.ToolStripLabelNr.Size = New System.Drawing.Size(25, 22)
        Me.ToolStripLabelNr.Text = "1:"
        '
        'ToolSTripRunIcon
        '
        Me.ToolSTripRunIcon.AutoSize = False
        Me.ToolSTripRunIcon.Image = My.Resources.Resources.Run2
        Me.ToolSTripRunIcon.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolSTripRunIcon.Name = "ToolSTripRunIcon"
        Me.ToolSTripRunIcon.Size = New System.Drawing.Size(16, 16)
        Me.ToolSTripRunIcon.Visible = False
        '
        'ToolStripLeerIcon
        '
        Me.ToolStripLeerIcon.AutoSize = False
        Me.ToolStripLeerIcon.Image = My.Resources.Resources.Leer
        Me.ToolStripLeerIcon.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripLeerIcon.Name = "ToolStripLeerIcon"
        Me.ToolStripLeerIcon.Size = New System.Drawing.Size(16, 16)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.AutoSize = False
        Me.ToolStripLabel2.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(60, 22)
        Me.ToolStripLabel2.Text = "---"
        '
        'ToolStripButtonStart
        '
        Me.ToolStripButtonStart.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonStart.Image = My.Resources.Resources.Play5
        Me.ToolStripButtonStart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonStart.Name = "ToolStripButtonStart"
        Me.ToolStripButtonStart.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripButtonStart.Size = New System.Drawing.Size(23, 20)
        Me.ToolStripButtonStart.Text = "ToolStripButton1"
        Me.ToolStripButtonStart.ToolTipText = "Start Process"
        '
        'ToolStripButtonStop
        '
        Me.ToolStripButtonStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonStop.Image = My.Resources.Resources.Stop3
        Me.ToolStripButtonStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonStop.Name = "ToolStripButtonStop"
        Me.ToolStripButtonStop.Size = New System.Drawing.Size(23, 20)
        Me.ToolStripButtonStop.Text = "ToolStripButton2"
        Me.ToolStripButtonStop.ToolTipText = "Stop Process"
        '
        'tstbDelay
        '
        Me.tstbDelay.AutoSize = False
        Me.tstbDelay.Name = "tstbDelay"
        Me.tstbDelay.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.tstbDelay.Size = New System.Drawing.Size(85, 21)
        '
        'UCProcess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "UCProcess"
        Me.Size = New System.Drawing.Size(256, 25)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonStart As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabelNr As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tstbDelay As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolSTripRunIcon As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLeerIcon As System.Windows.Forms.ToolStripLabel

End Class
