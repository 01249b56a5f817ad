<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FProcessOptions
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
        Me.TBInitialDelay = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TBVersion = New System.Windows.Forms.TextBox
        Me.BAbbruch = New System.Windows.Forms.Button
        Me.BOK = New System.Windows.Forms.Button
        Me.DreiDLinie1 = New ADbasic5.DreiDLinie
        Me.GBProcess = New System.Windows.Forms.GroupBox
        Me.RBProcess1 = New System.Windows.Forms.RadioButton
        Me.RBProcess2 = New System.Windows.Forms.RadioButton
        Me.RBProcess4 = New System.Windows.Forms.RadioButton
        Me.RBProcess3 = New System.Windows.Forms.RadioButton
        Me.GBSource = New System.Windows.Forms.GroupBox
        Me.RBEventSourceNone = New System.Windows.Forms.RadioButton
        Me.RBEventSourceTimer = New System.Windows.Forms.RadioButton
        Me.RBEventSourceExternal = New System.Windows.Forms.RadioButton
        Me.GBPriority = New System.Windows.Forms.GroupBox
        Me.RBPrioLo = New System.Windows.Forms.RadioButton
        Me.RBPrioHi = New System.Windows.Forms.RadioButton
        Me.GBOptimize = New System.Windows.Forms.GroupBox
        Me.POptimizeLevel = New System.Windows.Forms.Panel
        Me.CBOptimizeLevel = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.RBOptimizeNo = New System.Windows.Forms.RadioButton
        Me.RBOptimizeYes = New System.Windows.Forms.RadioButton
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.PAllgemein = New System.Windows.Forms.Panel
        Me.DreiDLinie2 = New ADbasic5.DreiDLinie
        Me.GBExternelEvent = New System.Windows.Forms.GroupBox
        Me.BValueHexDez = New System.Windows.Forms.Button
        Me.BMaskHexDez = New System.Windows.Forms.Button
        Me.BAddressHexDez = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.CBOperation = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TBValue = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TBMask = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TBSource = New System.Windows.Forms.TextBox
        Me.GBProcess.SuspendLayout()
        Me.GBSource.SuspendLayout()
        Me.GBPriority.SuspendLayout()
        Me.GBOptimize.SuspendLayout()
        Me.POptimizeLevel.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.PAllgemein.SuspendLayout()
        Me.GBExternelEvent.SuspendLayout()
        Me.SuspendLayout()
        '
        'TBInitialDelay
        '
        Me.TBInitialDelay.Location = New System.Drawing.Point(136, 15)
        Me.TBInitialDelay.Name = "TBInitialDelay"
        Me.TBInitialDelay.Size = New System.Drawing.Size(93, 20)
        Me.TBInitialDelay.TabIndex = 5
        Me.TBInitialDelay.Text = "1000"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Initial Processdelay:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 44)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Version:"
        '
        'TBVersion
        '
        Me.TBVersion.Location = New System.Drawing.Point(136, 41)
        Me.TBVersion.Name = "TBVersion"
        Me.TBVersion.Size = New System.Drawing.Size(93, 20)
        Me.TBVersion.TabIndex = 7
        Me.TBVersion.Text = "1"
        '
        'BAbbruch
        '
        Me.BAbbruch.CausesValidation = False
        Me.BAbbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BAbbruch.Location = New System.Drawing.Point(173, 83)
        Me.BAbbruch.Name = "BAbbruch"
        Me.BAbbruch.Size = New System.Drawing.Size(75, 23)
        Me.BAbbruch.TabIndex = 10
        Me.BAbbruch.Text = "&Cancel"
        Me.BAbbruch.UseVisualStyleBackColor = True
        '
        'BOK
        '
        Me.BOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BOK.Location = New System.Drawing.Point(92, 83)
        Me.BOK.Name = "BOK"
        Me.BOK.Size = New System.Drawing.Size(75, 23)
        Me.BOK.TabIndex = 9
        Me.BOK.Text = "&OK"
        Me.BOK.UseVisualStyleBackColor = True
        '
        'DreiDLinie1
        '
        Me.DreiDLinie1.Location = New System.Drawing.Point(0, -1)
        Me.DreiDLinie1.Name = "DreiDLinie1"
        Me.DreiDLinie1.Size = New System.Drawing.Size(248, 10)
        Me.DreiDLinie1.TabIndex = 3
        Me.DreiDLinie1.Text = "DreiDLinie1"
        '
        'GBProcess
        '
        Me.GBProcess.Controls.Add(Me.RBProcess1)
        Me.GBProcess.Controls.Add(Me.RBProcess2)
        Me.GBProcess.Controls.Add(Me.RBProcess4)
        Me.GBProcess.Controls.Add(Me.RBProcess3)
        Me.GBProcess.Location = New System.Drawing.Point(11, 11)
        Me.GBProcess.Name = "GBProcess"
        Me.GBProcess.Padding = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.GBProcess.Size = New System.Drawing.Size(247, 45)
        Me.GBProcess.TabIndex = 0
        Me.GBProcess.TabStop = False
        Me.GBProcess.Text = "Process"
        '
        'RBProcess1
        '
        Me.RBProcess1.AutoSize = True
        Me.RBProcess1.Checked = True
        Me.RBProcess1.Location = New System.Drawing.Point(9, 19)
        Me.RBProcess1.Name = "RBProcess1"
        Me.RBProcess1.Size = New System.Drawing.Size(31, 17)
        Me.RBProcess1.TabIndex = 0
        Me.RBProcess1.TabStop = True
        Me.RBProcess1.Text = "1"
        Me.RBProcess1.UseVisualStyleBackColor = True
        '
        'RBProcess2
        '
        Me.RBProcess2.AutoSize = True
        Me.RBProcess2.Location = New System.Drawing.Point(54, 19)
        Me.RBProcess2.Name = "RBProcess2"
        Me.RBProcess2.Size = New System.Drawing.Size(31, 17)
        Me.RBProcess2.TabIndex = 1
        Me.RBProcess2.Text = "2"
        Me.RBProcess2.UseVisualStyleBackColor = True
        '
        'RBProcess4
        '
        Me.RBProcess4.AutoSize = True
        Me.RBProcess4.Location = New System.Drawing.Point(140, 19)
        Me.RBProcess4.Name = "RBProcess4"
        Me.RBProcess4.Size = New System.Drawing.Size(31, 17)
        Me.RBProcess4.TabIndex = 3
        Me.RBProcess4.Text = "4"
        Me.RBProcess4.UseVisualStyleBackColor = True
        '
        'RBProcess3
        '
        Me.RBProcess3.AutoSize = True
        Me.RBProcess3.Location = New System.Drawing.Point(97, 19)
        Me.RBProcess3.Name = "RBProcess3"
        Me.RBProcess3.Size = New System.Drawing.Size(31, 17)
        Me.RBProcess3.TabIndex = 2
        Me.RBProcess3.Text = "3"
        Me.RBProcess3.UseVisualStyleBackColor = True
        '
        'GBSource
        '
        Me.GBSource.Controls.Add(Me.RBEventSourceNone)
        Me.GBSource.Controls.Add(Me.RBEventSourceTimer)
        Me.GBSource.Controls.Add(Me.RBEventSourceExternal)
        Me.GBSource.Location = New System.Drawing.Point(11, 62)
        Me.GBSource.Name = "GBSource"
        Me.GBSource.Padding = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.GBSource.Size = New System.Drawing.Size(247, 46)
        Me.GBSource.TabIndex = 0
        Me.GBSource.TabStop = False
        Me.GBSource.Text = "Eventsource"
        '
        'RBEventSourceNone
        '
        Me.RBEventSourceNone.Location = New System.Drawing.Point(155, 19)
        Me.RBEventSourceNone.Name = "RBEventSourceNone"
        Me.RBEventSourceNone.Size = New System.Drawing.Size(51, 17)
        Me.RBEventSourceNone.TabIndex = 2
        Me.RBEventSourceNone.Text = "None"
        Me.RBEventSourceNone.UseVisualStyleBackColor = True
        '
        'RBEventSourceTimer
        '
        Me.RBEventSourceTimer.Checked = True
        Me.RBEventSourceTimer.Location = New System.Drawing.Point(9, 18)
        Me.RBEventSourceTimer.Name = "RBEventSourceTimer"
        Me.RBEventSourceTimer.Size = New System.Drawing.Size(67, 17)
        Me.RBEventSourceTimer.TabIndex = 0
        Me.RBEventSourceTimer.TabStop = True
        Me.RBEventSourceTimer.Text = "Timer"
        Me.RBEventSourceTimer.UseVisualStyleBackColor = True
        '
        'RBEventSourceExternal
        '
        Me.RBEventSourceExternal.Location = New System.Drawing.Point(82, 18)
        Me.RBEventSourceExternal.Name = "RBEventSourceExternal"
        Me.RBEventSourceExternal.Size = New System.Drawing.Size(66, 17)
        Me.RBEventSourceExternal.TabIndex = 1
        Me.RBEventSourceExternal.Text = "External"
        Me.RBEventSourceExternal.UseVisualStyleBackColor = True
        '
        'GBPriority
        '
        Me.GBPriority.Controls.Add(Me.RBPrioLo)
        Me.GBPriority.Controls.Add(Me.RBPrioHi)
        Me.GBPriority.Location = New System.Drawing.Point(11, 247)
        Me.GBPriority.Name = "GBPriority"
        Me.GBPriority.Padding = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.GBPriority.Size = New System.Drawing.Size(247, 72)
        Me.GBPriority.TabIndex = 1
        Me.GBPriority.TabStop = False
        Me.GBPriority.Text = "Priority"
        '
        'RBPrioLo
        '
        Me.RBPrioLo.AutoSize = True
        Me.RBPrioLo.Location = New System.Drawing.Point(9, 42)
        Me.RBPrioLo.Name = "RBPrioLo"
        Me.RBPrioLo.Size = New System.Drawing.Size(45, 17)
        Me.RBPrioLo.TabIndex = 1
        Me.RBPrioLo.Text = "Low"
        Me.RBPrioLo.UseVisualStyleBackColor = True
        '
        'RBPrioHi
        '
        Me.RBPrioHi.AutoSize = True
        Me.RBPrioHi.Checked = True
        Me.RBPrioHi.Location = New System.Drawing.Point(9, 19)
        Me.RBPrioHi.Name = "RBPrioHi"
        Me.RBPrioHi.Size = New System.Drawing.Size(47, 17)
        Me.RBPrioHi.TabIndex = 0
        Me.RBPrioHi.TabStop = True
        Me.RBPrioHi.Text = "High"
        Me.RBPrioHi.UseVisualStyleBackColor = False
        '
        'GBOptimize
        '
        Me.GBOptimize.Controls.Add(Me.POptimizeLevel)
        Me.GBOptimize.Controls.Add(Me.RBOptimizeNo)
        Me.GBOptimize.Controls.Add(Me.RBOptimizeYes)
        Me.GBOptimize.Location = New System.Drawing.Point(10, 325)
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
        'PAllgemein
        '
        Me.PAllgemein.AutoSize = True
        Me.PAllgemein.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PAllgemein.Controls.Add(Me.BAbbruch)
        Me.PAllgemein.Controls.Add(Me.BOK)
        Me.PAllgemein.Controls.Add(Me.DreiDLinie2)
        Me.PAllgemein.Controls.Add(Me.Label5)
        Me.PAllgemein.Controls.Add(Me.Label6)
        Me.PAllgemein.Controls.Add(Me.TBVersion)
        Me.PAllgemein.Controls.Add(Me.TBInitialDelay)
        Me.PAllgemein.Controls.Add(Me.DreiDLinie1)
        Me.PAllgemein.Location = New System.Drawing.Point(10, 400)
        Me.PAllgemein.Margin = New System.Windows.Forms.Padding(0)
        Me.PAllgemein.Name = "PAllgemein"
        Me.PAllgemein.Size = New System.Drawing.Size(251, 109)
        Me.PAllgemein.TabIndex = 13
        '
        'DreiDLinie2
        '
        Me.DreiDLinie2.Location = New System.Drawing.Point(0, 67)
        Me.DreiDLinie2.Name = "DreiDLinie2"
        Me.DreiDLinie2.Size = New System.Drawing.Size(248, 10)
        Me.DreiDLinie2.TabIndex = 8
        Me.DreiDLinie2.Text = "DreiDLinie2"
        '
        'GBExternelEvent
        '
        Me.GBExternelEvent.Controls.Add(Me.BValueHexDez)
        Me.GBExternelEvent.Controls.Add(Me.BMaskHexDez)
        Me.GBExternelEvent.Controls.Add(Me.BAddressHexDez)
        Me.GBExternelEvent.Controls.Add(Me.Label7)
        Me.GBExternelEvent.Controls.Add(Me.CBOperation)
        Me.GBExternelEvent.Controls.Add(Me.Label4)
        Me.GBExternelEvent.Controls.Add(Me.TBValue)
        Me.GBExternelEvent.Controls.Add(Me.Label3)
        Me.GBExternelEvent.Controls.Add(Me.TBMask)
        Me.GBExternelEvent.Controls.Add(Me.Label1)
        Me.GBExternelEvent.Controls.Add(Me.TBSource)
        Me.GBExternelEvent.Enabled = False
        Me.GBExternelEvent.Location = New System.Drawing.Point(11, 114)
        Me.GBExternelEvent.Name = "GBExternelEvent"
        Me.GBExternelEvent.Size = New System.Drawing.Size(247, 127)
        Me.GBExternelEvent.TabIndex = 14
        Me.GBExternelEvent.TabStop = False
        Me.GBExternelEvent.Text = "External Event"
        '
        'BValueHexDez
        '
        Me.BValueHexDez.Location = New System.Drawing.Point(95, 69)
        Me.BValueHexDez.Name = "BValueHexDez"
        Me.BValueHexDez.Size = New System.Drawing.Size(39, 23)
        Me.BValueHexDez.TabIndex = 16
        Me.BValueHexDez.Text = "H/D"
        Me.BValueHexDez.UseVisualStyleBackColor = True
        '
        'BMaskHexDez
        '
        Me.BMaskHexDez.Location = New System.Drawing.Point(95, 43)
        Me.BMaskHexDez.Name = "BMaskHexDez"
        Me.BMaskHexDez.Size = New System.Drawing.Size(39, 23)
        Me.BMaskHexDez.TabIndex = 15
        Me.BMaskHexDez.Text = "H/D"
        Me.BMaskHexDez.UseVisualStyleBackColor = True
        '
        'BAddressHexDez
        '
        Me.BAddressHexDez.Location = New System.Drawing.Point(95, 17)
        Me.BAddressHexDez.Name = "BAddressHexDez"
        Me.BAddressHexDez.Size = New System.Drawing.Size(39, 23)
        Me.BAddressHexDez.TabIndex = 14
        Me.BAddressHexDez.Text = "H/D"
        Me.BAddressHexDez.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 100)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Operation:"
        '
        'CBOperation
        '
        Me.CBOperation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBOperation.FormattingEnabled = True
        Me.CBOperation.Items.AddRange(New Object() {"<", "<=", "=", ">", ">=", "<>"})
        Me.CBOperation.Location = New System.Drawing.Point(140, 97)
        Me.CBOperation.Name = "CBOperation"
        Me.CBOperation.Size = New System.Drawing.Size(93, 21)
        Me.CBOperation.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 74)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Value:"
        '
        'TBValue
        '
        Me.TBValue.Location = New System.Drawing.Point(140, 71)
        Me.TBValue.Name = "TBValue"
        Me.TBValue.Size = New System.Drawing.Size(93, 20)
        Me.TBValue.TabIndex = 11
        Me.TBValue.Text = "1000"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Mask:"
        '
        'TBMask
        '
        Me.TBMask.Location = New System.Drawing.Point(140, 45)
        Me.TBMask.Name = "TBMask"
        Me.TBMask.Size = New System.Drawing.Size(93, 20)
        Me.TBMask.TabIndex = 9
        Me.TBMask.Text = "1000"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Address:"
        '
        'TBSource
        '
        Me.TBSource.Location = New System.Drawing.Point(140, 19)
        Me.TBSource.Name = "TBSource"
        Me.TBSource.Size = New System.Drawing.Size(93, 20)
        Me.TBSource.TabIndex = 7
        Me.TBSource.Text = "1000"
        '
        'FProcessOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.BAbbruch
        Me.ClientSize = New System.Drawing.Size(269, 517)
        Me.Controls.Add(Me.GBExternelEvent)
        Me.Controls.Add(Me.PAllgemein)
        Me.Controls.Add(Me.GBSource)
        Me.Controls.Add(Me.GBOptimize)
        Me.Controls.Add(Me.GBPriority)
        Me.Controls.Add(Me.GBProcess)
        Me.Name = "FProcessOptions"
        Me.Text = "Process Options"
        Me.GBProcess.ResumeLayout(False)
        Me.GBProcess.PerformLayout()
        Me.GBSource.ResumeLayout(False)
        Me.GBPriority.ResumeLayout(False)
        Me.GBPriority.PerformLayout()
        Me.GBOptimize.ResumeLayout(False)
        Me.GBOptimize.PerformLayout()
        Me.POptimizeLevel.ResumeLayout(False)
        Me.POptimizeLevel.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.PAllgemein.ResumeLayout(False)
        Me.PAllgemein.PerformLayout()
        Me.GBExternelEvent.ResumeLayout(False)
        Me.GBExternelEvent.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TBInitialDelay As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TBVersion As System.Windows.Forms.TextBox
    Friend WithEvents BAbbruch As System.Windows.Forms.Button
    Friend WithEvents BOK As System.Windows.Forms.Button
    Friend WithEvents DreiDLinie1 As ADbasic5.DreiDLinie
    Friend WithEvents GBProcess As System.Windows.Forms.GroupBox
    Friend WithEvents RBProcess1 As System.Windows.Forms.RadioButton
    Friend WithEvents RBProcess3 As System.Windows.Forms.RadioButton
    Friend WithEvents RBProcess2 As System.Windows.Forms.RadioButton
    Friend WithEvents RBProcess4 As System.Windows.Forms.RadioButton
    Friend WithEvents GBSource As System.Windows.Forms.GroupBox
    Friend WithEvents RBEventSourceTimer As System.Windows.Forms.RadioButton
    Friend WithEvents RBEventSourceExternal As System.Windows.Forms.RadioButton
    Friend WithEvents GBPriority As System.Windows.Forms.GroupBox
    Friend WithEvents RBPrioHi As System.Windows.Forms.RadioButton
    Friend WithEvents RBPrioLo As System.Windows.Forms.RadioButton
    Friend WithEvents GBOptimize As System.Windows.Forms.GroupBox
    Friend WithEvents RBOptimizeYes As System.Windows.Forms.RadioButton
    Friend WithEvents CBOptimizeLevel As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RBOptimizeNo As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RBEventSourceNone As System.Windows.Forms.RadioButton
    Friend WithEvents POptimizeLevel As System.Windows.Forms.Panel
    Friend WithEvents PAllgemein As System.Windows.Forms.Panel
    Friend WithEvents DreiDLinie2 As ADbasic5.DreiDLinie
    Friend WithEvents GBExternelEvent As System.Windows.Forms.GroupBox
    Friend WithEvents BValueHexDez As System.Windows.Forms.Button
    Friend WithEvents BMaskHexDez As System.Windows.Forms.Button
    Friend WithEvents BAddressHexDez As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CBOperation As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TBValue As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TBMask As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TBSource As System.Windows.Forms.TextBox
End Class
