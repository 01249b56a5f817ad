' Collects several helpers used by the editor front end. It includes a tab button that closes its
' editor window when the tab image is clicked, and an agent that mails exception reports on a
' background thread. Compiler output lines are parsed by regular expressions into typed
' ClassInfoZeile records that ClassInfoZeilen can show in a ListView. A recent-files list is kept
' in the current user's registry and mirrored into a menu. File deletes and copies can be queued
' and run later in one pass.
Imports System.Text.RegularExpressions

#Region "ClassExToolStripButton"
Public Class ClassExToolSTripButton
    Inherits System.Windows.Forms.ToolStripButton
    Public ImageRect As Rectangle
    Private _EditorFenster As FEditorFenster
    ''' <summary>
    ''' Shared by every tab and assigned to Image without checks, so both images should be set
    ''' before the first button is created or checked.
    ''' </summary>
    Public Shared imageEnabled As Image
    Public Shared imageDisabled As Image
    Public MouseOnImage As Boolean = False
    Public ReadOnly Property Editorfenster() As FEditorFenster
        Get
            Return _EditorFenster
        End Get
    End Property
    Protected Overrides Sub OnCheckedChanged(ByVal e As System.EventArgs)
        MyBase.OnCheckedChanged(e)
        If Checked Then
            Image = imageEnabled
        Else
            Image = imageDisabled
        End If
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' A left click inside ImageRect closes the editor window and skips the base handler, so
        ' MouseUp subscribers are not notified of that click. Mono hands in the point in the strip's
        ' coordinates, Windows in the tab's own.
        Dim Punkt As Point = If(Type.GetType("Mono.Runtime") Is Nothing, e.Location, e.Location - CType(Bounds.Location, Size))
        If e.Button = Windows.Forms.MouseButtons.Left AndAlso ImageRect.Contains(Punkt) Then
            If Not _EditorFenster Is Nothing Then
                _EditorFenster.Close()
                Return
            End If
        End If
        MyBase.OnMouseUp(e)
    End Sub
    Public Sub Update_ReiterText()
        If Not _EditorFenster Is Nothing Then
            _EditorFenster.ReitertextEintragen()
        End If
    End Sub
    ''' <summary>
    ''' Links the window and the tab both ways: the window learns its tab through Reiter, and the
    ''' button keeps the window for closing and text updates.
    ''' </summary>
    Public Sub New(ByVal EditorFenster As FEditorFenster)
        _EditorFenster = EditorFenster
        _EditorFenster.Reiter = Me
        Me.Image = imageDisabled
        Me.TextImageRelation = Windows.Forms.TextImageRelation.TextBeforeImage
    End Sub
End Class
#End Region

