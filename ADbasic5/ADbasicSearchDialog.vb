' Implements a find and replace dialog for QWhale SyntaxEdit editors that can search the current
' editor, all open editors or the project. Find, the button handlers and Execute read the search
' text and options from the controls, then call the editor's Find, FindNext, ReplaceAll or
' MarkAll. Results go through weiterImNaechstenEdit, which either reports a hit or asks the host,
' through the GetNextSyntaxEdit event, for another editor to continue in. The host must call
' NeuesEditFenster with the active editor before searching, because every action exits or fails
' while mySearch is Nothing. Options and history are kept in a Shared SearchSettings, which the
' dialog loads when shown hidden and saves when closed.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports QWhale.Common
Imports QWhale.Common.StringConsts
Imports QWhale.Editor
Imports QWhale.Editor.Dialogs

Public Class ADbasicSearchDialog
    '' Events
    Public Event FoundText(ByVal Sender As Object, ByRef MySyntaxEdit As SyntaxEdit)
    ''' <summary>
    ''' The host sets NextSyntaxEdit ByRef to the editor that follows ActualSyntaxEdit in the given
    ''' target set, or leaves it Nothing to end the search across editors.
    ''' </summary>
    Public Event GetNextSyntaxEdit(ByVal Sender As Object, ByRef NextSyntaxEdit As SyntaxEdit, _
                                   ByVal ActualSyntaxEdit As SyntaxEdit, ByVal Target As eSearchTarget)

    '' Enums
    Enum eSearchOption
        Find
        FindNext
        ''' <summary>
        ''' The two Selected variants search for the word at the editor cursor instead of the combo
        ''' box text.
        ''' </summary>
        FindNextSelected
        FindPrevious
        FindPreviousSelected
    End Enum

    ''' <summary>
    ''' Passed to GetNextSyntaxEdit so the host knows which set of editors to step through.
    ''' </summary>
    Enum eSearchTarget
        AllOpenFiles
        AllProjectFiles
    End Enum

    ''' <summary>
    ''' Shared by all instances, so options, bookmark flag and both history lists outlive a single
    ''' dialog and are restored on the next Execute while hidden.
    ''' </summary>
    Private Shared mySearchSettings As New SearchSettings()

    ''' <summary>
    ''' True until a match is recorded by TextFound; Init sets it again. While True, Find starts a
    ''' fresh search instead of continuing.
    ''' </summary>
    Private firstSearch As Boolean = True
    Private myIsReplace As Boolean
    ''' <summary>
    ''' Editor currently searched; Nothing after NeuesEditFenster(Nothing), which makes Find and the
    ''' buttons return early.
    ''' </summary>
    Private mySearch As SyntaxEdit
    Private findTextAtCursor As Boolean
    ''' <summary>
    ''' Holds the full option set last assigned, so DontSave, ContinueSearch and DontReplace, which
    ''' have no control, are passed through by the Options getter.
    ''' </summary>
    Private myOptions As SearchOptions
    Private myClearBookmarks As Boolean
    ''' <summary>
    ''' Editor where a search across editors began; the cycle stops when the host hands it back. It
    ''' starts as a fresh instance, so until it is set no editor from the host compares equal to it.
    ''' </summary>
    Private firstSyntaxEdit As New SyntaxEdit()
    ''' <summary>
    ''' Options and text at the last hit; Find continues with FindNext or FindPrevious only while
    ''' both still match.
    ''' </summary>
    Private saveOptions As SearchOptions
    Private saveText As String = ""
    ''' <summary>
    ''' Caret position and selection length saved from a combo box, used when menu items insert
    ''' regex tokens.
    ''' </summary>
    Private Class cSelection
        Public Start As Integer = 0
        Public Laenge As Integer = 0
    End Class
    Private SelFindWhat As New cSelection, SelReplaceWith As New cSelection
    ''' <summary>
    ''' Strips every "&amp;" mnemonic marker from a caption so it can be used as the window title.
    ''' </summary>
    Private Function ExcludeAmpersand(ByVal AText As String) As String
        Dim i As Integer
        Dim tmp As String = AText

        i = tmp.IndexOf("&")
        Do While i >= 0
            tmp = tmp.Remove(i, 1)
            i = tmp.IndexOf("&")
        Loop
        Return tmp
    End Function

    '' Protected
    Protected Sub ReplaceChanged()
        ' delta is positive when entering replace mode and negative when leaving, so the controls
        ' below the replace row and the form height move by one row. The shifts only stay balanced
        ' because IsReplace calls this on real changes only.
        Dim delta As Integer = CType(IIf(IsReplace, cbReplaceWith.Height + 4, -(cbReplaceWith.Height + 4)), Integer)
        Me.Text = ExcludeAmpersand(CStr(IIf(IsReplace, _
                                    DlgReplaceCaption, _
                                    DlgSearchCaption)))

        laReplaceWith.Visible = IsReplace
        cbReplaceWith.Visible = IsReplace
        btReplacePopup.Visible = IsReplace
        btReplaceAll.Visible = IsReplace
        btReplace.Text = CStr(IIf(IsReplace, _
                            ReplaceCaption, ReplaceCaption & "  »"))
        btPopup.Enabled = chbUseRegularExpressions.Checked
        btReplacePopup.Enabled = chbUseRegularExpressions.Checked
        pnlSearch.Top += delta
        btMarkAll.Top += delta
        btClose.Top += delta
        btHelp.Top += delta
        Me.Height += delta
    End Sub


    ''' <summary>
    ''' findText is ByVal, so FixCarriageReturn changes only the local copy. Multiline is added only
    ''' when that copy contains the escaped text "\r\n", e.g. "a\nb" becomes "a\r\nb" and turns
    ''' Multiline on.
    ''' </summary>
    Private Function GetRegexOptions(ByVal findText As String) As RegexOptions
        FixCarriageReturn(findText)
        Return CType(CInt(IIf(chbSearchUp.Checked, _
            RegexOptions.RightToLeft, 0)) Or _
            CInt(IIf(Not chbMatchCase.Checked, _
            RegexOptions.IgnoreCase, 0)) Or _
            CInt(IIf(Not findText Is Nothing And findText.IndexOf("\r\n") >= 0, _
            RegexOptions.Multiline, 0)), RegexOptions)
    End Function


    ''' <summary>
    ''' Counts the backslashes directly before index; an odd count means the character is escaped.
    ''' For "\n" one backslash gives True; for "\\n" two give False.
    ''' </summary>
    Private Function IsEscapeChar(ByVal s As String, ByVal index As Integer) As Boolean
        Dim bEscape As Boolean = False
        Dim c As String
        While index > 0
            c = s(index - 1)
            If c <> "\" Then Exit While
            bEscape = Not bEscape
            index -= 1
        End While
        Return bEscape
    End Function

    ''' <summary>
    ''' Scans from the end, replacing each escaped ch and its backslash with replacement. Index 0 is
    ''' skipped because no backslash can precede it. Example: "a\nb" with "n" and "\r\n" becomes
    ''' "a\r\nb".
    ''' </summary>
    Private Sub ReplaceChar(ByRef s As String, ByVal ch As Char, ByVal replacement As String)
        Dim index As Integer = s.Length - 1
        While index > 0
            If s.Chars(index) = ch And IsEscapeChar(s, index) Then
                ' Removing and inserting at index - 1 leaves all earlier positions unchanged, so
                ' the backward scan stays valid.
                s = s.Remove(index - 1, 2)
                If replacement <> String.Empty Then
                    s = s.Insert(index - 1, replacement)
                End If
            End If
            index -= 1
        End While
    End Sub


    ''' <summary>
    ''' The order matters: removing escaped "\r" first means both "\n" and "\r\n" end up as "\r\n".
    ''' Reversed, "\r\n" would become "\r\r\n" and then lose both "\r" escapes.
    ''' </summary>
    Private Sub FixCarriageReturn(ByRef s As String)
        ReplaceChar(s, "r"c, String.Empty)
        ReplaceChar(s, "n"c, "\r\n")
    End Sub

    ''' <summary>
    ''' Returns Nothing when regular expressions are off or the pattern fails to compile; the
    ''' failure is also sent to ErrorHandler.
    ''' </summary>
    Private Function GetExpression() As Regex
        Dim expression As Regex = Nothing
        If chbUseRegularExpressions.Checked Then
            Try
                Dim pattern As String = cbFindWhat.Text
                FixCarriageReturn(pattern)
                expression = New Regex(pattern, GetRegexOptions(cbFindWhat.Text))
            Catch ex As Exception
                expression = Nothing
                ErrorHandler.Error(ex)
            End Try
        End If
        Return expression
    End Function

    ''' <summary>
    ''' Builds the same Regex as GetExpression only to test it. Callers use the result to skip a
    ''' search and to keep invalid patterns out of the history.
    ''' </summary>
    Private Function IsExpressionValid() As Boolean
        Dim result As Boolean = True
        If chbUseRegularExpressions.Checked Then
            Try
                Dim pattern As String = cbFindWhat.Text
                FixCarriageReturn(pattern)
                Dim expression As New Regex(pattern, _
                                            GetRegexOptions(cbFindWhat.Text))
            Catch ex As Exception
                result = False
                ErrorHandler.Error(ex)
            End Try
        End If
        Return result
    End Function


    ''' <summary>
    ''' Keeps the list most recent first without duplicates: every existing copy is removed and s
    ''' goes to index 0. For example, adding "a" to ["b","a"] gives ["a","b"]. Empty text is
    ''' ignored.
    ''' </summary>
    Private Sub AddToHistory(ByVal List As IList, ByVal s As String)
        If s <> String.Empty Then
            Dim index As Integer = List.IndexOf(s)
            While index >= 0
                List.RemoveAt(index)
                index = List.IndexOf(s)
            End While
            List.Insert(0, s)
        End If
    End Sub


    Private Sub AddToHistory()
        If cbFindWhat.Text <> String.Empty Then
            AddToHistory(cbFindWhat.Items, cbFindWhat.Text)
            ' Selecting index 0 shows the entry just inserted, so the combo text is unchanged.
            cbFindWhat.SelectedIndex = 0
        End If
        If IsReplace And (cbReplaceWith.Text <> String.Empty) Then
            AddToHistory(cbReplaceWith.Items, cbReplaceWith.Text)
            cbReplaceWith.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Records the state that Find compares on the next call to decide whether to continue the
    ''' previous search.
    ''' </summary>
    Private Sub TextFound()
        firstSearch = False
        saveOptions = Options
        saveText = cbFindWhat.Text
    End Sub

    ''' <summary>
    ''' Opens the regex token menu at the button's top left corner; its items are handled by
    ''' miRegexToken_Click.
    ''' </summary>
    Private Sub btPopup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btPopup.Click
        cmFind.Show(CType(sender, Control), New Point(0, 0))
    End Sub

    ''' <summary>
    ''' The search direction comes from the Search Up box. History is updated after searching, and
    ''' only for a pattern that compiles.
    ''' </summary>
    Private Sub btFindNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btFindNext.Click
        If chbSearchUp.Checked Then
            Find(eSearchOption.FindPrevious)
        Else
            Find(eSearchOption.FindNext)
        End If
        If IsExpressionValid() Then
            AddToHistory()
        End If
        cbFindWhat.Focus()
    End Sub


    ''' <summary>
    ''' On a hit, moves the dialog off the match, raises FoundText and records the hit, then returns
    ''' False. On a miss, asks the host for the next editor. If one is given and it is not the
    ''' starting editor, it switches to it and returns True, so the caller's loop searches again
    ''' there.
    ''' </summary>
    Private Function weiterImNaechstenEdit(ByVal bGefunden As Boolean) As Boolean
        Dim NextSyntaxEdit As SyntaxEdit = Nothing, bWeitermachen As Boolean = False

        If bGefunden Then
            ' The selection rectangle is widened by one character on each side and converted to
            ' screen coordinates, to match the dialog's Bounds.
            If Me.Visible Then
                Dim MySelection As Rectangle = mySearch.Selection.GetSelectionRectInPixels()
                MySelection.Inflate(mySearch.Painter.FontWidth, 0)
                MySelection.Location = mySearch.PointToScreen(MySelection.Location)
                EnsureVisible(MySelection)
            End If
            RaiseEvent FoundText(Me, mySearch)
            TextFound()
        Else
            If rbSearchAllOpen.Checked Then
                RaiseEvent GetNextSyntaxEdit(Me, NextSyntaxEdit, mySearch, eSearchTarget.AllOpenFiles)
            End If
            If rbSearchProject.Checked Then
                RaiseEvent GetNextSyntaxEdit(Me, NextSyntaxEdit, mySearch, eSearchTarget.AllProjectFiles)
            End If
            ' Reaching the starting editor again, or getting no editor, ends the cycle.
            If Not (NextSyntaxEdit Is Nothing) And NextSyntaxEdit IsNot firstSyntaxEdit Then
                SyntaxEditWechsel(NextSyntaxEdit)
                bWeitermachen = True
            Else
                ShowNotFound()
                ' The current editor becomes the new start, so the next search across editors runs
                ' one full cycle from here.
                firstSyntaxEdit = mySearch
            End If
        End If

        Return bWeitermachen
    End Function

    ''' <summary>
    ''' Init resets the continuation state, so the first search in the new editor is always a fresh
    ''' Find.
    ''' </summary>
    Private Sub SyntaxEditWechsel(ByVal SE As SyntaxEdit)
        mySearch = SE
        Init()
    End Sub

    ''' <summary>
    ''' Does nothing unless rect overlaps the dialog. Otherwise the dialog goes below the match if
    ''' it fits in the working area, else above it, clamped to 0. Example: bottom 500, dialog height
    ''' 300, working height 1000 puts Top at 500. The same rule places it right or left.
    ''' </summary>
    Private Sub EnsureVisible(ByVal rect As Rectangle)
        Dim Intersection As Rectangle = rect
        Intersection.Intersect(Me.Bounds)

        If Intersection.IsEmpty Then Exit Sub

        If rect.Bottom + Me.Height < SystemInformation.WorkingArea.Height Then
            Me.Top = rect.Bottom
        Else
            Me.Top = Math.Max(rect.Top - Me.Height, 0)
        End If

        If rect.Right + Me.Width < SystemInformation.WorkingArea.Width Then
            Me.Left = rect.Right
        Else
            Me.Left = Math.Max(rect.Left - Me.Width, 0)
        End If
    End Sub

    Private Sub btReplace_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btReplace.Click
        Dim r As Boolean
        ' While in find mode the first click only expands the dialog into replace mode.
        If Not IsReplace Then
            IsReplace = True
        Else
            If IsExpressionValid() Then
                AddToHistory()
                If Not (mySearch Is Nothing) Then
                    Dim foundMatch As Match = Nothing
                    Dim sOptions As SearchOptions = Options
                    ' The current match is replaced only when it comes from a previous search for
                    ' the same text. Otherwise the click only finds the next match, so replacing
                    ' takes a find click and then a replace click.
                    If (Not mySearch.FirstSearch) And (cbFindWhat.Text = saveText) And mySearch.NeedReplaceCurrent(foundMatch) Then
                        ' When ReplaceCurrent returns False, r stays False and the loop below
                        ' treats it as a miss.
                        If mySearch.ReplaceCurrent(cbReplaceWith.Text, sOptions, foundMatch) Then
                            If (Options And SearchOptions.SearchUp) <> 0 Then
                                r = mySearch.FindPrevious()
                            Else
                                r = mySearch.FindNext()
                            End If
                        End If
                    Else
                        r = mySearch.Find(cbFindWhat.Text, sOptions, GetExpression())
                    End If

                    ' Follows the miss to further editors, doing a fresh Find in each until a
                    ' match is found or the cycle ends.
                    While weiterImNaechstenEdit(r)
                        r = mySearch.Find(cbFindWhat.Text, sOptions, GetExpression())
                    End While
                End If
            End If
        End If
    End Sub

    Private Sub btReplaceAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btReplaceAll.Click
        Dim NextSyntaxEdit As SyntaxEdit = Nothing
        Dim r As Boolean = False

        If Not IsExpressionValid() Then Exit Sub
        AddToHistory()
        If mySearch Is Nothing Then Exit Sub
        Dim foundMatch As Match = Nothing
        Dim sOptions As SearchOptions = Options

        ' i sums the counts from all editors; AnzahlImEditor receives the count for one editor at
        ' a time.
        Dim i As Integer = 0, AnzahlImEditor As Integer
        ' A pending current match is replaced first and counted as 1 before ReplaceAll handles the
        ' rest.
        If (Not mySearch.FirstSearch) And (cbFindWhat.Text = saveText) And mySearch.NeedReplaceCurrent(foundMatch) Then
            If mySearch.ReplaceCurrent(cbReplaceWith.Text, sOptions, foundMatch) Then i = 1
        End If
        Dim b As Boolean = mySearch.ReplaceAll(cbFindWhat.Text, cbReplaceWith.Text, _
                                               Options, GetExpression, AnzahlImEditor, r)
        If b Then
            i += AnzahlImEditor
        End If

        ' Only the all open files scope walks other editors. FoundText is raised for each editor
        ' so the host can show it, and the walk ends on Nothing or on the starting editor.
        If rbSearchAllOpen.Checked Then
            firstSyntaxEdit = mySearch
            ' r comes back ByRef from ReplaceAll; the walk goes on only while it stays False.
            Do While Not r
                RaiseEvent GetNextSyntaxEdit(Me, NextSyntaxEdit, mySearch, eSearchTarget.AllOpenFiles)
                If NextSyntaxEdit Is Nothing OrElse NextSyntaxEdit Is firstSyntaxEdit Then Exit Do

                SyntaxEditWechsel(NextSyntaxEdit)
                RaiseEvent FoundText(Me, mySearch)
                b = mySearch.ReplaceAll(cbFindWhat.Text, cbReplaceWith.Text, _
                                        Options, GetExpression, AnzahlImEditor, r)
                If b Then i += AnzahlImEditor
            Loop
        End If
        ' The count message wins; the not-found message is shown only when nothing was replaced
        ' and r is still False.
        If i > 0 Then
            MessageBox.Show(Me, String.Format(OccurencesReplaced, i), Me.Text)
        ElseIf Not r Then
            MessageBox.Show(Me, String.Format(StringNotFound, cbFindWhat.Text), Me.Text)
        End If
    End Sub

    ''' <summary>
    ''' Marks matches in the current editor and, for all open files, in every editor the host hands
    ''' over. For the project scope the work is left to the host through the event.
    ''' </summary>
    Private Sub btMarkAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btMarkAll.Click
        If Not IsExpressionValid() Then
            Exit Sub
        End If
        Dim NextSyntaxEdit As SyntaxEdit = Nothing
        If Not (mySearch Is Nothing) Then
            mySearch.MarkAll(cbFindWhat.Text, Options, GetExpression(), myClearBookmarks)
            If rbSearchAllOpen.Checked Then
                firstSyntaxEdit = mySearch
                ' NextSyntaxEdit starts as Nothing, so the body runs at least once. When the host
                ' wraps around, the starting editor is switched to and marked before the test ends
                ' the loop. With editors A and B the marks go A, B, A, and mySearch ends on A.
                Do While (NextSyntaxEdit IsNot firstSyntaxEdit)
                    RaiseEvent GetNextSyntaxEdit(Me, NextSyntaxEdit, mySearch, eSearchTarget.AllOpenFiles)
                    If NextSyntaxEdit Is Nothing Then Exit Do

                    SyntaxEditWechsel(NextSyntaxEdit)
                    mySearch.MarkAll(cbFindWhat.Text, Options, GetExpression(), _
                                    myClearBookmarks)
                Loop
            End If
            If rbSearchProject.Checked Then
                RaiseEvent GetNextSyntaxEdit(Me, NextSyntaxEdit, mySearch, eSearchTarget.AllProjectFiles)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Token menus only make sense for regular expressions, so both popup buttons follow this box.
    ''' </summary>
    Private Sub chbUseRegularExpressions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles chbUseRegularExpressions.Click
        btPopup.Enabled = chbUseRegularExpressions.Checked
        btReplacePopup.Enabled = chbUseRegularExpressions.Checked
    End Sub

    ''' <summary>
    ''' Close raises FormClosing, which saves the settings and hides the dialog instead of disposing
    ''' it.
    ''' </summary>
    Private Sub btClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btClose.Click
        Close()
    End Sub

    Private Sub ShowNotFound()
        ' Text that matches the last hit means the search wrapped without finding anything new.
        ' Any other text was never found.
        If cbFindWhat.Text = saveText Then
            MessageBox.Show(Me, String.Format(SearchReachedStartPos, cbFindWhat.Text), Me.Text)
        Else
            MessageBox.Show(Me, String.Format(StringNotFound, cbFindWhat.Text), Me.Text)
        End If
        cbFindWhat.Focus()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' On first load with an empty search box, the most recent history entry is preselected.
        If cbFindWhat.Text = String.Empty And cbFindWhat.Items.Count > 0 Then
            cbFindWhat.SelectedIndex = 0
        End If
    End Sub

    Private Sub miRegexToken_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles miBeginLine.Click, miEndLine.Click, miLineBreak.Click, _
            miOneCharInSet.Click, miOneCharNotInSet.Click, miOneOrMore.Click, _
            miOr.Click, miSingleChar.Click, miTag.Click, miZeroOrMore.Click, _
            miEscape.Click

        ' Inserts the token before the first space of the item's text, such as "[^]" from "[^] Any
        ' one character not in the set". Text without a space is inserted whole. It replaces the
        ' range saved from the combo box's last click or key-up, because the combo box loses its
        ' selection when the menu opens. The saved range then becomes the caret after the token,
        ' so a further token follows it.
        Dim s As String = CType(sender, MenuItem).Text.Trim()
        Dim i As Integer = s.IndexOf(" "c)
        If i > 0 Then s = s.Substring(0, i)
        cbFindWhat.Text = cbFindWhat.Text.Remove(SelFindWhat.Start, SelFindWhat.Laenge)
        cbFindWhat.Text = cbFindWhat.Text.Insert(SelFindWhat.Start, s)
        SelFindWhat.Start += s.Length
        SelFindWhat.Laenge = 0
    End Sub
    '
    '' Private
    Private Sub Init()
        ' Clears the continuation state used by Find, and swaps a selection-only scope for the
        ' current document scope.
        firstSearch = True
        saveOptions = 0
        saveText = String.Empty
        If rbSelectionOnly.Checked Then
            rbSearchCurrent.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Fills captions from QWhale's StringConsts; called from the Load handler.
    ''' </summary>
    Private Sub LoadFromResource()
        laFindWhat.Text = FindWhatCaption
        laReplaceWith.Text = ReplaceWithCaption
        chbMatchCase.Text = MatchCaseCaption
        chbMatchWholeWord.Text = MatchWholeWordCaption
        chbSearchHiddenText.Text = SearchHiddenTextCaption
        chbSearchUp.Text = SearchUpCaption
        chbUseRegularExpressions.Text = UseRegularExpressionsCaption
        chbPromptOnReplace.Text = PromptOnReplaceCaption
        gbSearch.Text = SearchCaption
        rbFromCursor.Text = FromCursorCaption
        rbEntireScope.Text = EntireScopeCaption
        rbSelectionOnly.Text = SelectionOnlyCaption
        btFindNext.Text = FindNextCaption
        btReplaceAll.Text = ReplaceAllCaption
        btMarkAll.Text = MarkAllCaption
        btClose.Text = CloseCaption
        btHelp.Text = HelpCaption
        miSingleChar.Text = SingleCharCaption
        miZeroOrMore.Text = ZeroOrMoreCaption
        miOneOrMore.Text = OneOrMoreCaption
        miBeginLine.Text = BeginLineCaption
        miEndLine.Text = EndLineCaption
        miLineBreak.Text = LineBreakCaption
        miOneCharInSet.Text = OneCharInSetCaption
        miOneCharNotInSet.Text = OneCharNotInSetCaption
        miOr.Text = OrCaption
        miEscape.Text = EscapeCaption
        miTag.Text = TagCaption
        miFindWhatText.Text = FindWhatTextCaption
        ' "${1}" is a literal "$" followed by argument 1, so item n reads "$n", a space, then the
        ' caption and n. The click handler keeps only the text before the first space, i.e. "$n".
        miTaggedExpression1.Text = String.Format("${1} {0} {1}", TagExpressionCaption, 1)
        miTaggedExpression2.Text = String.Format("${1} {0} {1}", TagExpressionCaption, 2)
        miTaggedExpression3.Text = String.Format("${1} {0} {1}", TagExpressionCaption, 3)
        miTaggedExpression4.Text = String.Format("${1} {0} {1}", TagExpressionCaption, 4)
        miTaggedExpression5.Text = String.Format("${1} {0} {1}", TagExpressionCaption, 5)
        miTaggedExpression6.Text = String.Format("${1} {0} {1}", TagExpressionCaption, 6)
        miTaggedExpression7.Text = String.Format("${1} {0} {1}", TagExpressionCaption, 7)
        miTaggedExpression8.Text = String.Format("${1} {0} {1}", TagExpressionCaption, 8)
        miTaggedExpression9.Text = String.Format("${1} {0} {1}", TagExpressionCaption, 9)
    End Sub

    ''' <summary>
    ''' Opens the replace token menu; its items are handled by miFindWhatText_Click.
    ''' </summary>
    Private Sub btReplacePopup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btReplacePopup.Click
        cmReplace.Show(CType(sender, Control), New Point(0, 0))
    End Sub

    Private Sub miFindWhatText_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles miFindWhatText.Click, miTaggedExpression1.Click, miTaggedExpression2.Click, _
        miTaggedExpression3.Click, miTaggedExpression4.Click, miTaggedExpression5.Click, _
        miTaggedExpression6.Click, miTaggedExpression7.Click, miTaggedExpression8.Click, _
        miTaggedExpression9.Click
        ' Works like miRegexToken_Click, but for the replace box and its saved range
        ' SelReplaceWith, inserting the text before the first space, e.g. "$3".
        Dim s As String = CType(sender, MenuItem).Text.Trim()
        Dim i As Integer = s.IndexOf(" "c)
        If i > 0 Then s = s.Substring(0, i)
        cbReplaceWith.Text = cbReplaceWith.Text.Remove(SelReplaceWith.Start, SelReplaceWith.Laenge)
        cbReplaceWith.Text = cbReplaceWith.Text.Insert(SelReplaceWith.Start, s)
        SelReplaceWith.Start += s.Length
        SelReplaceWith.Laenge = 0
    End Sub

    '' Constructors
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' myIsReplace is False here, so this first call removes the replace row from the designer
        ' layout.
        ReplaceChanged()
        ' Default options. ContinueSearch is kept in myOptions because no control holds it.
        Options = SearchOptions.SearchHiddenText Or SearchOptions.FindTextAtCursor Or SearchOptions.ContinueSearch
    End Sub

    '
    '' Properties
    Public Property Options() As SearchOptions
        Get
            ' Combines checkbox, radio button and findTextAtCursor states with the three
            ' pass-through flags kept in myOptions.
            Return CType(CInt(IIf(chbMatchCase.Checked, SearchOptions.MatchCase, 0)) Or _
                            CInt(IIf(chbMatchWholeWord.Checked, SearchOptions.MatchWholeWord, 0)) Or _
                            CInt(IIf(chbSearchHiddenText.Checked, SearchOptions.SearchHiddenText, 0)) Or _
                            CInt(IIf(chbSearchUp.Checked, SearchOptions.SearchUp, 0)) Or _
                            CInt(IIf(chbUseRegularExpressions.Checked, SearchOptions.RegularExpression, 0)) Or _
                            CInt(IIf(rbEntireScope.Checked, SearchOptions.EntireScope, 0)) Or _
                            CInt(IIf(rbSelectionOnly.Checked, SearchOptions.SelectionOnly, 0)) Or _
                            CInt(IIf(findTextAtCursor, SearchOptions.FindTextAtCursor, 0)) Or _
                            CInt(IIf(chbPromptOnReplace.Checked, SearchOptions.PromptOnReplace, 0)) Or _
                            CInt(IIf((myOptions And SearchOptions.DontSave) <> 0, SearchOptions.DontSave, 0)) Or _
                            CInt(IIf((myOptions And SearchOptions.ContinueSearch) <> 0, SearchOptions.ContinueSearch, 0)) Or _
                            CInt(IIf((myOptions And SearchOptions.DontReplace) <> 0, SearchOptions.DontReplace, 0)), _
                           SearchOptions)
        End Get
        Set(ByVal Value As SearchOptions)
            ' The whole value is stored so the getter can return the pass-through flags later.
            myOptions = Value
            chbMatchCase.Checked = (Value And SearchOptions.MatchCase) <> 0
            chbMatchWholeWord.Checked = (Value And SearchOptions.MatchWholeWord) <> 0
            chbSearchHiddenText.Checked = (Value And SearchOptions.SearchHiddenText) <> 0
            chbSearchUp.Checked = (Value And SearchOptions.SearchUp) <> 0
            chbUseRegularExpressions.Checked = (Value And SearchOptions.RegularExpression) <> 0
            rbEntireScope.Checked = (Value And SearchOptions.EntireScope) <> 0
            rbSelectionOnly.Checked = (Value And SearchOptions.SelectionOnly) <> 0
            btPopup.Enabled = chbUseRegularExpressions.Checked
            findTextAtCursor = (Value And SearchOptions.FindTextAtCursor) <> 0
            chbPromptOnReplace.Checked = (Value And SearchOptions.PromptOnReplace) <> 0
            ' Current document is selected whenever no other scope is checked, so exactly one
            ' scope shows.
            rbSearchCurrent.Checked = Not (rbSearchAllOpen.Checked Or rbSearchProject.Checked Or rbSelectionOnly.Checked)
        End Set
    End Property

    Public Property IsReplace() As Boolean
        Get
            Return myIsReplace
        End Get
        Set(ByVal Value As Boolean)
            ' Only a real change calls ReplaceChanged, which keeps the paired layout shifts from
            ' adding up.
            If myIsReplace <> Value Then
                myIsReplace = Value
                ReplaceChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Clears ToList, then copies items in order; moves history between the shared settings and the
    ''' combo boxes.
    ''' </summary>
    Private Sub CopyList(ByVal FromList As IList, ByVal ToList As IList)
        Dim s As Object
        ToList.Clear()
        For Each s In FromList
            ToList.Add(s)
        Next s
    End Sub


    ''' <summary>
    ''' Toggles value in the shared options: sets the bits if none are set, otherwise clears them.
    ''' </summary>
    Private Sub CheckOption(ByVal value As SearchOptions)
        If (mySearchSettings.SearchOptions And value) = 0 Then
            mySearchSettings.SearchOptions = _
                mySearchSettings.SearchOptions Or value
        Else
            mySearchSettings.SearchOptions = _
                mySearchSettings.SearchOptions And (Not value)
        End If
    End Sub


    '======================================================================
    Private Function Execute(ByVal isModal As Boolean, ByVal doReplace As Boolean) As DialogResult
        Dim s As String = String.Empty
        ' s receives the editor's selected text ByRef; a selection counts only if it is not blank.
        Dim canSearchSelection As Boolean = _
            mySearch.CanSearchSelection(s) And (s.Trim() <> String.Empty)
        ' A selection that splits into one piece, or two with an empty second, becomes search
        ' text. Any other selection turns on Selection Only instead.
        Dim aSearchText As String() = StrItem.Split(s)
        Dim searchTextValid As Boolean = canSearchSelection And aSearchText.Length <= 1
        If aSearchText.Length = 2 AndAlso aSearchText(1) = "" Then
            searchTextValid = True
        End If
        ' Settings are loaded only when the dialog is hidden, so reopening a visible dialog keeps
        ' the user's current entries.
        If Not Visible Then
            myClearBookmarks = mySearchSettings.ClearBookmarks
            If canSearchSelection And Not searchTextValid Then
                Options = Options Or SearchOptions.SelectionOnly
            Else
                Options = Options And (Not SearchOptions.SelectionOnly)
            End If

            CopyList(mySearchSettings.SearchList, cbFindWhat.Items)
            CopyList(mySearchSettings.ReplaceList, cbReplaceWith.Items)
        End If

        If canSearchSelection Then
            s = s.Trim()
            If searchTextValid Then
                If s <> String.Empty Then
                    cbFindWhat.Text = s
                End If
            Else
                ' A selection used as the search scope must not also become the search text.
                s = String.Empty
            End If
        Else
            ' A whitespace-only selection leaves s non-empty, which skips this fallback to the
            ' word at the cursor.
            If (mySearchSettings.SearchOptions And _
            SearchOptions.FindTextAtCursor) <> 0 And s = String.Empty Then
                s = mySearch.GetTextToSearchAtCursor().Trim()
                If s <> String.Empty Then
                    cbFindWhat.Text = s
                End If
            End If
        End If

        ' Switching mode here adjusts the layout and caption before the form is shown.
        IsReplace = doReplace

        If isModal Then
            Return ShowDialog()
        Else
            ' Without an owner, TopMost keeps the non-modal dialog above the editor. An owned form
            ' already stays above its owner.
            If Owner Is Nothing Then
                TopMost = True
            Else
                TopMost = False
            End If
            Show()
            cbFindWhat.Focus()
            Return DialogResult.None
        End If

    End Function

    ''' <summary>
    ''' Called by the host when the active editor changes. A new editor resets the continuation
    ''' state, drops Selection Only from the shared options, passes those options to the editor, and
    ''' becomes the start of any search across editors.
    ''' </summary>
    Public Sub NeuesEditFenster(ByVal search As SyntaxEdit)
        If Not search Is Nothing Then
            If mySearch IsNot search Then
                SyntaxEditWechsel(search)
                mySearchSettings.SearchOptions = _
                    mySearchSettings.SearchOptions And (Not SearchOptions.SelectionOnly)
                mySearch.SearchOptions = mySearchSettings.SearchOptions
                firstSyntaxEdit = search
            End If
        Else
            If Me.Visible Then
                Me.Hide()
            End If
            ' With no editor the dialog hides, and later searches exit early until a new editor
            ' arrives.
            mySearch = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Find only opens the dialog. The other values search directly, continuing the last search
    ''' when the editor and dialog are past their first search and text and options are unchanged,
    ''' and otherwise starting a fresh Find. The loop then moves through editors until a hit or the
    ''' end of the cycle.
    ''' </summary>
    Public Sub Find(ByVal SearchOption As eSearchOption)
        Dim bGefunden As Boolean, NextSyntaxEdit As SyntaxEdit = Nothing
        Dim sOptions As SearchOptions = Options, s As String = String.Empty, _
            doReplace As Boolean = False

        If mySearch Is Nothing Then Exit Sub
        If SearchOption = eSearchOption.Find Then
            Execute(False, doReplace)
        Else
            If Not IsExpressionValid() Then Exit Sub

            s = mySearch.GetTextToSearchAtCursor().Trim()
            ' The Selected variants search for the word at the cursor and always search the whole
            ' scope, never just the selection.
            If SearchOption = eSearchOption.FindNextSelected Or SearchOption = eSearchOption.FindPreviousSelected Then
                cbFindWhat.Text = s
                sOptions = sOptions And (Not SearchOptions.SelectionOnly)
            End If

            If Not SelectionOnlyValid(sOptions) Then Exit Sub

            ' Example: after "foo" is found, another FindNext with "foo" calls mySearch.FindNext;
            ' changing the text to "bar" starts a fresh Find.
            If Not (mySearch.FirstSearch Or firstSearch) And _
                (cbFindWhat.Text = saveText) And (sOptions = saveOptions) Then
                Select Case SearchOption
                    Case eSearchOption.FindNext, eSearchOption.FindNextSelected
                        bGefunden = mySearch.FindNext()
                    Case eSearchOption.FindPrevious, eSearchOption.FindPreviousSelected
                        bGefunden = mySearch.FindPrevious()
                End Select
            Else
                ' A fresh FindPreviousSelected forces SearchUp, since the Search Up box may be
                ' clear.
                sOptions = CInt(IIf(SearchOption = eSearchOption.FindPreviousSelected, _
                                    sOptions Or SearchOptions.SearchUp, sOptions))
                bGefunden = mySearch.Find(cbFindWhat.Text, sOptions, GetExpression())
            End If

            While weiterImNaechstenEdit(bGefunden)
                bGefunden = mySearch.Find(cbFindWhat.Text, sOptions, GetExpression())
            End While
        End If

    End Sub

    ''' <summary>
    ''' Owner affects TopMost in Execute and which form gets focus on close.
    ''' </summary>
    Public Sub Find(ByVal Owner As Form, ByVal SearchOption As eSearchOption)
        Me.Owner = Owner
        Find(SearchOption)
    End Sub

    ''' <summary>
    ''' Opens the dialog non-modally in replace mode.
    ''' </summary>
    Public Sub Replace()
        Execute(False, True)
    End Sub

    Public Sub Replace(ByVal owner As Form)
        Me.Owner = owner
        Replace()
    End Sub

    ''' <summary>
    ''' When Selection Only is requested without a non-blank selection, warns the user and returns
    ''' False so the search is skipped.
    ''' </summary>
    Public Function SelectionOnlyValid(ByVal opt As SearchOptions) As Boolean
        Dim result As Boolean = True

        If (opt And SearchOptions.SelectionOnly) <> 0 Then
            Dim s As String = String.Empty
            Dim canSearchSelection As Boolean = _
                mySearch.CanSearchSelection(s) And (s.Trim() <> String.Empty)

            If Not canSearchSelection Then
                result = False
                MessageBox.Show(Me, "Please select some text before using the 'Selection Only' search option", _
                    Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

        Return result
    End Function

    Private Sub cbFindWhat_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cbFindWhat.Click

        ' The range is saved on every click and key release because the combo box loses its
        ' selection when a token menu opens.
        saveSelection(sender, SelFindWhat)
    End Sub

    Private Sub cbFindWhat_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cbFindWhat.KeyUp
        saveSelection(sender, SelFindWhat)
    End Sub

    ''' <summary>
    ''' Reads the combo's current caret and selection length into Sel for the token insert handlers.
    ''' </summary>
    Private Sub saveSelection(ByVal sender As Object, ByRef Sel As cSelection)
        Sel.Start = CType(sender, ComboBox).SelectionStart
        Sel.Laenge = CType(sender, ComboBox).SelectionLength
    End Sub

    Private Sub cbReplaceWith_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cbReplaceWith.Click

        saveSelection(sender, SelReplaceWith)
    End Sub

    Private Sub cbReplaceWith_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cbReplaceWith.KeyUp
        saveSelection(sender, SelReplaceWith)
    End Sub

    ''' <summary>
    ''' Saves options, bookmark flag and both histories to the shared settings for the next Execute,
    ''' then returns focus to the owner.
    ''' </summary>
    Private Sub ADbasicSearchDialog_FormClosing(ByVal sender As Object, _
        ByVal e As FormClosingEventArgs) Handles Me.FormClosing

        mySearchSettings.SearchOptions = Options
        mySearchSettings.ClearBookmarks = myClearBookmarks
        CopyList(cbFindWhat.Items, mySearchSettings.SearchList)
        CopyList(cbReplaceWith.Items, mySearchSettings.ReplaceList)

        If Not Owner Is Nothing Then Owner.Focus()
        Me.Hide()
        ' A user close is turned into a hide, so this instance and its state can be shown again.
        ' Other close reasons let the form close.
        If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True

    End Sub

    ''' <summary>
    ''' Captions are set on load, after InitializeComponent has created the controls.
    ''' </summary>
    Private Sub ADbasicSearchDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        LoadFromResource()
    End Sub
    '
End Class
