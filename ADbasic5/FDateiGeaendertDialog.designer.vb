<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FDateiGeaendertDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FDateiGeaendertDialog))
        Me.LText = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.BLaden = New System.Windows.Forms.Button
        Me.BAbbruch = New System.Windows.Forms.Button
        Me.BSpeichern = New System.Windows.Forms.Button
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LText
        '
        Me.LText.AutoSize = True
        Me.LText.Location = New System.Drawing.Point(60, 12)
        Me.LText.Name = "LText"
        Me.LText.Size = New System.Drawing.Size(39, 13)
        Me.LText.TabIndex = 0
        Me.LText.Text = "Label2"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'BLaden
        '
        Me.BLaden.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BLaden.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BLaden.Location = New System.Drawing.Point(276, 109)
        Me.BLaden.Name = "BLaden"
        Me.BLaden.Size = New System.Drawing.Size(134, 23)
        Me.BLaden.TabIndex = 2
        Me.BLaden.Text = "&No, load from disk"
        '
        'BAbbruch
        '
        Me.BAbbruch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BAbbruch.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BAbbruch.Location = New System.Drawing.Point(416, 109)
        Me.BAbbruch.Name = "BAbbruch"
        Me.BAbbruch.Size = New System.Drawing.Size(75, 23)
        Me.BAbbruch.TabIndex = 3
        Me.BAbbruch.Text = "&Cancel"
        '
        'BSpeichern
        '
        Me.BSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BSpeichern.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BSpeichern.Location = New System.Drawing.Point(136, 109)
        Me.BSpeichern.Name = "BSpeichern"
        Me.BSpeichern.Size = New System.Drawing.Size(134, 23)
        Me.BSpeichern.TabIndex = 1
        Me.BSpeichern.Text = "&Yes, save this version"
        '
        'FDateiGeaendertDialog
        '
        Me.AcceptButton = Me.BSpeichern
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.CancelButton = Me.BAbbruch
        Me.ClientSize = New System.Drawing.Size(503, 144)
        Me.Controls.Add(Me.BSpeichern)
        Me.Controls.Add(Me.BLaden)
        Me.Controls.Add(Me.BAbbruch)
        Me.Controls.Add(Me.LText)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FDateiGeaendertDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ADbasic"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LText As System.Windows.Forms.Label
    Friend WithEvents BLaden As System.Windows.Forms.Button
    Friend WithEvents BAbbruch As System.Windows.Forms.Button
    Friend WithEvents BSpeichern As System.Windows.Forms.Button
End Class
