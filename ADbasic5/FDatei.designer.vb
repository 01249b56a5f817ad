<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FDatei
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
        Me.BOpen = New System.Windows.Forms.Button
        Me.BOpenWith = New System.Windows.Forms.Button
        Me.BCancel = New System.Windows.Forms.Button
        Me.LText = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'BOpen
        '
        Me.BOpen.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BOpen.Location = New System.Drawing.Point(12, 66)
        Me.BOpen.Name = "BOpen"
        Me.BOpen.Size = New System.Drawing.Size(75, 23)
        Me.BOpen.TabIndex = 0
        Me.BOpen.Text = "&Open"
        Me.BOpen.UseVisualStyleBackColor = True
        '
        'BOpenWith
        '
        Me.BOpenWith.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BOpenWith.Location = New System.Drawing.Point(93, 66)
        Me.BOpenWith.Name = "BOpenWith"
        Me.BOpenWith.Size = New System.Drawing.Size(133, 23)
        Me.BOpenWith.TabIndex = 1
        Me.BOpenWith.Text = "Open &with TiCoBasic"
        Me.BOpenWith.UseVisualStyleBackColor = True
        '
        'BCancel
        '
        Me.BCancel.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BCancel.Location = New System.Drawing.Point(232, 66)
        Me.BCancel.Name = "BCancel"
        Me.BCancel.Size = New System.Drawing.Size(75, 23)
        Me.BCancel.TabIndex = 2
        Me.BCancel.Text = "&Cancel"
        Me.BCancel.UseVisualStyleBackColor = True
        '
        'LText
        '
        Me.LText.AutoEllipsis = True
        Me.LText.Location = New System.Drawing.Point(12, 9)
        Me.LText.Name = "LText"
        Me.LText.Size = New System.Drawing.Size(295, 54)
        Me.LText.TabIndex = 3
        Me.LText.Text = "The file is an TiCoBasic file. What do you want to do ?"
        Me.LText.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FDatei
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(315, 98)
        Me.Controls.Add(Me.LText)
        Me.Controls.Add(Me.BCancel)
        Me.Controls.Add(Me.BOpenWith)
        Me.Controls.Add(Me.BOpen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FDatei"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TiCoBasic"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BOpen As System.Windows.Forms.Button
    Friend WithEvents BOpenWith As System.Windows.Forms.Button
    Friend WithEvents BCancel As System.Windows.Forms.Button
    Friend WithEvents LText As System.Windows.Forms.Label
End Class
