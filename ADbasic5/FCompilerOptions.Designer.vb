<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FCompilerOptions
    Inherits FMuster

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
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ComboBoxSystem = New System.Windows.Forms.ComboBox
        Me.ComboBoxProcessor = New System.Windows.Forms.ComboBox
        Me.CheckBoxRemember = New System.Windows.Forms.CheckBox
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.DreiDLinie1 = New ADbasic5.DreiDLinie
        Me.DreiDLinie2 = New ADbasic5.DreiDLinie
        Me.DeviceBox1 = New ADbasic5.DeviceBox
        Me.ComboBoxModul = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.CheckBoxDoNotUse = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "System:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "ADwin CPU:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Device No.:"
        '
        'ComboBoxSystem
        '
        Me.ComboBoxSystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSystem.FormattingEnabled = True
        Me.ComboBoxSystem.Location = New System.Drawing.Point(111, 5)
        Me.ComboBoxSystem.Name = "ComboBoxSystem"
        Me.ComboBoxSystem.Size = New System.Drawing.Size(120, 21)
        Me.ComboBoxSystem.TabIndex = 1
        '
        'ComboBoxProcessor
        '
        Me.ComboBoxProcessor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxProcessor.FormattingEnabled = True
        Me.ComboBoxProcessor.Items.AddRange(New Object() {"T2", "T4", "T5", "T8", "T9", "T10", "T11"})
        Me.ComboBoxProcessor.Location = New System.Drawing.Point(111, 32)
        Me.ComboBoxProcessor.Name = "ComboBoxProcessor"
        Me.ComboBoxProcessor.Size = New System.Drawing.Size(120, 21)
        Me.ComboBoxProcessor.TabIndex = 3
        '
        'CheckBoxRemember
        '
        Me.CheckBoxRemember.AutoSize = True
        Me.CheckBoxRemember.Location = New System.Drawing.Point(14, 156)
        Me.CheckBoxRemember.Name = "CheckBoxRemember"
        Me.CheckBoxRemember.Size = New System.Drawing.Size(134, 17)
        Me.CheckBoxRemember.TabIndex = 11
        Me.CheckBoxRemember.Text = "Remember Device No."
        Me.CheckBoxRemember.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Location = New System.Drawing.Point(73, 200)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 12
        Me.ButtonOK.Text = "&OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(156, 200)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 13
        Me.ButtonCancel.Text = "&Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'DreiDLinie1
        '
        Me.DreiDLinie1.Location = New System.Drawing.Point(12, 135)
        Me.DreiDLinie1.Name = "DreiDLinie1"
        Me.DreiDLinie1.Size = New System.Drawing.Size(219, 15)
        Me.DreiDLinie1.TabIndex = 14
        Me.DreiDLinie1.Text = "DreiDLinie1"
        '
        'DreiDLinie2
        '
        Me.DreiDLinie2.Location = New System.Drawing.Point(11, 179)
        Me.DreiDLinie2.Name = "DreiDLinie2"
        Me.DreiDLinie2.Size = New System.Drawing.Size(220, 15)
        Me.DreiDLinie2.TabIndex = 15
        Me.DreiDLinie2.Text = "DreiDLinie2"
        '
        'DeviceBox1
        '
        Me.DeviceBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.DeviceBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DeviceBox1.FormattingEnabled = True
        Me.DeviceBox1.ItemHeight = 18
        Me.DeviceBox1.Location = New System.Drawing.Point(110, 59)
        Me.DeviceBox1.Name = "DeviceBox1"
        Me.DeviceBox1.Size = New System.Drawing.Size(89, 24)
        Me.DeviceBox1.TabIndex = 7
        '
        'ComboBoxModul
        '
        Me.ComboBoxModul.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxModul.FormattingEnabled = True
        Me.ComboBoxModul.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15"})
        Me.ComboBoxModul.Location = New System.Drawing.Point(110, 89)
        Me.ComboBoxModul.Name = "ComboBoxModul"
        Me.ComboBoxModul.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxModul.TabIndex = 17
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Module Address:"
        '
        'CheckBoxDoNotUse
        '
        Me.CheckBoxDoNotUse.AutoSize = True
        Me.CheckBoxDoNotUse.Location = New System.Drawing.Point(14, 116)
        Me.CheckBoxDoNotUse.Name = "CheckBoxDoNotUse"
        Me.CheckBoxDoNotUse.Size = New System.Drawing.Size(157, 17)
        Me.CheckBoxDoNotUse.TabIndex = 18
        Me.CheckBoxDoNotUse.Text = "Do Not Access The Device"
        Me.CheckBoxDoNotUse.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(205, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(26, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Hex"
        '
        'FCompilerOptions
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoSize = True
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(242, 234)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CheckBoxDoNotUse)
        Me.Controls.Add(Me.ComboBoxModul)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DeviceBox1)
        Me.Controls.Add(Me.DreiDLinie2)
        Me.Controls.Add(Me.DreiDLinie1)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.CheckBoxRemember)
        Me.Controls.Add(Me.ComboBoxProcessor)
        Me.Controls.Add(Me.ComboBoxSystem)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "FCompilerOptions"
        Me.Text = "Compiler Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSystem As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxProcessor As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBoxRemember As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents DreiDLinie1 As DreiDLinie
    Friend WithEvents DreiDLinie2 As DreiDLinie
    Friend WithEvents DeviceBox1 As ADbasic5.DeviceBox
    Friend WithEvents ComboBoxModul As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxDoNotUse As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
