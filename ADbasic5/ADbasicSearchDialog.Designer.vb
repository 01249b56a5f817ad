<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ADbasicSearchDialog
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chbSearchHiddenText = New System.Windows.Forms.CheckBox
        Me.chbMatchWholeWord = New System.Windows.Forms.CheckBox
        Me.chbMatchCase = New System.Windows.Forms.CheckBox
        Me.cmReplace = New System.Windows.Forms.ContextMenu
        Me.miFindWhatText = New System.Windows.Forms.MenuItem
        Me.miTaggedExpression1 = New System.Windows.Forms.MenuItem
        Me.miTaggedExpression2 = New System.Windows.Forms.MenuItem
        Me.miTaggedExpression3 = New System.Windows.Forms.MenuItem
        Me.miTaggedExpression4 = New System.Windows.Forms.MenuItem
        Me.miTaggedExpression5 = New System.Windows.Forms.MenuItem
        Me.miTaggedExpression6 = New System.Windows.Forms.MenuItem
        Me.miTaggedExpression7 = New System.Windows.Forms.MenuItem
        Me.miTaggedExpression8 = New System.Windows.Forms.MenuItem
        Me.miTaggedExpression9 = New System.Windows.Forms.MenuItem
        Me.btReplacePopup = New System.Windows.Forms.Button
        Me.chbUseRegularExpressions = New System.Windows.Forms.CheckBox
        Me.gbSearch = New System.Windows.Forms.GroupBox
        Me.rbFromCursor = New System.Windows.Forms.RadioButton
        Me.rbEntireScope = New System.Windows.Forms.RadioButton
        Me.pnlSearch = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbSearchCurrent = New System.Windows.Forms.RadioButton
        Me.rbSelectionOnly = New System.Windows.Forms.RadioButton
        Me.rbSearchProject = New System.Windows.Forms.RadioButton
        Me.rbSearchAllOpen = New System.Windows.Forms.RadioButton
        Me.chbPromptOnReplace = New System.Windows.Forms.CheckBox
        Me.chbSearchUp = New System.Windows.Forms.CheckBox
        Me.laReplaceWith = New System.Windows.Forms.Label
        Me.btReplaceAll = New System.Windows.Forms.Button
        Me.cbReplaceWith = New System.Windows.Forms.ComboBox
        Me.cmFind = New System.Windows.Forms.ContextMenu
        Me.miSingleChar = New System.Windows.Forms.MenuItem
        Me.miZeroOrMore = New System.Windows.Forms.MenuItem
        Me.miOneOrMore = New System.Windows.Forms.MenuItem
        Me.menuItem4 = New System.Windows.Forms.MenuItem
        Me.miBeginLine = New System.Windows.Forms.MenuItem
        Me.miEndLine = New System.Windows.Forms.MenuItem
        Me.miLineBreak = New System.Windows.Forms.MenuItem
        Me.menuItem10 = New System.Windows.Forms.MenuItem
        Me.miOneCharInSet = New System.Windows.Forms.MenuItem
        Me.miOneCharNotInSet = New System.Windows.Forms.MenuItem
        Me.miOr = New System.Windows.Forms.MenuItem
        Me.miEscape = New System.Windows.Forms.MenuItem
        Me.miTag = New System.Windows.Forms.MenuItem
        Me.laFindWhat = New System.Windows.Forms.Label
        Me.btHelp = New System.Windows.Forms.Button
        Me.btClose = New System.Windows.Forms.Button
        Me.btMarkAll = New System.Windows.Forms.Button
        Me.btReplace = New System.Windows.Forms.Button
        Me.btFindNext = New System.Windows.Forms.Button
        Me.btPopup = New System.Windows.Forms.Button
        Me.cbFindWhat = New System.Windows.Forms.ComboBox
        Me.gbSearch.SuspendLayout()
        Me.pnlSearch.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chbSearchHiddenText
        '
        Me.chbSearchHiddenText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chbSearchHiddenText.Location = New System.Drawing.Point(12, 52)
        Me.chbSearchHiddenText.Name = "chbSearchHiddenText"
        Me.chbSearchHiddenText.Size = New System.Drawing.Size(180, 25)
        Me.chbSearchHiddenText.TabIndex = 13
        Me.chbSearchHiddenText.Text = "Search &hidden text"
        '
        'chbMatchWholeWord
        '
        Me.chbMatchWholeWord.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chbMatchWholeWord.Location = New System.Drawing.Point(12, 27)
        Me.chbMatchWholeWord.Name = "chbMatchWholeWord"
        Me.chbMatchWholeWord.Size = New System.Drawing.Size(172, 25)
        Me.chbMatchWholeWord.TabIndex = 12
        Me.chbMatchWholeWord.Text = "Match &whole word"
        '
        'chbMatchCase
        '
        Me.chbMatchCase.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chbMatchCase.Location = New System.Drawing.Point(12, 2)
        Me.chbMatchCase.Name = "chbMatchCase"
        Me.chbMatchCase.Size = New System.Drawing.Size(180, 25)
        Me.chbMatchCase.TabIndex = 11
        Me.chbMatchCase.Text = "Match &case"
        '
        'cmReplace
        '
        Me.cmReplace.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miFindWhatText, Me.miTaggedExpression1, Me.miTaggedExpression2, Me.miTaggedExpression3, Me.miTaggedExpression4, Me.miTaggedExpression5, Me.miTaggedExpression6, Me.miTaggedExpression7, Me.miTaggedExpression8, Me.miTaggedExpression9})
        '
        'miFindWhatText
        '
        Me.miFindWhatText.Index = 0
        Me.miFindWhatText.Text = "$0 Find What Text"
        '
        'miTaggedExpression1
        '
        Me.miTaggedExpression1.Index = 1
        Me.miTaggedExpression1.Text = "$1 Tagged Expression 1"
        '
        'miTaggedExpression2
        '
        Me.miTaggedExpression2.Index = 2
        Me.miTaggedExpression2.Text = "$2 Tagged Expression 2"
        '
        'miTaggedExpression3
        '
        Me.miTaggedExpression3.Index = 3
        Me.miTaggedExpression3.Text = "$3 Tagged Expression 3"
        '
        'miTaggedExpression4
        '
        Me.miTaggedExpression4.Index = 4
        Me.miTaggedExpression4.Text = "$4 Tagged Expression 4"
        '
        'miTaggedExpression5
        '
        Me.miTaggedExpression5.Index = 5
        Me.miTaggedExpression5.Text = "$5 Tagged Expression 5"
        '
        'miTaggedExpression6
        '
        Me.miTaggedExpression6.Index = 6
        Me.miTaggedExpression6.Text = "$6 Tagged Expression 6"
        '
        'miTaggedExpression7
        '
        Me.miTaggedExpression7.Index = 7
        Me.miTaggedExpression7.Text = "$7 Tagged Expression 7"
        '
        'miTaggedExpression8
        '
        Me.miTaggedExpression8.Index = 8
        Me.miTaggedExpression8.Text = "$8 Tagged Expression 8"
        '
        'miTaggedExpression9
        '
        Me.miTaggedExpression9.Index = 9
        Me.miTaggedExpression9.Text = "$9 Tagged Expression 9"
        '
        'btReplacePopup
        '
        Me.btReplacePopup.BackColor = System.Drawing.SystemColors.Control
        Me.btReplacePopup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btReplacePopup.ImageIndex = 0
        Me.btReplacePopup.Location = New System.Drawing.Point(374, 32)
        Me.btReplacePopup.Name = "btReplacePopup"
        Me.btReplacePopup.Size = New System.Drawing.Size(17, 20)
        Me.btReplacePopup.TabIndex = 32
        Me.btReplacePopup.Text = ">"
        Me.btReplacePopup.UseVisualStyleBackColor = False
        '
        'chbUseRegularExpressions
        '
        Me.chbUseRegularExpressions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chbUseRegularExpressions.Location = New System.Drawing.Point(12, 102)
        Me.chbUseRegularExpressions.Name = "chbUseRegularExpressions"
        Me.chbUseRegularExpressions.Size = New System.Drawing.Size(180, 25)
        Me.chbUseRegularExpressions.TabIndex = 15
        Me.chbUseRegularExpressions.Text = "Use &regular expressions"
        '
        'gbSearch
        '
        Me.gbSearch.Controls.Add(Me.rbFromCursor)
        Me.gbSearch.Controls.Add(Me.rbEntireScope)
        Me.gbSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbSearch.Location = New System.Drawing.Point(207, 6)
        Me.gbSearch.Name = "gbSearch"
        Me.gbSearch.Size = New System.Drawing.Size(176, 103)
        Me.gbSearch.TabIndex = 17
        Me.gbSearch.TabStop = False
        Me.gbSearch.Text = "Search"
        Me.gbSearch.Visible = False
        '
        'rbFromCursor
        '
        Me.rbFromCursor.Checked = True
        Me.rbFromCursor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbFromCursor.Location = New System.Drawing.Point(8, 17)
        Me.rbFromCursor.Name = "rbFromCursor"
        Me.rbFromCursor.Size = New System.Drawing.Size(160, 18)
        Me.rbFromCursor.TabIndex = 7
        Me.rbFromCursor.TabStop = True
        Me.rbFromCursor.Text = "From Cursor"
        '
        'rbEntireScope
        '
        Me.rbEntireScope.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbEntireScope.ImageIndex = 0
        Me.rbEntireScope.Location = New System.Drawing.Point(8, 41)
        Me.rbEntireScope.Name = "rbEntireScope"
        Me.rbEntireScope.Size = New System.Drawing.Size(160, 18)
        Me.rbEntireScope.TabIndex = 1
        Me.rbEntireScope.Text = "&Entire scope"
        '
        'pnlSearch
        '
        Me.pnlSearch.Controls.Add(Me.GroupBox1)
        Me.pnlSearch.Controls.Add(Me.chbPromptOnReplace)
        Me.pnlSearch.Controls.Add(Me.gbSearch)
        Me.pnlSearch.Controls.Add(Me.chbSearchUp)
        Me.pnlSearch.Controls.Add(Me.chbSearchHiddenText)
        Me.pnlSearch.Controls.Add(Me.chbMatchWholeWord)
        Me.pnlSearch.Controls.Add(Me.chbMatchCase)
        Me.pnlSearch.Controls.Add(Me.chbUseRegularExpressions)
        Me.pnlSearch.Location = New System.Drawing.Point(9, 56)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(386, 154)
        Me.pnlSearch.TabIndex = 31
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbSearchCurrent)
        Me.GroupBox1.Controls.Add(Me.rbSelectionOnly)
        Me.GroupBox1.Controls.Add(Me.rbSearchProject)
        Me.GroupBox1.Controls.Add(Me.rbSearchAllOpen)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(206, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(176, 106)
        Me.GroupBox1.TabIndex = 35
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Search"
        '
        'rbSearchCurrent
        '
        Me.rbSearchCurrent.Checked = True
        Me.rbSearchCurrent.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbSearchCurrent.Location = New System.Drawing.Point(8, 18)
        Me.rbSearchCurrent.Name = "rbSearchCurrent"
        Me.rbSearchCurrent.Size = New System.Drawing.Size(160, 18)
        Me.rbSearchCurrent.TabIndex = 7
        Me.rbSearchCurrent.TabStop = True
        Me.rbSearchCurrent.Text = "Current Document"
        '
        'rbSelectionOnly
        '
        Me.rbSelectionOnly.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbSelectionOnly.ImageIndex = 0
        Me.rbSelectionOnly.Location = New System.Drawing.Point(8, 65)
        Me.rbSelectionOnly.Name = "rbSelectionOnly"
        Me.rbSelectionOnly.Size = New System.Drawing.Size(160, 18)
        Me.rbSelectionOnly.TabIndex = 5
        Me.rbSelectionOnly.Text = "&Selection Only"
        '
        'rbSearchProject
        '
        Me.rbSearchProject.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbSearchProject.ImageIndex = 0
        Me.rbSearchProject.Location = New System.Drawing.Point(20, 83)
        Me.rbSearchProject.Name = "rbSearchProject"
        Me.rbSearchProject.Size = New System.Drawing.Size(160, 18)
        Me.rbSearchProject.TabIndex = 4
        Me.rbSearchProject.Text = "All Documents of Project"
        Me.rbSearchProject.Visible = False
        '
        'rbSearchAllOpen
        '
        Me.rbSearchAllOpen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbSearchAllOpen.ImageIndex = 0
        Me.rbSearchAllOpen.Location = New System.Drawing.Point(8, 41)
        Me.rbSearchAllOpen.Name = "rbSearchAllOpen"
        Me.rbSearchAllOpen.Size = New System.Drawing.Size(160, 18)
        Me.rbSearchAllOpen.TabIndex = 1
        Me.rbSearchAllOpen.Text = "All Open Documents"
        '
        'chbPromptOnReplace
        '
        Me.chbPromptOnReplace.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chbPromptOnReplace.Location = New System.Drawing.Point(12, 127)
        Me.chbPromptOnReplace.Name = "chbPromptOnReplace"
        Me.chbPromptOnReplace.Size = New System.Drawing.Size(180, 25)
        Me.chbPromptOnReplace.TabIndex = 19
        Me.chbPromptOnReplace.Text = "Prompt on replace"
        '
        'chbSearchUp
        '
        Me.chbSearchUp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chbSearchUp.Location = New System.Drawing.Point(12, 77)
        Me.chbSearchUp.Name = "chbSearchUp"
        Me.chbSearchUp.Size = New System.Drawing.Size(180, 25)
        Me.chbSearchUp.TabIndex = 14
        Me.chbSearchUp.Text = "Search &up"
        '
        'laReplaceWith
        '
        Me.laReplaceWith.AutoSize = True
        Me.laReplaceWith.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.laReplaceWith.Location = New System.Drawing.Point(9, 35)
        Me.laReplaceWith.Name = "laReplaceWith"
        Me.laReplaceWith.Size = New System.Drawing.Size(72, 13)
        Me.laReplaceWith.TabIndex = 22
        Me.laReplaceWith.Text = "Re&place with:"
        '
        'btReplaceAll
        '
        Me.btReplaceAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btReplaceAll.Location = New System.Drawing.Point(401, 60)
        Me.btReplaceAll.Name = "btReplaceAll"
        Me.btReplaceAll.Size = New System.Drawing.Size(90, 23)
        Me.btReplaceAll.TabIndex = 27
        Me.btReplaceAll.Text = "Replace &All"
        '
        'cbReplaceWith
        '
        Me.cbReplaceWith.Location = New System.Drawing.Point(96, 32)
        Me.cbReplaceWith.Name = "cbReplaceWith"
        Me.cbReplaceWith.Size = New System.Drawing.Size(274, 21)
        Me.cbReplaceWith.TabIndex = 24
        '
        'cmFind
        '
        Me.cmFind.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miSingleChar, Me.miZeroOrMore, Me.miOneOrMore, Me.menuItem4, Me.miBeginLine, Me.miEndLine, Me.miLineBreak, Me.menuItem10, Me.miOneCharInSet, Me.miOneCharNotInSet, Me.miOr, Me.miEscape, Me.miTag})
        '
        'miSingleChar
        '
        Me.miSingleChar.Index = 0
        Me.miSingleChar.Text = ". Any single character"
        '
        'miZeroOrMore
        '
        Me.miZeroOrMore.Index = 1
        Me.miZeroOrMore.Text = "* Zero or more"
        '
        'miOneOrMore
        '
        Me.miOneOrMore.Index = 2
        Me.miOneOrMore.Text = "+ One or more"
        '
        'menuItem4
        '
        Me.menuItem4.Index = 3
        Me.menuItem4.Text = "-"
        '
        'miBeginLine
        '
        Me.miBeginLine.Index = 4
        Me.miBeginLine.Text = "^ Beginning of line"
        '
        'miEndLine
        '
        Me.miEndLine.Index = 5
        Me.miEndLine.Text = "$ End of line"
        '
        'miLineBreak
        '
        Me.miLineBreak.Index = 6
        Me.miLineBreak.Text = "\n Line break"
        '
        'menuItem10
        '
        Me.menuItem10.Index = 7
        Me.menuItem10.Text = "-"
        '
        'miOneCharInSet
        '
        Me.miOneCharInSet.Index = 8
        Me.miOneCharInSet.Text = "[] Any one character in the set"
        '
        'miOneCharNotInSet
        '
        Me.miOneCharNotInSet.Index = 9
        Me.miOneCharNotInSet.Text = "[^] Any one character not in the set"
        '
        'miOr
        '
        Me.miOr.Index = 10
        Me.miOr.Text = "| Or"
        '
        'miEscape
        '
        Me.miEscape.Index = 11
        Me.miEscape.Text = "\ Escape Special Character"
        '
        'miTag
        '
        Me.miTag.Index = 12
        Me.miTag.Text = "() Tag expression"
        '
        'laFindWhat
        '
        Me.laFindWhat.AutoSize = True
        Me.laFindWhat.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.laFindWhat.Location = New System.Drawing.Point(9, 12)
        Me.laFindWhat.Name = "laFindWhat"
        Me.laFindWhat.Size = New System.Drawing.Size(56, 13)
        Me.laFindWhat.TabIndex = 20
        Me.laFindWhat.Text = "Fi&nd what:"
        '
        'btHelp
        '
        Me.btHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btHelp.Location = New System.Drawing.Point(401, 140)
        Me.btHelp.Name = "btHelp"
        Me.btHelp.Size = New System.Drawing.Size(90, 23)
        Me.btHelp.TabIndex = 30
        Me.btHelp.Text = "Help"
        Me.btHelp.Visible = False
        '
        'btClose
        '
        Me.btClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btClose.Location = New System.Drawing.Point(401, 114)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(90, 23)
        Me.btClose.TabIndex = 29
        Me.btClose.Text = "Close"
        '
        'btMarkAll
        '
        Me.btMarkAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btMarkAll.Location = New System.Drawing.Point(401, 88)
        Me.btMarkAll.Name = "btMarkAll"
        Me.btMarkAll.Size = New System.Drawing.Size(90, 23)
        Me.btMarkAll.TabIndex = 28
        Me.btMarkAll.Text = "&Mark All"
        '
        'btReplace
        '
        Me.btReplace.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btReplace.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btReplace.Location = New System.Drawing.Point(401, 34)
        Me.btReplace.Name = "btReplace"
        Me.btReplace.Size = New System.Drawing.Size(90, 23)
        Me.btReplace.TabIndex = 26
        Me.btReplace.Text = "&Replace"
        '
        'btFindNext
        '
        Me.btFindNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFindNext.Location = New System.Drawing.Point(401, 8)
        Me.btFindNext.Name = "btFindNext"
        Me.btFindNext.Size = New System.Drawing.Size(90, 23)
        Me.btFindNext.TabIndex = 25
        Me.btFindNext.Text = "&Find Next"
        '
        'btPopup
        '
        Me.btPopup.BackColor = System.Drawing.SystemColors.Control
        Me.btPopup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btPopup.ImageIndex = 0
        Me.btPopup.Location = New System.Drawing.Point(374, 8)
        Me.btPopup.Name = "btPopup"
        Me.btPopup.Size = New System.Drawing.Size(17, 20)
        Me.btPopup.TabIndex = 23
        Me.btPopup.Text = ">"
        Me.btPopup.UseVisualStyleBackColor = False
        '
        'cbFindWhat
        '
        Me.cbFindWhat.Location = New System.Drawing.Point(96, 8)
        Me.cbFindWhat.Name = "cbFindWhat"
        Me.cbFindWhat.Size = New System.Drawing.Size(274, 21)
        Me.cbFindWhat.TabIndex = 21
        '
        'ADbasicSearchDialog
        '
        Me.AcceptButton = Me.btFindNext
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btClose
        Me.ClientSize = New System.Drawing.Size(498, 216)
        Me.Controls.Add(Me.btReplacePopup)
        Me.Controls.Add(Me.pnlSearch)
        Me.Controls.Add(Me.laReplaceWith)
        Me.Controls.Add(Me.btReplaceAll)
        Me.Controls.Add(Me.cbReplaceWith)
        Me.Controls.Add(Me.laFindWhat)
        Me.Controls.Add(Me.btHelp)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btMarkAll)
        Me.Controls.Add(Me.btReplace)
        Me.Controls.Add(Me.btFindNext)
        Me.Controls.Add(Me.btPopup)
        Me.Controls.Add(Me.cbFindWhat)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ADbasicSearchDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ADbasic Find"
        Me.gbSearch.ResumeLayout(False)
        Me.pnlSearch.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents chbSearchHiddenText As System.Windows.Forms.CheckBox
    Public WithEvents chbMatchWholeWord As System.Windows.Forms.CheckBox
    Public WithEvents chbMatchCase As System.Windows.Forms.CheckBox
    Private WithEvents cmReplace As System.Windows.Forms.ContextMenu
    Private WithEvents miFindWhatText As System.Windows.Forms.MenuItem
    Private WithEvents miTaggedExpression1 As System.Windows.Forms.MenuItem
    Private WithEvents miTaggedExpression2 As System.Windows.Forms.MenuItem
    Private WithEvents miTaggedExpression3 As System.Windows.Forms.MenuItem
    Private WithEvents miTaggedExpression4 As System.Windows.Forms.MenuItem
    Private WithEvents miTaggedExpression5 As System.Windows.Forms.MenuItem
    Private WithEvents miTaggedExpression6 As System.Windows.Forms.MenuItem
    Private WithEvents miTaggedExpression7 As System.Windows.Forms.MenuItem
    Private WithEvents miTaggedExpression8 As System.Windows.Forms.MenuItem
    Private WithEvents miTaggedExpression9 As System.Windows.Forms.MenuItem
    Public WithEvents btReplacePopup As System.Windows.Forms.Button
    Public WithEvents chbUseRegularExpressions As System.Windows.Forms.CheckBox
    Public WithEvents gbSearch As System.Windows.Forms.GroupBox
    Public WithEvents rbEntireScope As System.Windows.Forms.RadioButton
    Public WithEvents pnlSearch As System.Windows.Forms.Panel
    Public WithEvents chbPromptOnReplace As System.Windows.Forms.CheckBox
    Public WithEvents chbSearchUp As System.Windows.Forms.CheckBox
    Public WithEvents laReplaceWith As System.Windows.Forms.Label
    Public WithEvents btReplaceAll As System.Windows.Forms.Button
    Public WithEvents cbReplaceWith As System.Windows.Forms.ComboBox
    Public WithEvents cmFind As System.Windows.Forms.ContextMenu
    Public WithEvents miSingleChar As System.Windows.Forms.MenuItem
    Public WithEvents miZeroOrMore As System.Windows.Forms.MenuItem
    Public WithEvents miOneOrMore As System.Windows.Forms.MenuItem
    Public WithEvents menuItem4 As System.Windows.Forms.MenuItem
    Public WithEvents miBeginLine As System.Windows.Forms.MenuItem
    Public WithEvents miEndLine As System.Windows.Forms.MenuItem
    Public WithEvents menuItem10 As System.Windows.Forms.MenuItem
    Public WithEvents miOneCharInSet As System.Windows.Forms.MenuItem
    Public WithEvents miOneCharNotInSet As System.Windows.Forms.MenuItem
    Public WithEvents miOr As System.Windows.Forms.MenuItem
    Public WithEvents miEscape As System.Windows.Forms.MenuItem
    Public WithEvents miTag As System.Windows.Forms.MenuItem
    Public WithEvents laFindWhat As System.Windows.Forms.Label
    Public WithEvents btHelp As System.Windows.Forms.Button
    Public WithEvents btClose As System.Windows.Forms.Button
    Public WithEvents btMarkAll As System.Windows.Forms.Button
    Public WithEvents btReplace As System.Windows.Forms.Button
    Public WithEvents btFindNext As System.Windows.Forms.Button
    Public WithEvents btPopup As System.Windows.Forms.Button
    Public WithEvents cbFindWhat As System.Windows.Forms.ComboBox
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents rbSearchProject As System.Windows.Forms.RadioButton
    Public WithEvents rbSearchAllOpen As System.Windows.Forms.RadioButton
    Public WithEvents rbSelectionOnly As System.Windows.Forms.RadioButton
    Public WithEvents rbFromCursor As System.Windows.Forms.RadioButton
    Public WithEvents rbSearchCurrent As System.Windows.Forms.RadioButton
    Friend WithEvents miLineBreak As System.Windows.Forms.MenuItem
End Class
