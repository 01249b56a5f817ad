''' <summary>
''' Holds the program-wide constants, settings and helper routines that the rest of the editor
''' shares. CompilerPfade_Lesen fills TiCoBasicCompilerExe, ADbasicCompilerExe and SetLicenseExe
''' from a LocalMachine registry key, so these fields stay empty strings until it has run.
''' Bestimme_Dateityp sorts a file into eDateityp by its extension and then its first two lines.
''' ParseHexDezZahl and HexDezNachText convert integers to and from text, with a trailing "H"
''' marking hex. Fehlermeldung, FrageDialog and InfoDialog turn enum values into English messages
''' and show them in a message box owned by FHauptform.oberstes_Fenster(). isRESTRICTED_MODE reads a
''' registry value through the shared Reg object and reports a match through Fehlermeldung.
''' </summary>
Module ModulGlobal

   ''' <summary>
   ''' Result of Bestimme_Dateityp. Unbekannt is a .BAS or .INC file with no recognised header,
   ''' FalscheExtension is any other extension, and NichtVorhanden means FileExists returned False.
   ''' </summary>
   Public Enum eDateityp
      ADbasic
      TiCoBasic
      ADbasicProjekt
      TiCoBasicProjekt
      Unbekannt
      FalscheExtension
      NichtVorhanden
   End Enum

   Public Const ADBASIC_TICOBASIC_BAS_OHNE_EXT As String = "TiCoBasic."
   ''' <summary>
   ''' Built from the constant above, so changing the base name changes both constants.
   ''' </summary>
   Public Const ADBASIC_TICOBASIC_BAS As String = ADBASIC_TICOBASIC_BAS_OHNE_EXT & "bas"
   Public Const strProjektHeaderIdent As String = "TiCoBasic Project File "
   Public Const StandardHilfeSeite As Integer = 387072
   Public Const IDEStartHilfeSeite As Integer = 131201
   Public Const HilfeseiteMD5Ungueltig As Integer = 131203

   ''' <summary>
   ''' A single shared instance. isRESTRICTED_MODE runs an open, read and close sequence on it, so
   ''' registry reads through Reg must not overlap.
   ''' </summary>
   Public Reg As ClassReg = New ClassReg

   ''' <summary>
   ''' Opaque colour with alpha 255, red 220, green 220 and blue 0.
   ''' </summary>
   Public ADwinRenderFarbe As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 220, 220, 0)


   Public Programmname As String = "TiCoBasic"

   ''' <summary>
   ''' Fixed when the module is initialised, relative to the folder of the running executable.
   ''' </summary>
   Public CodeSnippetsDatei As String = Application.StartupPath + "\CodeSnippets\TiCoBasicCS.XML"

   ''' <summary>
   ''' Filled by CompilerPfade_Lesen. Until that runs, these three paths are empty strings.
   ''' </summary>
   Public TiCoBasicCompilerExe As String = ""
   Public ADbasicCompilerExe As String = ""
   Public SetLicenseExe As String = ""


   Public ProgrammIcon As System.Drawing.Icon = My.Resources.TiCo_16_32_48_256_Farben

   ''' <summary>
   ''' If the registry key is missing, this exits and leaves all three paths unchanged. Otherwise
   ''' each path is resolved in its own Try, so a failure in one does not affect the other.
   ''' </summary>
   Public Sub CompilerPfade_Lesen()
      Dim ADwin As Microsoft.Win32.RegistryKey
      ADwin = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Pelrolin Meßtechnik GmbH\ADwin")
      If ADwin Is Nothing Then Exit Sub
      Try
         ' The debug value takes precedence. If it is empty, the compiler sits in the same
         ' directory as the executable named by the "TiCoBasic" value. For example,
         ' "C:\X\TiCoBasic.exe" becomes "C:\X\TICOBASIC.EXE", whose directory "C:\X" gives
         ' "C:\X\TiCoBasicCompiler.exe".
         TiCoBasicCompilerExe = CStr(ADwin.GetValue("TiCoBasicDebug", "")).ToUpper()
         If TiCoBasicCompilerExe = "" Then
            TiCoBasicCompilerExe = CStr(ADwin.GetValue("TiCoBasic", "")).ToUpper()
            ' When both registry values are empty, the directory lookup on "" throws, and the
            ' Catch sets the fixed default path.
            TiCoBasicCompilerExe = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(TiCoBasicCompilerExe), "TiCoBasicCompiler.exe")
         End If
         ' Any resolved path that is not on disk is replaced by the fixed default, and that
         ' default itself is not checked for existence.
         If Not FileExists(TiCoBasicCompilerExe) Then
            TiCoBasicCompilerExe = "c:\ADwin\TiCoBasic\TiCoBasicCompiler.exe"
         End If
      Catch ex As Exception
         TiCoBasicCompilerExe = "c:\ADwin\TiCoBasic\TiCoBasicCompiler.exe"
      End Try

      Try
         ' Same resolution as the TiCoBasic block, using the "ADbasicDebug" and "ADbasic" values.
         ADbasicCompilerExe = CStr(ADwin.GetValue("ADbasicDebug", "")).ToUpper
         If ADbasicCompilerExe = "" Then
            ADbasicCompilerExe = CStr(ADwin.GetValue("ADbasic", "")).ToUpper()
            ADbasicCompilerExe = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(ADbasicCompilerExe), "ADbasicCompiler.exe")
         End If
         If Not FileExists(ADbasicCompilerExe) Then
            ADbasicCompilerExe = "c:\ADwin\ADbasic\ADbasicCompiler.exe"
         End If
      Catch ex As Exception
         ADbasicCompilerExe = "c:\ADwin\ADbasic\ADbasicCompiler.exe"
      End Try

      Try
         ' Derived from ADbasicCompilerExe, so it must run after that block. The license tool is
         ' expected in the same directory as the ADbasic compiler.
         SetLicenseExe = System.IO.Path.GetDirectoryName(ADbasicCompilerExe) + "\ADwinSetLicense.exe"
      Catch ex As Exception

      End Try

      ADwin.Close()
   End Sub

   ''' <summary>
   ''' Lowercases the text and treats it as hex only when its first "h" is also its last character.
   ''' For example, "1Ah" gives 26 with Hex set to True, "42" gives 42 with Hex False, and
   ''' "FFFFFFFFh" gives -1. Text that does not parse throws FormatException, and values out of
   ''' range throw OverflowException.
   ''' </summary>
   Public Function ParseHexDezZahl(ByVal Text As String, ByRef Hex As Boolean) As Integer
      Dim Wert As Integer


      Text = Text.ToLower()
      ' An empty string also satisfies this test, because -1 equals -1, and the Substring call
      ' below then throws ArgumentOutOfRangeException.
      If (Text.IndexOf("h"c) = Text.Length - 1) Then
         Text = Text.Substring(0, Text.Length - 1)
         Hex = True
         Wert = Integer.Parse(Text, System.Globalization.NumberStyles.HexNumber)
      Else
         Hex = False
         Wert = Integer.Parse(Text)
      End If
      Return Wert
   End Function

   ''' <summary>
   ''' Same parsing, for callers that do not need to know whether the text was hex.
   ''' </summary>
   Public Function ParseHexDezZahl(ByVal Text As String) As Integer
      Dim dummy As Boolean
      Return ParseHexDezZahl(Text, dummy)
   End Function
   ''' <summary>
   ''' Inverse of ParseHexDezZahl. For example, 26 with Hex True gives "1AH", and -1 gives
   ''' "FFFFFFFFH", which ParseHexDezZahl reads back as -1.
   ''' </summary>
   Public Function HexDezNachText(ByVal Wert As Integer, ByVal Hex As Boolean) As String
      Dim Text As String


      If Hex Then
         Text = Wert.ToString("X") + "H"
      Else
         Text = Wert.ToString
      End If
      Return Text
   End Function

   ''' <summary>
   ''' Checks in a fixed order: whether the file exists, then its extension, then the first line for
   ''' a header tag, then the second line for a marker word. The project extensions are decided
   ''' without opening the file.
   ''' </summary>
   Public Function Bestimme_Dateityp(ByVal Dateiname As String) As eDateityp
      Dim Lesen As System.IO.StreamReader
      Dim s As String
      Dim Erw As String


      If Not FileExists(Dateiname) Then
         Return eDateityp.NichtVorhanden
      End If

      Erw = System.IO.Path.GetExtension(Dateiname).ToUpper
      If Erw = ".TBP" Then Return eDateityp.TiCoBasicProjekt
      If Erw = ".ABP" Then Return eDateityp.ADbasicProjekt
      If Not (Erw = ".BAS" Or Erw = ".INC") Then Return eDateityp.FalscheExtension

      ' ISO-8859-1 decoding is used so the "ß" in the marker word below is matched from a
      ' single-byte file.
      Lesen = New System.IO.StreamReader(Dateiname, System.Text.Encoding.GetEncoding("iso8859-1"))
      Try
         If Lesen.EndOfStream Then Return eDateityp.Unbekannt
         s = Lesen.ReadLine()
         ' The header tags are compared case-insensitively, and the TiCoBasic tag is tested first.
         If s.ToLower().IndexOf("<ticobasic header") >= 0 Then Return eDateityp.TiCoBasic
         If s.ToLower().IndexOf("<adbasic header") >= 0 Then Return eDateityp.ADbasic
         If Lesen.EndOfStream Then Return eDateityp.Unbekannt
         s = Lesen.ReadLine()
         ' This comparison is case-sensitive. A second line without "Prozeßnummer" gives
         ' Unbekannt, and one that also contains "TiCo" gives TiCoBasic.
         If s.IndexOf("Prozeßnummer") < 0 Then Return eDateityp.Unbekannt
         If s.IndexOf("TiCo") >= 0 Then Return eDateityp.TiCoBasic
         Return eDateityp.ADbasic
      Finally
         Lesen.Close()
         Lesen.Dispose()
      End Try
   End Function

   ''' <summary>
   ''' Starts the editor executable named by the "ADbasic" registry value, or the fixed default when
   ''' that value is empty. It returns silently if the key is missing or the executable is not on
   ''' disk, and it does not wait for the new process.
   ''' </summary>
   Public Sub ADbasicStarten(ByVal Dateiname As String)
      Dim ADwin As Microsoft.Win32.RegistryKey
      Dim ADbasicExe As String
      Dim Prozess As System.Diagnostics.Process


      ADwin = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Pelrolin Meßtechnik GmbH\ADwin")
      If ADwin Is Nothing Then Exit Sub
      ADbasicExe = CStr(ADwin.GetValue("ADbasic", "")).ToUpper
      If ADbasicExe = "" Then ADbasicExe = "c:\ADwin\ADbasic\ADbasic.exe"
      ADwin.Close()

      If Not FileExists(ADbasicExe) Then Exit Sub

      Prozess = New System.Diagnostics.Process()
      Prozess.StartInfo.FileName = ADbasicExe
      ' The name is wrapped in quotes so a path containing spaces arrives as a single argument.
      Prozess.StartInfo.Arguments = """" + Dateiname + """"
      Prozess.Start()
   End Sub


   ''' <summary>
   ''' Hashes the uppercased text as UTF-8 with MD5 and reads the first four hash bytes as an Int32
   ''' in the machine's byte order. The result therefore does not depend on case. It lies between 0
   ''' and Integer.MaxValue, except that Math.Abs throws OverflowException if those four bytes equal
   ''' Integer.MinValue.
   ''' </summary>
   Public Function BerechneMD5(ByVal Text As String) As Integer
      Dim UTF8 As System.Text.UTF8Encoding
      Dim bytes As Byte()
      Dim MD5Provider As Security.Cryptography.MD5CryptoServiceProvider


      UTF8 = New System.Text.UTF8Encoding
      MD5Provider = New System.Security.Cryptography.MD5CryptoServiceProvider

      bytes = MD5Provider.ComputeHash(UTF8.GetBytes(Text.ToUpper))
      Return Math.Abs(BitConverter.ToInt32(bytes, 0))
   End Function

#Region "Meldungen"
    ''' <summary>
    ''' Every member has a message case in Fehlermeldung.
    ''' </summary>
    Public Enum eFehlermelung
        Ungueltige_Zahl
        Datei_nicht_gefunden
        Projekt_nicht_gefunden
        Fehler_beim_Schreiben_der_Lizens
        Falscher_Lizenskey
        Zahl_zwischen_1_und_200_eingeben
        Zahl_zwischen_1_und_15_eingeben
        Wert_groesser_0_eingeben
        Integer_eingeben
        Ungueltiger_Integerwert
        Ungueltiger_Floatwert
        Ungueltige_Projektdatei
        Compiler_nicht_gefunden
        Codesnippetsdatei_nicht_gefunden
        Kein_ADwin_Gold2_System
        Kein_ADwin_Pro2_System
        Nicht_Initialisert_fuer_TiCo
        Datei_ist_Kein_TiCoFile
        Keine_Compiler_Datei
        TiCo_Fehler
        Bootloader_NICHT_Erfolgreich_geladen
        BinFile_NICHT_Erfolgreich_geladen
        Falscher_TiCoTreiber
        DeviceNoUngueltig
        KeineDeviceNo
        RESTRICTED_MODE
    End Enum

    ''' <summary>
    ''' P1 supplies the file name, project name, path or full text for the cases that format it in,
    ''' and the other cases ignore it.
    ''' </summary>
    Public Sub Fehlermeldung(ByVal Meldung As eFehlermelung, Optional ByVal P1 As String = "")
        Dim Text As String

        Text = ""
        Select Case Meldung
            Case eFehlermelung.Ungueltige_Zahl : Text = "not a valid integer value!"
            Case eFehlermelung.Kein_ADwin_Gold2_System : Text = "The ADwin-System is not an ADwin-Gold II-System!"
            Case eFehlermelung.Kein_ADwin_Pro2_System : Text = "The ADwin-System is not an ADwin-Pro II-System!"
            Case eFehlermelung.Nicht_Initialisert_fuer_TiCo : Text = "The ADwin-System is not initialized to communicate with the TiCo!"
            Case eFehlermelung.Datei_ist_Kein_TiCoFile : Text = "This file is not a TiCoBasic file!"
            Case eFehlermelung.Keine_Compiler_Datei : Text = "No compiler output!"
            ' The caller's text is shown as given. With an empty P1 the text stays empty, so the
            ' check below shows no box.
            Case eFehlermelung.TiCo_Fehler : Text = P1
            Case eFehlermelung.Bootloader_NICHT_Erfolgreich_geladen : Text = "Loading the Bootloader failed!"
            Case eFehlermelung.BinFile_NICHT_Erfolgreich_geladen : Text = "Loading binary file failed!"
            Case eFehlermelung.Falscher_TiCoTreiber : Text = "No TiCo communication driver or an incompatible TiCo communication " + vbCr +
                                                                "driver process was detected on the ADwin CPU." + vbCr +
                                                                "Please press the 'I' button to initialize."

            Case eFehlermelung.Datei_nicht_gefunden : Text = String.Format("File {0} not found!", P1)
            Case eFehlermelung.Projekt_nicht_gefunden : Text = String.Format("Project {0} not found!", P1)
            Case eFehlermelung.Fehler_beim_Schreiben_der_Lizens : Text = "Error writing license key!"
            Case eFehlermelung.Falscher_Lizenskey : Text = "Invalid license key!"
            Case eFehlermelung.Zahl_zwischen_1_und_200_eingeben : Text = "Please enter an integer between 1 and 200!"
            Case eFehlermelung.Zahl_zwischen_1_und_15_eingeben : Text = "Please enter an integer between 1 and 15!"
            Case eFehlermelung.Wert_groesser_0_eingeben : Text = "Please enter a value greater than 0!"
            Case eFehlermelung.Integer_eingeben : Text = "Please enter an integer!"
            Case eFehlermelung.Ungueltiger_Integerwert : Text = "Not a valid integer value"
            Case eFehlermelung.Ungueltiger_Floatwert : Text = "Not a valid float value"
            Case eFehlermelung.Ungueltige_Projektdatei : Text = String.Format("{0} is not a valid project file!", P1)

            Case eFehlermelung.DeviceNoUngueltig : Text = String.Format("Device No. {0} not found!" + vbCr + "Please check the Device No. in ""Compiler Options"".", P1)
            Case eFehlermelung.KeineDeviceNo : Text = "No Device No. configured!" + vbCr +
                                                      "Device has been set to ""Do not access""." + vbCr +
                                                      "(Hint: Create a Device No. using ADconfig.exe and then select it in ADbasic.exe in " +
                                                      " the menu ""Compiler Options"" )."


            Case eFehlermelung.Compiler_nicht_gefunden : Text = "Compiler not found!" + vbCr + P1
            Case eFehlermelung.Codesnippetsdatei_nicht_gefunden : Text = "CodeSnippets file not found!" + vbCr + P1

            Case eFehlermelung.RESTRICTED_MODE : Text = "This program has no access to ADwin-systems," + vbCr +
                                                        "because the ADwin RESTRICTED MODE is enabled." + vbCr +
                                                        "For full access to the ADwin developer software" + vbCr +
                                                        "please contact the responsible person/company for this" + vbCr +
                                                        "ADwin installation or your system administrator."

        End Select
        ' Only an empty text suppresses the box, so a new enum member without a Case here is shown
        ' nowhere.
        If Text <> "" Then
         ' Without a main form, the box is shown with no owner window.
         If FHauptform Is Nothing Then
            MessageBox.Show(Text, Programmname, MessageBoxButtons.OK, MessageBoxIcon.Error)
         Else
            MessageBox.Show(FHauptform.oberstes_Fenster(), Text, Programmname, MessageBoxButtons.OK, MessageBoxIcon.Error)
         End If
      End If
   End Sub

    Public Enum eFrage
        Speichere_Aenderungen_unter_YN
        Speichere_Aenderungen_unter_YNC
        Existierende_Datei_Ueberschreiben
        Data_Loeschen
        Prozess_Loeschen
        Geaendertes_Projekt_Speichern_YNC
        Ist_eventuell_Kein_ADbasic_File
        Ist_eventuell_Kein_TiCoBasic_File
        Alle_Bookmarks_Loeschen
        ADbasic4_als_ADbasic5_Speichern
        RichtigenTrieberLaden
    End Enum

    ''' <summary>
    ''' Defaults to Yes/No buttons. Some cases switch to YesNoCancel or OKCancel, so callers must
    ''' compare the result against OK rather than Yes for the OKCancel questions.
    ''' </summary>
    Public Function FrageDialog(ByVal Frage As eFrage, Optional ByVal P1 As String = "") As DialogResult
        Dim Text As String
        Dim Buttons As MessageBoxButtons

        Text = ""
        Buttons = MessageBoxButtons.YesNo
        Select Case Frage
            Case eFrage.Speichere_Aenderungen_unter_YN : Text = String.Format("Save changes to {0} ?", P1)
            Case eFrage.Speichere_Aenderungen_unter_YNC : Text = String.Format("Save changes to {0} ?", P1) : Buttons = MessageBoxButtons.YesNoCancel
            Case eFrage.Existierende_Datei_Ueberschreiben : Text = String.Format("File {0} already exists." + vbCr + "Do you want to replace it?", P1)
            Case eFrage.Data_Loeschen : Text = String.Format("Do you want to delete Data No.: {0} ?", P1)
            Case eFrage.Prozess_Loeschen : Text = String.Format("Do you want to delete Process No.: {0} ?", P1)
            Case eFrage.Geaendertes_Projekt_Speichern_YNC : Text = "Save changed project?" : Buttons = MessageBoxButtons.YesNoCancel
            ' Only the file-name part of the path in P1 is shown.
            Case eFrage.Ist_eventuell_Kein_ADbasic_File : Text = String.Format("The file " + vbCr + "{0}" + vbCr + "seems not to be an ADbasic file." + vbCr + "Do you want to open this file?", System.IO.Path.GetFileName(P1))
            Case eFrage.Ist_eventuell_Kein_TiCoBasic_File : Text = String.Format("The file" + vbCr + "{0}" + vbCr + "seems not to be a TiCoBasic file." + vbCr + "Do you want to open this file?", System.IO.Path.GetFileName(P1))
            Case eFrage.Alle_Bookmarks_Loeschen : Text = "Do you really want to delete all bookmarks?"
            Case eFrage.ADbasic4_als_ADbasic5_Speichern : Text = "This file was created in a previous version of ADbasic. ADbasic will now convert and save the file to ADbasic 5 file format." + vbCr + vbCr + "Hint:  You can use 'save as' later on to save the file with ADbasic 4 file format again." + vbCr + vbCr + "Do you want to convert and save the file to ADbasic 5 file format?" : Buttons = MessageBoxButtons.OKCancel
            Case eFrage.RichtigenTrieberLaden : Text = "An incompatible TiCo communication driver process was detected on the ADwin CPU." + vbCr + "Please press 'OK' to load the current driver." : Buttons = MessageBoxButtons.OKCancel
        End Select
        Return MessageBox.Show(FHauptform.oberstes_Fenster(), Text, Programmname, Buttons, MessageBoxIcon.Question)
    End Function

    Public Enum eInfo
        Keine_Lizenz_fuer_diese_Funktion
        Prozesseinstellungen_Pruefen
        Die_Datei_ist_bereits_offen
        Make_LIB_Hinweis
        Bootloader_Erfolgreich_geladen
        Bin_File_Erfolgreich_geladen
        TiCo_Im_Reset
    End Enum
   ''' <summary>
   ''' Every eInfo member has text here, so a box is always shown.
   ''' </summary>
   Public Sub InfoDialog(ByVal Info As eInfo)
      Dim Text As String


      Text = ""
      Select Case Info
         Case eInfo.Keine_Lizenz_fuer_diese_Funktion : Text = "You have no License to execute this function!"
         Case eInfo.Prozesseinstellungen_Pruefen : Text = "Please check the process options!"
         Case eInfo.Die_Datei_ist_bereits_offen : Text = "The file has already been opened!"
         Case eInfo.Make_LIB_Hinweis : Text = "This is not a library file !" + vbCr +
                                              "If you want to create a library file, then please save this file using 'Save as' , 'Lib-File'"
         Case eInfo.Bootloader_Erfolgreich_geladen : Text = "Bootloader successfully loaded!"
         Case eInfo.Bin_File_Erfolgreich_geladen : Text = "Binary file successfully loaded!"
         Case eInfo.TiCo_Im_Reset : Text = "TiCo processor is stopped." + vbCr + vbCr +
                                          "Please use ""Compile"" or ""Load Bin File"" Or " + vbCr +
                                          "the ""(P2_)TiCo_Start"" instruction of" + vbCr +
                                          "the ADwin CPU."

      End Select
      MessageBox.Show(FHauptform.oberstes_Fenster(), Text, Programmname, MessageBoxButtons.OK, MessageBoxIcon.Information)
   End Sub

   ''' <summary>
   ''' Shows the exception's message text only, and skips the box when that text is empty.
   ''' </summary>
   Public Sub Fehlermeldung(ByVal ex As Exception)
      If ex.Message <> "" Then
      MessageBox.Show(FHauptform.oberstes_Fenster(), ex.Message, Programmname, MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
   End Sub

#End Region

   ''' <summary>
   ''' Measures text widths with a Graphics object from a 1x1 bitmap. A path that fits within Length
   ''' is returned unchanged. Otherwise leading segments are added one at a time in front of "...\"
   ''' and the last segment, and the longest candidate that still fits is returned. For example,
   ''' "C:\A\B\f.txt" may become "C:\A\...\f.txt". If even the first candidate is too wide, the
   ''' result is an empty string.
   ''' </summary>
   Public Function PathShorten(ByVal Path As String, ByVal Length As Integer, ByVal TextFont As Drawing.Font) As String
      Dim Verz As String
      Dim Pfad As Text.StringBuilder
      Dim PathArr As String()
      Dim bm As Bitmap
      Dim RetPath As String

      bm = New Bitmap(1, 1)
      PathArr = Split(Path, "\")
      Pfad = New Text.StringBuilder(Path.Length)
      Verz = PathArr(PathArr.Length - 1)
      RetPath = ""
      Using g As Drawing.Graphics = Drawing.Graphics.FromImage(bm)
         If g.MeasureString(Path, TextFont).Width < Length Then
            ' The bitmap is disposed before each Return, while the Using block disposes the
            ' Graphics object.
            bm.Dispose()
            Return Path
         End If
         For i As Integer = 0 To PathArr.Length - 1
            Pfad.Append(PathArr(i) + "\")
            If g.MeasureString(Pfad.ToString + "...\" + Verz, TextFont).Width >= Length Then
               bm.Dispose()
               Return RetPath
            End If
            RetPath = Pfad.ToString + "...\" + Verz
         Next
         bm.Dispose()
         Return RetPath
      End Using
   End Function


   ''' <summary>
   ''' Wraps File.Exists so that any exception is reported as False rather than thrown to the
   ''' caller.
   ''' </summary>
   Public Function FileExists(ByVal Datei As String) As Boolean
      Try
         Return System.IO.File.Exists(Datei)
      Catch ex As Exception
         Return False
      End Try
   End Function

   ''' <summary>
   ''' Reads the "Word" value under a fixed service key through the shared Reg object. When it
   ''' equals the fixed string, this shows the RESTRICTED_MODE message and returns True, so each
   ''' True call also shows a box. Any exception from the Reg calls ends in False.
   ''' </summary>
   Public Function isRESTRICTED_MODE() As Boolean
      Dim s As String

      Try
         Reg.OpenForRead_LOCAL_MACHINE("SYSTEM\CurrentControlSet\Services\Felix")
         s = Reg.getValue("Word", "")
         Reg.close()
         If (s = "niwDA") Then
            Fehlermeldung(eFehlermelung.RESTRICTED_MODE, "")
            Return True
         End If
      Catch ex As Exception
      End Try
      Return False
   End Function


End Module

Namespace AP
   ''' <summary>
   ''' Module members are promoted to the enclosing namespace, so callers can refer to the constant
   ''' as AP.CoLibOptopnen.
   ''' </summary>
   Module ADbasicHelp
      ' Help topic id of the Lib options
      Public Const CoLibOptopnen As Integer = 131178
   End Module
End Namespace
