' Manages the product license: at construction it reads a stored key from the registry, checks its
' format and checksum, and turns the result into one permission level. The public query methods
' all derive their answer from that level, so the key fields must be loaded before any of them is
' called. The OK button validates a typed key, stores it through an external program, and then
' reads the registry again so that the fields reflect what was actually stored.
Imports Microsoft.Win32

Public Class FLizenz

    ''' <summary>
    ''' Set only by LizenzKey_Lesen from Lizenzkey_OK. Erlaubnis consults it only after the Demomode
    ''' text and both version flags.
    ''' </summary>
    Private blnKeyIstGueltig As Boolean = False

    ''' <summary>
    ''' Starts as True, but Lizenzkey_OK clears it (and Version3) before checking a key, then sets
    ''' it from the key's ninth character.
    ''' </summary>
    Private Version2 As Boolean = True
    'True: Key ist gültig nur für die Version 1.0 und 2
    'False: Key ist gültig für alle Versionen

    Private Version3 As Boolean = False
    'True: SKt_Key is valid only for the Version 1.0 - 3
    'False: für alle Versionen

    Public Lizenzkey As String = ""

    Enum eErlaubnis
        bis_T8_ohne_Tracer_ohne_TimeAnalizing
        bis_T9_ohne_Tracer_ohne_TimeAnalizing
        alle
        Demomode_ohne_Tracer_ohne_TimeAnalizing
    End Enum

    ''' <summary>
    ''' The checks run in a fixed order. The literal "Demomode" wins first, then the version limits,
    ''' then full validity. A valid key whose ninth character is "4" or higher clears both flags and
    ''' reaches eErlaubnis.alle.
    ''' </summary>
    Private Function Erlaubnis() As eErlaubnis
        If Lizenzkey = "Demomode" Then Return eErlaubnis.Demomode_ohne_Tracer_ohne_TimeAnalizing
        If Version2 = True Then Return eErlaubnis.bis_T8_ohne_Tracer_ohne_TimeAnalizing
        If Version3 = True Then Return eErlaubnis.bis_T9_ohne_Tracer_ohne_TimeAnalizing
        If blnKeyIstGueltig = True Then Return eErlaubnis.alle
        Return eErlaubnis.Demomode_ohne_Tracer_ohne_TimeAnalizing
    End Function

    Public Function Darf_Make_Bin_Make_Lib() As Boolean
        ' Each of the four enum values has its own Case. The version limits compare against the
        ' processor chosen in FCompilerOptions, so a T8-limited key allows processor 8 but rejects
        ' 9.
        Select Case Erlaubnis()
            Case eErlaubnis.alle
                Return True

            Case eErlaubnis.bis_T8_ohne_Tracer_ohne_TimeAnalizing
                Return FCompilerOptions.intProcessor <= 8

            Case eErlaubnis.bis_T9_ohne_Tracer_ohne_TimeAnalizing
                Return FCompilerOptions.intProcessor <= 9

            Case eErlaubnis.Demomode_ohne_Tracer_ohne_TimeAnalizing
                Return False
        End Select
    End Function


    ''' <summary>
    ''' Same check as Darf_Make_Bin_Make_Lib, but it also informs the user when permission is
    ''' missing.
    ''' </summary>
    Public Function MakeLizensOK() As Boolean
        If Darf_Make_Bin_Make_Lib() = True Then Return True
        InfoDialog(eInfo.Keine_Lizenz_fuer_diese_Funktion)
        Return False
    End Function

    Public Function Demomode() As Boolean
        Return Erlaubnis() = eErlaubnis.Demomode_ohne_Tracer_ohne_TimeAnalizing
    End Function

    Public Function Darf_Tracer_und_Timing_Analizing() As Boolean
        Return Erlaubnis() = eErlaubnis.alle
    End Function

    Private Sub LizenzKey_Lesen()
        Dim KeyName As RegistryKey
        Dim ZwValue As Object

        ' Resets to demo first, so every early exit below leaves the form in demo mode.
        Me.blnKeyIstGueltig = False
        Lizenzkey = "Demomode"

        KeyName = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\Services\\SuCDGen.Ide.3")

        If KeyName Is Nothing Then

            Exit Sub
        End If

        ZwValue = KeyName.GetValue("EditFlags")

        If ZwValue Is Nothing Then

            Exit Sub
        End If


        Lizenzkey = ZwValue.ToString
        ' The key is closed only on this path; the earlier exits return without calling Close.
        KeyName.Close()

        If Lizenzkey Is Nothing Then
            Lizenzkey = "Demomode"
        Else

            Me.blnKeyIstGueltig = Lizenzkey_OK(Lizenzkey)


            ' Any key that fails validation is replaced by the "Demomode" text, which Erlaubnis
            ' checks before anything else.
            If Me.blnKeyIstGueltig = False Then Lizenzkey = "Demomode"
        End If
    End Sub

    Private Sub LizenzKey_Schreiben(ByVal Liz As String)
        ' schaltet den Lizenskey in "Demomode" oder scharf
        ' Lan wird dabei noch nicht verändert
        Dim prozess As New Process()

        ' Falls back to CompilerPfade_Lesen when the program path is still empty.
        If SetLicenseExe = "" Then CompilerPfade_Lesen()
        prozess.StartInfo.FileName = SetLicenseExe
        prozess.StartInfo.Arguments = "/w " + Liz
        prozess.StartInfo.CreateNoWindow = True
        prozess.StartInfo.UseShellExecute = False

        prozess.Start()
        prozess.WaitForExit()

        ' Only an exit code of -1 is reported as a write failure; any other code counts as
        ' success.
        If prozess.ExitCode = -1 Then
            Fehlermeldung(eFehlermelung.Fehler_beim_Schreiben_der_Lizens, "")
            Exit Sub
        End If
    End Sub
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        LizenzKey_Lesen()
    End Sub

    Private wort1 As String = "KEY_PART_1"
    Private wort2 As String = "KEY_PART_2"
    Private Function Lizenzkey_OK(ByVal key As String) As Boolean

        Dim Keyteil As String
        Dim Key1 As String
        Dim Key2 As String
        Dim Ks1, Ks2 As Integer
        Dim x As Integer

        ' Upper-casing makes the comparison at the end case-insensitive, because the rebuilt key
        ' is also upper-cased.
        key = key.ToUpper

        Version2 = False 'kann berechtigung von alten tools geben
        Version3 = False 'kann berechtigung von alten tools geben


        ' A key has 16 characters: a 10-character body with "_" at index 6, followed by a 6-digit
        ' hex checksum.
        If key.Length <> 16 Then
            Return False 'kein Key
        End If

        If key(6) <> "_" Then
            Return False 'kein Key
        End If

        If key.IndexOf("TEST") = 0 And key(5) <> " "c Then

            If key(8) < "3"c Then
                Return False
            End If

            If key(9) < "0"c Then
                Return False
            End If

            Keyteil = key.Substring(0, 10)

            Key1 = ""
            Key2 = ""
            Ks1 = 0
            Ks2 = 0

            For x = 0 To 9

                Dim c, k As Integer

                c = Asc(wort1(x))
                k = Asc(Keyteil(x))
                c = c Xor k
                Key1 = Key1 + (Chr(c))

                c = Asc(wort2(x))
                k = Asc(Keyteil(x))
                c = c Xor k
                Key2 = Key2 + (Chr(c))

                Ks1 += Asc(Key1(x))
                Ks2 += Asc(Key2(x))
            Next


            x = (Ks1 + Ks2) * Ks2
            Ks1 = (Ks1 - Ks2) * Ks2

            Key1 = x.ToString("X")
            Keyteil = Keyteil + Key1.Substring(Key1.Length - 3, 3)
            Key1 = Ks1.ToString("X")
            Keyteil = Keyteil + Key1.Substring(Key1.Length - 3, 3)

            Keyteil = Keyteil.ToUpper()

            If Keyteil <> key Then Return False


            Dim intJahr As Long
            Dim strJahr As String
            ' Two-digit year: "99" means 1999, anything else is added to 2000. A key from an
            ' earlier year is rejected, a later year is accepted, and the current year falls
            ' through to the month check on characters 4 and 5.
            strJahr = key(6) & key(7)
            Try
                intJahr = Integer.Parse(strJahr)
            Catch ex As Exception
                ' Nothing in a Boolean function reads as False, so an unparsable year rejects the
                ' key.
                Return Nothing
            End Try

            If intJahr = 99 Then
                intJahr = 1999
            Else
                intJahr = intJahr + 2000
            End If

            If Now.Date.Year > intJahr Then Return False
            If Now.Date.Year < intJahr Then Return True

            Dim intMonat As Long
            Dim strMonat As String
            strMonat = ""
            strMonat = key(4) & key(5)

            Try
                intMonat = Long.Parse(strMonat)
            Catch ex As Exception
                Return Nothing
            End Try


            If Now.Date.Month > intMonat Then Return False
            Return True


        End If


        ' Ninth character below "3" limits the key to T8, "3" limits it to T9, and "4" or above
        ' sets no limit. These flags are set before the checksum is checked.
        If key(8) < "3"c Then
            Version2 = True

        Else
            Version2 = False
            If key(8) < "4"c Then
                Version3 = True
            Else
                Version3 = False
            End If
        End If


        If key(9) < "0"c Then
            Return False
        End If


        Keyteil = key.Substring(0, 10)

        Key1 = ""
        Key2 = ""
        Ks1 = 0
        Ks2 = 0

        ' Each body character is XORed with the matching character of wort1 and of wort2, and the
        ' two results are added into Ks1 and Ks2.
        For x = 0 To 9

            Dim c, k As Integer

            c = Asc(wort1(x))
            k = Asc(Keyteil(x))
            c = c Xor k
            Key1 = Key1 + (Chr(c))

            c = Asc(wort2(x))
            k = Asc(Keyteil(x))
            c = c Xor k
            Key2 = Key2 + (Chr(c))

            Ks1 += Asc(Key1(x))
            Ks2 += Asc(Key2(x))
        Next


        ' With Ks1=700 and Ks2=650: x=1350*650=877500=&HD63BC, which gives "3BC". Ks1 becomes
        ' 50*650=32500=&H7EF4, which gives "EF4". A negative product prints as eight hex digits,
        ' and its last three are used the same way.
        x = (Ks1 + Ks2) * Ks2
        Ks1 = (Ks1 - Ks2) * Ks2

        Key1 = x.ToString("X")
        Keyteil = Keyteil + Key1.Substring(Key1.Length - 3, 3)
        Key1 = Ks1.ToString("X")
        Keyteil = Keyteil + Key1.Substring(Key1.Length - 3, 3)

        Keyteil = Keyteil.ToUpper()

        If Keyteil = key Then Return True

        Return False

    End Function

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' A key is stored only after it passes the same check used at startup. Reading it back
        ' then updates blnKeyIstGueltig and the version flags.
        If Lizenzkey_OK(TBLizens.Text) = True Then
            LizenzKey_Schreiben(TBLizens.Text)
            LizenzKey_Lesen()
            DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Fehlermeldung(eFehlermelung.Falscher_Lizenskey, "")
        End If

        ' The text box is cleared whether or not the key was accepted.
        TBLizens.Text = ""
    End Sub

    Private Sub FCompilerOptions_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        FHauptform.FensterHilfe_Aufrufen(131219)
    End Sub
End Class
