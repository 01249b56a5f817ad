''' <summary>
''' Displays a modal error dialog that shows a short message and holds a longer report for support.
''' Both FehlerReport overloads prepend the environment summary from SettingsToString to the error
''' details and window info, then hand the short and long text to Anzeigen. Anzeigen always starts
''' collapsed and blocks in ShowDialog until the user closes the form. The Details button toggles
''' between the two heights captured in the constructor, showing the report area and clipboard
''' button only when expanded.
''' </summary>
Public Class FFehler
    ''' <summary>
    ''' Remembers the current height so the Details click knows which way to toggle; only
    ''' Fenstergroesse sets it.
    ''' </summary>
    Private Fester_ist_klein As Boolean

    Public Enum eFensterhoehe
        klein
        gross
    End Enum

    Private Sub Fenstergroesse(ByVal Art As eFensterhoehe)
        If Art = eFensterhoehe.klein Then
            Fester_ist_klein = True
            Me.Height = HKlein
            BDetails.Text = "Details >>"
            BClipboard.Visible = False
        Else
            Fester_ist_klein = False
            Me.Height = HGross
            BDetails.Text = "Details <<"
            BClipboard.Visible = True
        End If
    End Sub

    Private HGross As Integer
    Private HKlein As Integer

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        HGross = Me.Height
        ' The designer height is the expanded size; the collapsed height is that minus P3's
        ' height, e.g. 400 minus 150 gives 250.
        HKlein = HGross - P3.Height
        Me.Icon = ModulGlobal.ProgrammIcon
    End Sub

    Public Sub FehlerReport(ByVal Ex As Exception, ByVal Fensterinfo As String)
        Dim Texte As String = SettingsToString()
        Texte &= Ex.Message & vbCrLf
        Texte &= Ex.Source & vbCrLf
        Texte &= Ex.StackTrace & vbCrLf
        Texte &= Ex.TargetSite.ToString & vbCrLf
        Texte &= Fensterinfo
        Anzeigen(Ex.Message, Texte)
    End Sub

    Public Sub FehlerReport(ByVal ErrorText As String, ByVal Fensterinfo As String)
        ' The settings text already ends in a blank line, so this adds one more before the error
        ' text.
        Dim Texte As String = SettingsToString() & vbCrLf & ErrorText & vbCrLf & Fensterinfo
        Anzeigen(ErrorText, Texte)
    End Sub

    Private Sub Anzeigen(ByVal Text As String, ByVal Texte As String)
        LFehler.Text = Text
        Me.Text = ModulGlobal.Programmname
        TBFehler.Text = Texte
        Me.Fenstergroesse(eFensterhoehe.klein)

        ' Width restarts at 460 on every call and grows to fit the label plus 10 pixels, e.g. left
        ' 20 and width 500 give 530.
        Me.Width = 460
        If (LFehler.Width + LFehler.Left + 10) > Me.Width Then Me.Width = LFehler.Width + LFehler.Left + 10

        ' Blocks the caller until the dialog closes.
        ShowDialog()
    End Sub

    Private Function SettingsToString() As String
        Dim Zei As String = ""
        Zei &= "Version : " & My.Application.Info.Version.ToString & vbCrLf
        Zei &= "Environment.UserName = " & Environment.UserName & vbCrLf & vbCrLf
        Zei &= "Environment.OSVersion.Platform = " & Environment.OSVersion.Platform.ToString & vbCrLf
        Zei &= "Environment.OSVersion.Version = " & Environment.OSVersion.Version.ToString & vbCrLf
        Zei &= "Environment.CurrentDirectory = " & Environment.CurrentDirectory & vbCrLf
        Zei &= "Environment.GetLogicalDrives = " & String.Join(", ", Environment.GetLogicalDrives) & vbCrLf
        Zei &= "Environment.MachineName = " & Environment.MachineName & vbCrLf
        Zei &= "Environment.UserDomainName = " & Environment.UserDomainName & vbCrLf
        Zei &= "Environment.Version = " & Environment.Version.ToString & vbCrLf
        Zei &= "Environment.WorkingSet = " & Environment.WorkingSet.ToString & vbCrLf & vbCrLf
        Return Zei
    End Function


    Private Sub BDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BDetails.Click
        If Fester_ist_klein Then
            Fenstergroesse(eFensterhoehe.gross)
        Else
            Fenstergroesse(eFensterhoehe.klein)
        End If
    End Sub

    Private Sub BClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BClipboard.Click
        ' Copies the full report text.
        Clipboard.SetDataObject(TBFehler.Text)
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Process.Start("Mailto:support@helpdesk.example?subject=" & ModulGlobal.Programmname & " Errormessage")
    End Sub
End Class