#Region "ClassFeedbackAgent"
''' <summary>
''' Builds a report with application version, user, machine and domain name, current directory and
''' drives, and mails it on a background thread. Send failures are swallowed. Each report gets
''' its own MailMessage.
''' </summary>
Public Class ClassFeedbackAgent
    Private _SendThread As Threading.Thread
    Private _MailMsg As Net.Mail.MailMessage
    Public Sub New()
        ' Serves only as a template; SendEmail copies its sender, first recipient and body
        ' encoding into a fresh MailMessage for every report.
        _MailMsg = New Net.Mail.MailMessage("reports@feedback.example", "support@feedback.example")
        With _MailMsg
            .BodyEncoding = System.Text.Encoding.UTF8
        End With
    End Sub
    Public Sub SendExceptionReport(ByVal Ex As Exception, ByVal Fensterinfo As String)
        Dim mystring As String = SettingsToString()

        mystring &= Ex.Message & vbNewLine
        mystring &= Ex.Source & vbNewLine
        mystring &= Ex.StackTrace & vbNewLine
        ' TargetSite comes from the exception's stack, so this line expects an exception that has
        ' actually been thrown.
        mystring &= Ex.TargetSite.ToString & vbNewLine

        SendEmail("Exception Report for ADbasic5: " & Ex.Message, mystring & Fensterinfo)
    End Sub
    Public Sub SendExceptionReport(ByVal ErrorText As String, ByVal Fensterinfo As String)
        Dim mystring As String = SettingsToString() & vbNewLine & ErrorText
        SendEmail("Exception Report for ADbasic5: Custom", mystring & Fensterinfo)
    End Sub
    Private Function SettingsToString() As String
        Dim s As String = ""
        s &= "Version : " & My.Application.Info.Version.ToString & vbNewLine
        s &= "Environment.UserName = " & Environment.UserName & vbNewLine & vbNewLine
        s &= "Environment.OSVersion.Platform = " & Environment.OSVersion.Platform.ToString & vbNewLine
        s &= "Environment.OSVersion.Version = " & Environment.OSVersion.Version.ToString & vbNewLine
        s &= "Environment.CurrentDirectory = " & Environment.CurrentDirectory & vbNewLine
        s &= "Environment.GetLogicalDrives = " & String.Join(", ", Environment.GetLogicalDrives) & vbNewLine
        s &= "Environment.MachineName = " & Environment.MachineName & vbNewLine
        s &= "Environment.UserDomainName = " & Environment.UserDomainName & vbNewLine
        s &= "Environment.Version = " & Environment.Version.ToString & vbNewLine
        s &= "Environment.WorkingSet = " & Environment.WorkingSet.ToString & vbNewLine & vbNewLine
        Return s
    End Function
    ''' <summary>
    ''' Runs on the worker thread started by SendEmail, using SmtpClient's default port; any
    ''' failure, including an aborted thread, ends up in the empty Catch.
    ''' </summary>
    Private Sub SendEmailThread(ByVal Msg As Net.Mail.MailMessage)
        Try
            With Msg
                Using Client As New Net.Mail.SmtpClient
                    Client.Host = ("mail.feedback.example")
                    Client.Send(Msg)
                End Using
            End With
        Catch ex As Exception
        End Try
    End Sub
    Private Sub SendEmail(ByVal Subject As String, ByVal Body As String)
        Try
            Dim Msg As New Net.Mail.MailMessage(_MailMsg.From, _MailMsg.To(0))
            Msg.BodyEncoding = _MailMsg.BodyEncoding
            ' MailMessage rejects subjects that contain line breaks, and exception messages can
            ' span several lines.
            Msg.Subject = Subject.Replace(vbCr, " ").Replace(vbLf, " ")
            Msg.Body = Body
            Try
                ' A previous send thread gets one second, and since nothing resets _SendThread
                ' once it has been set, it is then aborted, so at most one send thread is tracked
                ' at a time.
                If Not _SendThread Is Nothing Then Threading.Thread.Sleep(1000)
                If Not _SendThread Is Nothing Then
                    _SendThread.Abort()
                    _SendThread = Nothing
                End If
                If _SendThread Is Nothing Then
                    _SendThread = New Threading.Thread(Sub() SendEmailThread(Msg))
                    _SendThread.Start()
                End If
            Catch
                'there is no internet connection or so
            End Try
        Catch ex As Exception
        End Try
    End Sub
End Class
#End Region

#Region "ClassInfoOptimal"
Public Class ClassInfoZeilen
    Public Zeilen As List(Of ClassInfoZeile)
    ''' <summary>
    ''' Group 1 is the kind, 2 the message, 4 the line text, 6 the file and 8 the line number. The
    ''' file group starts with any two characters and then stops at a colon, so a drive prefix such
    ''' as "C:" still fits.
    ''' </summary>
    Private Shared Re_4 As New Regex("(Fehler: |Error: |Warnung: |Warning: )(.*)( line: | Zeile: )(.*)( file: ?| Datei: ?)(..[^:]*)( line no.: | Zeilennr.: )(\d*)", RegexOptions.IgnoreCase)
    Private Shared Re_2 As New Regex("(Fehler: |Error: |Warnung: |Warning: )(.*)( file: ?| Datei: ?)(..[^:]*)", RegexOptions.IgnoreCase)
    Public Sub New()
        Zeilen = New List(Of ClassInfoZeile)
    End Sub
    Public Sub add(ByVal Zeile As ClassInfoZeile)
        Zeilen.Add(Zeile)
    End Sub
    ''' <summary>
    ''' Group 1 still carries its trailing space, hence the Trim, e.g. "Error: " becomes "error:"
    ''' and maps to Fehler.
    ''' </summary>
    Private Function getTyp(ByVal M As Match) As ClassInfoZeile.eZeilenTyp
        Select Case M.Groups(1).Value.Trim.ToLower
            Case "fehler:", "error:"
                Return ClassInfoZeile.eZeilenTyp.Fehler
            Case "warnung:", "warning:"
                Return ClassInfoZeile.eZeilenTyp.Warnung
            Case Else
                Return ClassInfoZeile.eZeilenTyp.Text
        End Select
    End Function
    ''' <summary>
    ''' Tries the full pattern first, then the one without a line number, then keeps the text as a
    ''' plain line. For example, "Error: Unknown command line: FOO file: C:\x\a.bas line no.: 12"
    ''' gives Fehler, message "Unknown command", line text "FOO", file a.bas in C:\x and number 12.
    ''' </summary>
    Public Sub add(ByVal Text As String, ByVal Einruecken As Boolean)
        Dim Meldung As String
        Dim Datei As String
        Dim m As Match = Re_4.Match(Text)

        If m.Success Then
            Meldung = m.Groups(2).Value
            Dim DateiZeile As String = m.Groups(4).Value
            Datei = m.Groups(6).Value.Trim
            Dim ZeilennummerS As String = m.Groups(8).Value
            ' Group 8 may match no digits, in which case Parse throws and the line number stays
            ' -1.
            Dim Zeilennummer As Integer = -1
            Try
                Zeilennummer = Integer.Parse(ZeilennummerS)
            Catch ex As Exception
            End Try
            If Einruecken = True Then Meldung = "    " & Meldung
            Me.add(New ClassInfoZeile(getTyp(m), Meldung, DateiZeile, Datei, Zeilennummer, Text))
            Return
        End If
        m = Re_2.Match(Text)
        If m.Success Then
            Meldung = m.Groups(2).Value
            Datei = m.Groups(4).Value.Trim
            If Einruecken = True Then Meldung = "    " & Meldung
            Me.add(New ClassInfoZeile(getTyp(m), Meldung, Datei, Text))
            Return
        End If
        ' Only in this plain case does the indent also reach Originalzeile, because the modified
        ' Text is passed as both arguments.
        If Einruecken = True Then Text = "    " & Text
        Me.add(New ClassInfoZeile(Text, Text))
    End Sub
    Public Sub Clear()
        Zeilen.Clear()
    End Sub
    ''' <summary>
    ''' Copies each line through ClassInfoZeile.Clone, so changing the copy's lines leaves the
    ''' originals untouched.
    ''' </summary>
    Public Function Clone() As ClassInfoZeilen
        Dim Info As New ClassInfoZeilen
        For Each z As ClassInfoZeile In Zeilen
            Info.add(z.Clone)
        Next
        Return Info
    End Function
    ''' <summary>
    ''' Errors and Warnings are returned by reference and recounted from zero on every call. Image
    ''' index 0 marks errors and 1 marks warnings, and the columns are description, line text,
    ''' directory, file name and line number. EndUpdate sits in Finally so the view is redrawn even
    ''' if filling it fails.
    ''' </summary>
    Public Sub Anzeigen(ByVal LV As ListView, ByRef Errors As Integer, ByRef Warnings As Integer)
        'to improve the checking time, only open, then add all items 
        LV.BeginUpdate()
        Errors = 0
        Warnings = 0
        Try
            Dim LVItem As ListViewItem

            LV.Items.Clear()
            'loop every line
            For Each zeile As ClassInfoZeile In Zeilen
                Select Case zeile.ZeilenTyp
                    Case ClassInfoZeile.eZeilenTyp.Fehler
                        LVItem = New ListViewItem(zeile.Beschreibung, 0)
                        Errors += 1
                    Case ClassInfoZeile.eZeilenTyp.Warnung
                        LVItem = New ListViewItem(zeile.Beschreibung, 1)
                        Warnings += 1
                    Case Else
                        LVItem = New ListViewItem(zeile.Beschreibung)
                End Select

                LVItem.Tag = zeile
                LVItem.SubItems.Add(zeile.Zeilentext)
                LVItem.SubItems.Add(zeile.DateiPfad)
                LVItem.SubItems.Add(zeile.Dateiname)
                ' Both -1 (no number) and 0 show as an empty cell.
                If zeile.Zeilennummer > 0 Then
                    LVItem.SubItems.Add(zeile.Zeilennummer.ToString)
                Else
                    LVItem.SubItems.Add("")
                End If
                LV.Items.Add(LVItem)
            Next
            If Errors > 0 Then
                LV.BackColor = Color.LightPink
            Else
                LV.BackColor = SystemColors.Window
            End If
        Finally
            LV.EndUpdate()
        End Try
    End Sub
    ''' <summary>
    ''' Joins the unparsed lines with newlines and adds no newline after the last one, so an empty
    ''' list gives "".
    ''' </summary>
    Public Function AsString() As String
        Dim s As String = ""
        Dim Erste As Boolean = True
        For Each zeile As ClassInfoZeile In Zeilen
            If Not Erste Then s &= vbNewLine
            Erste = False
            s &= zeile.Originalzeile
        Next
        Return s
    End Function
End Class
Public Class ClassInfoZeile
    Enum eZeilenTyp
        Text
        Fehler
        Warnung
    End Enum
    Public ZeilenTyp As eZeilenTyp = eZeilenTyp.Text
    Public Beschreibung As String = ""        'Description Text, e.g: '    No Command was typed in. '''
    Public Zeilentext As String = ""        'Text of the Line 
    Public Dateiname As String = ""        'filename (including extension .TiP...
    Public DateiPfad As String = ""        'Filepath
    Public Zeilennummer As Integer = -1   'line number of the File. (line 1 is THAT one with the processno directive)-> Editor counts at 0.
    Public Originalzeile As String = ""        'when removing errors, warnings etc. the original line is hopefully passed as this string 
    Public Sub New(ByVal Beschreibung As String, ByVal Originalzeile As String)
        Me.Beschreibung = Beschreibung
        Me.Originalzeile = Originalzeile
    End Sub
    ''' <summary>
    ''' Splits the path into file name and directory; if Datei is blank or Path rejects it, both
    ''' fields stay "".
    ''' </summary>
    Public Sub New(ByVal ZeilenTyp As eZeilenTyp, ByVal Beschreibung As String, ByVal Zeilentext As String, ByVal Datei As String, ByVal Zeilennummer As Integer, ByVal Originalzeile As String)
        Me.ZeilenTyp = ZeilenTyp
        Me.Beschreibung = Beschreibung
        Me.Zeilentext = Zeilentext
        If Not Datei.Trim = "" Then
            Try
                Me.Dateiname = System.IO.Path.GetFileName(Datei)
                Me.DateiPfad = System.IO.Path.GetDirectoryName(Datei)
            Catch ex As Exception
            End Try
        End If
        Me.Zeilennummer = Zeilennummer
        Me.Originalzeile = Originalzeile
    End Sub
    Public Sub New(ByVal ZeilenTyp As eZeilenTyp, ByVal Beschreibung As String, ByVal Datei As String, ByVal Originalzeile As String)
        Me.New(ZeilenTyp, Beschreibung, "", Datei, -1, Originalzeile)
    End Sub
    ''' <summary>
    ''' Rebuilds the full path from directory and name so the constructor can split it again. A line
    ''' without a file name is cloned with an empty path.
    ''' </summary>
    Public Function Clone() As ClassInfoZeile
        Dim s As String = ""
        Try
            If Not Me.Dateiname = "" Then s = IO.Path.Combine(Me.DateiPfad, Me.Dateiname)
        Catch ex As Exception
        End Try
        Return New ClassInfoZeile(Me.ZeilenTyp, Me.Beschreibung, Me.Zeilentext, s, Me.Zeilennummer, Me.Originalzeile)
    End Function
