<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FLibOptions
    Inherits ADbasic5.FMuster

    'Form overrides dispose to clean up the component list.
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
        Me.BAbbruch = New System.Windows.Forms.Button
        Me.BOK = New System.Windows.Forms.Button
        Me.GBOptimize = New System.Windows.Forms.GroupBox
        Me.POptimizeLevel = New System.Windows.Forms.Panel
        Me.CBOptimizeLevel = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.RBOptimizeNo = New System.Windows.Forms.RadioButton
        Me.RBOptimizeYes = New System.Windows.Forms.RadioButton
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.GBOptimize.SuspendLayout()
        Me.POptimizeLevel.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'BAbbruch
        '
        Me.BAbbruch.CausesValidation = False
        Me.BAbbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BAbbruch.Location = New System.Drawing.Point(183, 89)
        Me.BAbbruch.Name = "BAbbruch"
        Me.BAbbruch.Size = New System.Drawing.Size(75, 23)
        Me.BAbbruch.TabIndex = 10
        Me.BAbbruch.Text = "&Cancel"
        Me.BAbbruch.UseVisualStyleBackColor = True
        '
        'BOK
        '
        Me.BOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BOK.Location = New System.Drawing.Point(102, 89)
        Me.BOK.Name = "BOK"
        Me.BOK.Size = New System.Drawing.Size(75, 23)
        Me.BOK.TabIndex = 9
        Me.BOK.Text = "&OK"
        Me.BOK.UseVisualStyleBackColor = True
        '
        'GBOptimize
        '
        Me.GBOptimize.Controls.Add(Me.POptimizeLevel)
        Me.GBOptimize.Controls.Add(Me.RBOptimizeNo)
        Me.GBOptimize.Controls.Add(Me.RBOptimizeYes)
        Me.GBOptimize.Location = New System.Drawing.Point(11, 11)
        Me.GBOptimize.Name = "GBOptimize"
        Me.GBOptimize.Size = New System.Drawing.Size(247, 72)
        Me.GBOptimize.TabIndex = 2
        Me.GBOptimize.TabStop = False
        Me.GBOptimize.Text = "Optimize"
        '
        'POptimizeLevel
        '
        Me.POptimizeLevel.Controls.Add(Me.CBOptimizeLevel)
        Me.POptimizeLevel.Controls.Add(Me.Label2)
        Me.POptimizeLevel.Location = New System.Drawing.Point(75, 19)
        Me.POptimizeLevel.Name = "POptimizeLevel"
        Me.POptimizeLevel.Size = New System.Drawing.Size(164, 47)
        Me.POptimizeLevel.TabIndex = 3
        '
        'CBOptimizeLevel
        '
        Me.CBOptimizeLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBOptimizeLevel.FormattingEnabled = True
        Me.CBOptimizeLevel.Items.AddRange(New Object() {"1", "2"})
        Me.CBOptimizeLevel.Location = New System.Drawing.Point(60, 19)
        Me.CBOptimizeLevel.Name = "CBOptimizeLevel"
        Me.CBOptimizeLevel.Size = New System.Drawing.Size(93, 21)
        Me.CBOptimizeLevel.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Level"
        '
        'RBOptimizeNo
        '
        Me.RBOptimizeNo.AutoSize = True
        Me.RBOptimizeNo.Checked = True
        Me.RBOptimizeNo.Location = New System.Drawing.Point(9, 19)
        Me.RBOptimizeNo.Name = "RBOptimizeNo"
        Me.RBOptimizeNo.Size = New System.Drawing.Size(39, 17)
        Me.RBOptimizeNo.TabIndex = 0
        Me.RBOptimizeNo.TabStop = True
        Me.RBOptimizeNo.Text = "No"
        Me.RBOptimizeNo.UseVisualStyleBackColor = False
        '
        'RBOptimizeYes
        '
        Me.RBOptimizeYes.AutoSize = True
        Me.RBOptimizeYes.Location = New System.Drawing.Point(9, 42)
        Me.RBOptimizeYes.Name = "RBOptimizeYes"
        Me.RBOptimizeYes.Size = New System.Drawing.Size(43, 17)
        Me.RBOptimizeYes.TabIndex = 1
        Me.RBOptimizeYes.Text = "Yes"
        Me.RBOptimizeYes.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 5
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.RadioButton1, 0, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(200, 100)
        Me.TableLayoutPanel5.TabIndex = 0
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(3, 3)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "1"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(163, 26)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(34, 17)
        Me.RadioButton2.TabIndex = 9
        Me.RadioButton2.Text = "10"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'FLibOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(269, 123)
        Me.Controls.Add(Me.BAbbruch)
        Me.Controls.Add(Me.BOK)
        Me.Controls.Add(Me.GBOptimize)
        Me.Name = "FLibOptions"
        Me.Text = "Lib Options"
        Me.GBOptimize.ResumeLayout(False)
        Me.GBOptimize.PerformLayout()
        Me.POptimizeLevel.ResumeLayout(False)
        Me.POptimizeLevel.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BAbbruch As System.Windows.Forms.Button
    Friend WithEvents BOK As System.Windows.Forms.Button
    Friend WithEvents GBOptimize As System.Windows.Forms.GroupBox
    Friend WithEvents RBOptimizeYes As System.Windows.Forms.RadioButton
    Friend WithEvents CBOptimizeLevel As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RBOptimizeNo As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents POptimizeLevel As System.Windows.Forms.Panel
End Class
