<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRegister
    Inherits ADbasic5.FrmMuster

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRegister))
        Me.TBD = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TBPC = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TBTimer = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TBC = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TBB = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TBA = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TBI4 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TBI3 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TBI2 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TBI1 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.TBE2 = New System.Windows.Forms.TextBox
        Me.TBE1 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.PanMain.SuspendLayout()
        Me.PanClient.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanMain
        '
        Me.PanMain.Size = New System.Drawing.Size(288, 297)
        '
        'PanClient
        '
        Me.PanClient.AutoScroll = True
        Me.PanClient.Controls.Add(Me.Label14)
        Me.PanClient.Controls.Add(Me.Label15)
        Me.PanClient.Controls.Add(Me.TBE2)
        Me.PanClient.Controls.Add(Me.TBE1)
        Me.PanClient.Controls.Add(Me.Label13)
        Me.PanClient.Controls.Add(Me.Label12)
        Me.PanClient.Controls.Add(Me.Label11)
        Me.PanClient.Controls.Add(Me.Label7)
        Me.PanClient.Controls.Add(Me.TBI4)
        Me.PanClient.Controls.Add(Me.Label8)
        Me.PanClient.Controls.Add(Me.TBI3)
        Me.PanClient.Controls.Add(Me.Label9)
        Me.PanClient.Controls.Add(Me.TBI2)
        Me.PanClient.Controls.Add(Me.Label10)
        Me.PanClient.Controls.Add(Me.TBI1)
        Me.PanClient.Controls.Add(Me.Label6)
        Me.PanClient.Controls.Add(Me.TBA)
        Me.PanClient.Controls.Add(Me.Label5)
        Me.PanClient.Controls.Add(Me.TBB)
        Me.PanClient.Controls.Add(Me.Label4)
        Me.PanClient.Controls.Add(Me.TBC)
        Me.PanClient.Controls.Add(Me.Label3)
        Me.PanClient.Controls.Add(Me.TBTimer)
        Me.PanClient.Controls.Add(Me.Label2)
        Me.PanClient.Controls.Add(Me.TBPC)
        Me.PanClient.Controls.Add(Me.Label1)
        Me.PanClient.Controls.Add(Me.TBD)
        Me.PanClient.Size = New System.Drawing.Size(288, 272)
        '
        'TBD
        '
        Me.TBD.BackColor = System.Drawing.SystemColors.Window
        Me.TBD.Location = New System.Drawing.Point(27, 3)
        Me.TBD.Name = "TBD"
        Me.TBD.ReadOnly = True
        Me.TBD.Size = New System.Drawing.Size(72, 20)
        Me.TBD.TabIndex = 0
        Me.TBD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(18, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "D:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(105, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "PC:"
        '
        'TBPC
        '
        Me.TBPC.BackColor = System.Drawing.SystemColors.Window
        Me.TBPC.Location = New System.Drawing.Point(142, 3)
        Me.TBPC.Name = "TBPC"
        Me.TBPC.ReadOnly = True
        Me.TBPC.Size = New System.Drawing.Size(72, 20)
        Me.TBPC.TabIndex = 2
        Me.TBPC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(105, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Timer:"
        '
        'TBTimer
        '
        Me.TBTimer.BackColor = System.Drawing.SystemColors.Window
        Me.TBTimer.Location = New System.Drawing.Point(142, 29)
        Me.TBTimer.Name = "TBTimer"
        Me.TBTimer.ReadOnly = True
        Me.TBTimer.Size = New System.Drawing.Size(72, 20)
        Me.TBTimer.TabIndex = 4
        Me.TBTimer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "C:"
        '
        'TBC
        '
        Me.TBC.BackColor = System.Drawing.SystemColors.Window
        Me.TBC.Location = New System.Drawing.Point(27, 29)
        Me.TBC.Name = "TBC"
        Me.TBC.ReadOnly = True
        Me.TBC.Size = New System.Drawing.Size(72, 20)
        Me.TBC.TabIndex = 6
        Me.TBC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 58)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "B:"
        '
        'TBB
        '
        Me.TBB.BackColor = System.Drawing.SystemColors.Window
        Me.TBB.Location = New System.Drawing.Point(27, 55)
        Me.TBB.Name = "TBB"
        Me.TBB.ReadOnly = True
        Me.TBB.Size = New System.Drawing.Size(72, 20)
        Me.TBB.TabIndex = 8
        Me.TBB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 84)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "A:"
        '
        'TBA
        '
        Me.TBA.BackColor = System.Drawing.SystemColors.Window
        Me.TBA.Location = New System.Drawing.Point(27, 81)
        Me.TBA.Name = "TBA"
        Me.TBA.ReadOnly = True
        Me.TBA.Size = New System.Drawing.Size(72, 20)
        Me.TBA.TabIndex = 10
        Me.TBA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 223)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(16, 13)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "4:"
        '
        'TBI4
        '
        Me.TBI4.BackColor = System.Drawing.SystemColors.Window
        Me.TBI4.Location = New System.Drawing.Point(27, 220)
        Me.TBI4.Name = "TBI4"
        Me.TBI4.ReadOnly = True
        Me.TBI4.Size = New System.Drawing.Size(72, 20)
        Me.TBI4.TabIndex = 18
        Me.TBI4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 197)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(16, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "3:"
        '
        'TBI3
        '
        Me.TBI3.BackColor = System.Drawing.SystemColors.Window
        Me.TBI3.Location = New System.Drawing.Point(27, 194)
        Me.TBI3.Name = "TBI3"
        Me.TBI3.ReadOnly = True
        Me.TBI3.Size = New System.Drawing.Size(72, 20)
        Me.TBI3.TabIndex = 16
        Me.TBI3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 171)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(16, 13)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "2:"
        '
        'TBI2
        '
        Me.TBI2.BackColor = System.Drawing.SystemColors.Window
        Me.TBI2.Location = New System.Drawing.Point(27, 168)
        Me.TBI2.Name = "TBI2"
        Me.TBI2.ReadOnly = True
        Me.TBI2.Size = New System.Drawing.Size(72, 20)
        Me.TBI2.TabIndex = 14
        Me.TBI2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 145)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(16, 13)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "1:"
        '
        'TBI1
        '
        Me.TBI1.BackColor = System.Drawing.SystemColors.Window
        Me.TBI1.Location = New System.Drawing.Point(27, 142)
        Me.TBI1.Name = "TBI1"
        Me.TBI1.ReadOnly = True
        Me.TBI1.Size = New System.Drawing.Size(72, 20)
        Me.TBI1.TabIndex = 12
        Me.TBI1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 107)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Indexregister:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(32, 126)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 13)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "Internal:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(147, 126)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(48, 13)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "External:"
        '
        'TBE2
        '
        Me.TBE2.BackColor = System.Drawing.SystemColors.Window
        Me.TBE2.Location = New System.Drawing.Point(142, 168)
        Me.TBE2.Name = "TBE2"
        Me.TBE2.ReadOnly = True
        Me.TBE2.Size = New System.Drawing.Size(72, 20)
        Me.TBE2.TabIndex = 25
        Me.TBE2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TBE1
        '
        Me.TBE1.BackColor = System.Drawing.SystemColors.Window
        Me.TBE1.Location = New System.Drawing.Point(142, 142)
        Me.TBE1.Name = "TBE1"
        Me.TBE1.ReadOnly = True
        Me.TBE1.Size = New System.Drawing.Size(72, 20)
        Me.TBE1.TabIndex = 23
        Me.TBE1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(120, 171)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(16, 13)
        Me.Label14.TabIndex = 27
        Me.Label14.Text = "2:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(120, 145)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(16, 13)
        Me.Label15.TabIndex = 26
        Me.Label15.Text = "1:"
        '
        'FRegister
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(288, 297)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRegister"
        Me.Text = "Registers"
        Me.PanMain.ResumeLayout(False)
        Me.PanMain.PerformLayout()
        Me.PanClient.ResumeLayout(False)
        Me.PanClient.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TBE2 As System.Windows.Forms.TextBox
    Friend WithEvents TBE1 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TBI4 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TBI3 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TBI2 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TBI1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TBA As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TBB As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TBC As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TBTimer As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TBPC As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TBD As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
End Class