End Class
#End Region

'Class recent files
#Region "ClassRecentFiles"
Public Class ClassRecentFiles
    Private m_RegKey As String
    Private m_BasisItem As ToolStripMenuItem
    Public Sub New(ByRef ToolStripMenuItem As ToolStripMenuItem, ByVal ListType As String)
        m_BasisItem = ToolStripMenuItem
        ' ListType is appended to the key name, so each kind of list gets its own key under the
        ' current user's hive.
        m_RegKey = "Software\Pelrolin Meßtechnik GmbH\ADwin\TiCo\Recent " & ListType & " List"
    End Sub
    Public Sub ReadValues()
        Dim MyRegKey As Microsoft.Win32.RegistryKey
        MyRegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(m_RegKey)
        If MyRegKey Is Nothing Then Return

        m_BasisItem.DropDownItems.Clear()

        Dim Z As Integer = 1
        ' File1 (the newest) first: the registry may list the values in any order.
        For Each ValueName As String In MyRegKey.GetValueNames.OrderBy(Function(N) Val(N.Substring(4)))
            Dim Name As String = MyRegKey.GetValue(ValueName).ToString
            ' Doubled ampersands show as literal characters instead of marking a menu accelerator.
            Dim temp As String = Name.Replace("&", "&&")

            ' The digit after "&" becomes the keyboard shortcut; Mod 10 turns the tenth entry's
            ' shortcut into 0. Tag keeps the unescaped path.
            Dim Wert As New ToolStripMenuItem("&" & (Z Mod 10).ToString & " " & temp)
            Wert.Tag = Name
            m_BasisItem.DropDownItems.Add(Wert)
            Z += 1
        Next

        MyRegKey.Close()
    End Sub
    ''' <summary>
    ''' Puts NewFile first, drops any older entry equal to it ignoring case, deletes all values and
    ''' rewrites at most ten as File1 to File10. For example, a stored list a, b with new file b
    ''' becomes b, a; the menu is then rebuilt from the registry.
    ''' </summary>
    Public Sub WriteValues(ByVal NewFile As String)
        Dim Liste As New ArrayList
        Liste.Add(NewFile)

        Dim MyRegKey As Microsoft.Win32.RegistryKey
        MyRegKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(m_RegKey)
        If MyRegKey Is Nothing Then Return

        For Each ValueName As String In MyRegKey.GetValueNames.OrderBy(Function(N) Val(N.Substring(4)))
            Dim Name As String = MyRegKey.GetValue(ValueName).ToString
            If Name.ToLower <> NewFile.ToLower Then Liste.Add(Name)
            MyRegKey.DeleteValue(ValueName)
        Next

        Dim Z As Integer = 1
        For Each Wert As String In Liste
            MyRegKey.SetValue("File" & Z.ToString, Wert)
            Z += 1
            If Z > 10 Then Exit For
        Next

        MyRegKey.Close()

        ReadValues()
    End Sub
End Class
#End Region

Public Class ClassDateiOperationen
    Private Operationen As New List(Of ClassOperation)
    Public Enum eOperation
        Loeschen
        Kopieren
    End Enum
    ''' <summary>
    ''' One queued step; Ziel is used only for copies.
    ''' </summary>
    Private Class ClassOperation
        Public Operation As eOperation
        Public Quelle As String
        Public Ziel As String
        Public Sub New(ByVal Operation As eOperation, ByVal Quelle As String, Optional ByVal Ziel As String = "")
            Me.Operation = Operation
            Me.Quelle = Quelle
            Me.Ziel = Ziel
        End Sub
        Public Sub Ausfuehren()
            Select Case Operation
                Case eOperation.Loeschen
                    If FileExists(Quelle) Then IO.File.Delete(Quelle)
                Case eOperation.Kopieren
                    ' File.Copy without an overwrite flag throws if Ziel already exists, which
                    ' stops the remaining queued operations.
                    If FileExists(Quelle) Then IO.File.Copy(Quelle, Ziel)
            End Select
        End Sub
    End Class
    ''' <summary>
    ''' Runs the operations in the order they were queued and does not empty the list, so a second
    ''' call repeats them.
    ''' </summary>
    Public Sub Ausfuehren()
        For Each OP As ClassOperation In Operationen
            OP.Ausfuehren()
        Next
    End Sub
    Public Sub Neue_Operation(ByVal Operation As eOperation, ByVal Quelle As String, Optional ByVal Ziel As String = "")
        Operationen.Add(New ClassOperation(Operation, Quelle, Ziel))
    End Sub
End Class
