' Runs an external compiler executable as a child process and shows its progress in this form.
' Option strings come from per-file settings in ClassDateiInfo and from global settings. They are
' either passed directly as arguments or written into a temporary .mak file that is named with
' /MAKE. Each run method hooks ProcessEnd to the Exited event, then reads stdout one line at a
' time through a delegate's BeginInvoke while the UI thread sleeps and pumps messages. Lines
' containing a percent sign drive the progress bar and other lines go to CompilerText. Abbruch,
' ProcessIstBeendet and globalout are shared instance fields, so two runs on one instance must not
' overlap.
Imports System.Threading
Imports System.Text
Imports System.IO

Imports QWhale.Common

Public Class FCompiler
    Inherits FMuster

    ''' <summary>
    ''' Signature of ReadProzessout, so that the blocking read can run asynchronously through
    ''' BeginInvoke and EndInvoke.
    ''' </summary>
    Public Delegate Sub DelReadProzessout(ByVal P As Process)
    ''' <summary>
    ''' Cancel flag. Each compile run resets it to False, the BCancel handlers set it, and the wait
    ''' loops poll it to kill the process and return False.
    ''' </summary>
    Private Abbruch As Boolean = False
    ''' <summary>
    ''' Set to True only by ProcessEnd. The outer read loops run until it is True, and it is reset
    ''' to False right before every Process.Start.
    ''' </summary>
    Private ProcessIstBeendet As Boolean = False
    ''' <summary>
    ''' Hands the line read by ReadProzessout back to the waiting loop. It is Nothing once the
    ''' output stream has ended.
    ''' </summary>
    Private globalout As String = ""

    ''' <summary>
    ''' Erstellt den Options-Text der Compiler aufrufen muss
    ''' </summary>
    ''' <param name="DateiInfo"></param>
    ''' <param name="Dateiname"></param>
    Private Function TiCoProcess_Optionen_Zusammenbauen(ByVal DateiInfo As ClassDateiInfo, ByVal Dateiname As String) As String

        ' Builds the per-file options, each fragment ending in a space so fragments can be joined.
        ' For example, a BAS file with a Timer event, optimization level 2, process number 1, high
        ' priority, delay 1000 and version 1 gives /PROCESS "path" /ET /O2 /PN1 /PH /PD1000 /V1.
        Dim TiCoOptionen As String = ""

        '0.1
        ' Datei und erzeugung Neu
        TiCoOptionen &= "/PROCESS """ & Dateiname & """ "

        ' Event options are written only for BAS files. Other file types get just /PROCESS and the
        ' optimization flag.
        If DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.BAS Then
            ' 0.2
            ' Optionen zum Eventtyp (Timer und FastLink)
            Select Case DateiInfo.Eventsource
                Case ClassDateiInfo.eEventsource.Timer
                    TiCoOptionen &= "/ET "

                ' A Fifo_Empty event also needs source, mask, value and operation, and the
                ' operation enum is written as its integer value.
                Case ClassDateiInfo.eEventsource.Fifo_Empty

                    TiCoOptionen &= "/EE "
                    TiCoOptionen &= "/EEA" & DateiInfo.TiCoSource.ToString & " "
                    TiCoOptionen &= "/EEM" & DateiInfo.TiCoMask.ToString & " "
                    TiCoOptionen &= "/EEV" & DateiInfo.TiCoValue.ToString & " "
                    TiCoOptionen &= "/EEO" & CInt(DateiInfo.TiCoOperation).ToString & " "

                Case ClassDateiInfo.eEventsource.Fastlink

                    TiCoOptionen &= "/EN "

                Case ClassDateiInfo.eEventsource.manuell
                    TiCoOptionen &= "/EM "
            End Select
        End If

        ' 0.3
        ' Optimierung
        If DateiInfo.Optimize Then
            ' An Opt_Level outside 0 to 2 adds no optimization flag at all, whereas the
            ' non-optimized branch always writes /O0.
            Select Case DateiInfo.Opt_Level
                Case 0
                    TiCoOptionen &= "/O0 "
                Case 1
                    TiCoOptionen &= "/O1 "
                Case 2
                    TiCoOptionen &= "/O2 "
            End Select

        Else
            TiCoOptionen &= "/O0 "
        End If

        ' Process number, priority, delay and version apply only to BAS files.
        If DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.BAS Then
            '1.0
            'Process_Number + Delay + Priorität ()+ Version
            TiCoOptionen &= "/PN" & DateiInfo.Processnumber.ToString & " "

            ' Exactly one of /PH or /PL is written.
            If DateiInfo.PrioritaetHi Then
                TiCoOptionen &= "/PH "
            Else
                TiCoOptionen &= "/PL "
            End If

            TiCoOptionen &= "/PD" & DateiInfo.Delay.ToString & " "
            TiCoOptionen &= "/V" & DateiInfo.Version.ToString & " "

        End If

        Return TiCoOptionen
    End Function


    ''' <summary>
    ''' Erstellt die Compiler-Options-Text der der Compiler aufrufen muss
    ''' </summary>
    ''' <param name="TypErstellung"></param>
    ''' <param name="AusgabeDatei"></param>
    Private Function TiCoCompiler_Optionen_Zusammenbauen(ByVal TypErstellung As FHauptform.eTypErstellung, _
                                                         Optional ByVal AusgabeDatei As String = "") As String

        '1. Step - Compilermodus
        Dim TiCoOptionen As String = ""

        ' Compile and MakeBin both map to /M and differ only in whether an output file adds /A.
        ' Scan puts /OP before /M, and any other value adds no mode flag.
        Select Case TypErstellung
            Case FHauptform.eTypErstellung.Compile, _
                FHauptform.eTypErstellung.MakeBin

                TiCoOptionen &= "/M "

            Case FHauptform.eTypErstellung.MakeLib
                TiCoOptionen &= "/L "

            Case FHauptform.eTypErstellung.Scan

                TiCoOptionen &= "/OP /M "
        End Select

        'Step 2 - Language (wurde zu beginn von FMeldungen hierher verlagert)
        'Deutsche Meldungen ?
        If FSettings.rbDeutsch.Checked = True Then
            ' The message language follows the German radio button in the settings form.
            TiCoOptionen &= "/LG "
        Else
            TiCoOptionen &= "/LE "
        End If

        '3. Step - Device (Adwin auslesen) 
        TiCoOptionen &= "/P1 "  'Das allein scheint ihr nicht zu reichen - sollte aber sein

        ' Step 4 - Adwin System - welches System
        Select Case FCompilerOptions.ADwinSystem
            ' Only these two systems add a flag; any other value leaves the system unspecified.
            Case FCompilerOptions.eADwinSystem.GoldII
                TiCoOptionen &= "/SGII "

            Case FCompilerOptions.eADwinSystem.ProII
                TiCoOptionen &= "/SPII "

        End Select

        ' A Zielpfad - führt dazu das eine Bin Datei erzeugt wird
        ' Der Zielpfad kann nur für Make Bin Files und kompillieren benutzt werden
        If AusgabeDatei <> "" Then
            ' The output path is passed without its extension, so C:\out\prog.T91 becomes
            ' /A"C:\out\prog".
            TiCoOptionen &= "/A""" & Path.GetDirectoryName(AusgabeDatei) & "\" & Path.GetFileNameWithoutExtension(AusgabeDatei) & """ "
        End If

        Return TiCoOptionen
    End Function

    ''' <summary>
    ''' Handler for Process.Exited; it only raises the flag that ends the outer read loop.
    ''' </summary>
    Private Sub ProcessEnd(ByVal sender As Object, ByVal e As EventArgs)
        Me.ProcessIstBeendet = True
    End Sub

    ''' <summary>
    ''' Legt die Dateien aus die in einer Makro- (.mak-) Datei stehen 
    ''' </summary>
    ''' <param name="Datei"></param>
    ''' <param name="Text"></param>
    Private Function Makedatei_anlegen(ByVal Datei As String, ByVal Text As String) As Boolean
        ' Returns False on any write error after reporting it.
        Dim ret As Boolean = False

        ' Overwrites the file in ISO-8859-1. On any exception it reports through Fehlermeldung and
        ' keeps ret False.
        Try
            Using sWriter As StreamWriter = New StreamWriter(Datei, False, Encoding.GetEncoding("iso8859-1"))
                sWriter.WriteLine(Text)
                ret = True
            End Using

        Catch ex As Exception
            Fehlermeldung(ex)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Ändert den Titel: Make Bin Files etc.
    ''' </summary>
    ''' <param name="Typ"></param>
    Private Sub Fenstertitel(ByVal Typ As FHauptform.eTypErstellung)

        ' Any other value leaves the current title unchanged.
        Select Case Typ
            Case FHauptform.eTypErstellung.Compile
                Me.Text = "Compile"
            Case FHauptform.eTypErstellung.MakeBin
                Me.Text = "Make Bin File"
            Case FHauptform.eTypErstellung.MakeLib
                Me.Text = "Make Lib File"
            Case FHauptform.eTypErstellung.Scan
                Me.Text = "Parameter Scan"
        End Select
    End Sub

    ''' <summary>
    ''' Liest die Ausgabe des Prozesss P aus
    ''' </summary>
    ''' <param name="P"></param>
    Private Sub ReadProzessout(ByVal P As Process)

        ' Blocks until a line arrives or the stream ends. It runs off the UI thread via
        ' BeginInvoke, so its result travels through globalout.
        globalout = P.StandardOutput.ReadLine()

    End Sub


    ''' <summary>
    ''' Ruft den Compiler und legt die notwendigen Argumente fest.
    ''' Bestimmt auch das Arbeitsverzeichnis
    ''' Gibt true bei Erfolg zurück bzw. false falls Fehler aufgetreten sind
    ''' </summary>
    ''' <param name="EF"></param>
    Friend Function TiCoBasic_Comiler_aufrufen(ByVal EF As FEditorFenster, _
                                               ByRef CompilerText As List(Of String), _
                                               ByVal AuchOhneLizens As Boolean, _
                                               ByVal TypErstellung As FHauptform.eTypErstellung, _
                                               ByVal Ausgabedateiname As String) As Boolean
        ' Compiles the single file of one editor window. It builds the options, picks either
        ' direct arguments or a make file, runs the compiler and collects the non-progress output
        ' lines into CompilerText.
        Dim Process As Process
        Dim out As String
        Dim temp As String
        Dim Prozent As Integer

        Try
            Me.ProgressBar.Value = 0
            Abbruch = False

            Fenstertitel(TypErstellung)

            ' Compiler options come first and the per-file process options follow, all in one
            ' string.
            Dim TiCoOptionen As String = TiCoCompiler_Optionen_Zusammenbauen(TypErstellung, Ausgabedateiname) _
                                         & TiCoProcess_Optionen_Zusammenbauen(EF.DateiInfo, EF.DateiInfo.DateiNameMitPfad())


            ' ------------------------------------------------

            ' Temp-File anlegen
            ' Process starten und aufrufen
            out = ""
            Process = New Process()

            Process.StartInfo.FileName = TiCoBasicCompilerExe


            ' Wenn Compiler nicht existiert...beenden 
            If FileExists(Process.StartInfo.FileName) = False Then
                ' Returns before the form is shown; Finally still hides it and disposes the
                ' process.
                Fehlermeldung(eFehlermelung.Compiler_nicht_gefunden, Process.StartInfo.FileName)
                Return False
            End If

            'Compiler anzeigen
            Me.Show()

            'Wenn die Argument-Zeile zu lange ist kommt man mit einer *.mak datei weiter
            Dim Makedatei As String

            ' A string longer than 200 characters goes into Make1.mak in the temp folder, and only
            ' /MAKE"path" stays on the command line.
            If TiCoOptionen.Length > 200 Then

                Makedatei = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "Make1.mak")

                ' Makedatei anlegen 
                If Me.Makedatei_anlegen(Makedatei, TiCoOptionen) = False Then
                    ' Exit Function returns the default False after Makedatei_anlegen has already
                    ' reported the error.
                    Exit Function
                End If

                ' Dateiarbeitung an den Compiler übergeben 
                Process.StartInfo.Arguments = "/MAKE""" & Makedatei & """"

            Else
                'Dateiarbeitung an den Compiler übergeben 

                Process.StartInfo.Arguments = TiCoOptionen
                ' Um zu debuggen
                FHauptform.TBParameter.Text = Process.StartInfo.Arguments
            End If

            ' These flags are appended after either argument form, so with a make file they stay
            ' on the command line rather than inside the file.
            If AuchOhneLizens Then
                Process.StartInfo.Arguments += " /OPT1"
            End If

            If TypErstellung = FHauptform.eTypErstellung.Scan Then
                Process.StartInfo.Arguments += " /EO"
            End If

            ' das Work Directory erleichtert die Verwendung von include files
            Process.StartInfo.WorkingDirectory = Path.GetDirectoryName(EF.DateiInfo.DateiNameMitPfad())

            ' Redirecting stdout requires UseShellExecute to be False, and EnableRaisingEvents is
            ' needed for Exited to fire.
            Process.StartInfo.UseShellExecute = False
            Process.StartInfo.RedirectStandardOutput = True
            Process.StartInfo.CreateNoWindow = True
            Process.EnableRaisingEvents = True
            AddHandler Process.Exited, AddressOf Me.ProcessEnd
            ' Reset just before Start so that a True left over from a previous run cannot end the
            ' loop at once.
            Me.ProcessIstBeendet = False
            Try
                Process.Start()
            Catch e As Exception
                Fehlermeldung(e)
                Return False
            End Try

            Dim RP As DelReadProzessout
            Dim AR As IAsyncResult

            out = ""
            ' The list is cleared only after the start succeeded, so on earlier failures the
            ' caller's list keeps its old content.
            CompilerText.Clear()

            'Compiler-Process starten
            While Me.ProcessIstBeendet = False

                ' Um das Aufrufen externer Programme kümmert der async Programmieransatz sich
                'http://www.vbarchiv.net/tipps/tipp_196.html

                RP = New DelReadProzessout(AddressOf ReadProzessout)
                ' Reads one line per outer iteration on another thread. Meanwhile the UI thread
                ' wakes every 100 ms to pump messages, which lets the cancel button be processed.
                AR = RP.BeginInvoke(Process, Nothing, Nothing)

                While AR.IsCompleted = False
                    Thread.Sleep(100)
                    Application.DoEvents()

                    If Me.Abbruch Then
                        ' Killing and returning skips the drain below; Finally still hides the
                        ' form and disposes the process.
                        Process.Kill()
                        Return False
                    End If
                End While
                ' EndInvoke completes the asynchronous call, and an exception thrown inside
                ' ReadLine would surface here.
                RP.EndInvoke(AR)

                temp = Me.globalout
                ' VB treats Nothing as an empty string here, so both end of stream and empty lines
                ' are skipped.
                If temp <> Nothing Then

                    ' Prozent must be greater than 0, so a digit must precede the percent sign.
                    ' For "45% done", Prozent is 2, the substring is "45" and the bar shows 45; a
                    ' line starting with % goes to CompilerText instead.
                    Prozent = temp.IndexOf("%")
                    ' Prozentstatus anzeigen
                    If Prozent > 0 Then
                        ' A parse failure or a value outside the progress bar's range is
                        ' swallowed, and the label still shows the full line.
                        Try
                            Me.LProzent.Text = temp
                            temp = temp.Substring(0, Prozent)
                            Me.ProgressBar.Value = Integer.Parse(temp)
                            Application.DoEvents()
                        Catch ex As Exception
                        End Try

                        ' Sonstige Antwort vom Compiler
                    Else
                        ' Every other non-empty line is kept as a compiler message for the caller.
                        CompilerText.Add(temp)
                    End If
                End If
            End While

            ' Reads lines still buffered after the exit. Here every line containing a percent sign
            ' is dropped; reading stops only at the end of the stream.
            out = Process.StandardOutput.ReadLine()

            While out IsNot Nothing
                If out.IndexOf("%") < 0 Then
                    CompilerText.Add(out)
                End If
                out = Process.StandardOutput.ReadLine()
            End While
            ' True only means the compiler ran to its end and its output was read. The exit code
            ' is not examined, so success must be judged from CompilerText.
            Return True
        Finally
            ' Runs on every return, including early ones, so the form is hidden even if it was
            ' never shown.
            Me.Hide()
            If Process IsNot Nothing Then Process.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Ruft den Compiler und legt die notwendigen Argumente fest.
    ''' Bestimmt auch das Arbeitsverzeichnis
    ''' Gibt true bei Erfolg zurück bzw. false falls Fehler aufgetreten sind
    ''' </summary>
    ''' <param name="CompilerText"></param>
    Friend Function TiCoBasic_Comiler_aufrufen_Projekt( _
                            ByRef CompilerText As List(Of String), _
                            ByVal AuchOhneLizens As Boolean, _
                            ByVal TypErstellung As FHauptform.eTypErstellung, _
                            ByVal Ausgabedateiname As String) As Boolean

        ' Compiles the whole current project through Make.mak. The first line holds the compiler
        ' options and each following line the process options of one BAS entry, while LIB files
        ' are built separately before the compiler starts.
        Dim Out As String
        Dim Prozent As Integer
        Dim Temp As String
        Dim Process As Process

        Try

            Process = New Process

            Fenstertitel(TypErstellung)

            ' Progessbar zurücksetzen
            Me.ProgressBar.Value = 0
            Me.Abbruch = False

            Dim Makeerstellt As Boolean = False

            ' Temp-File anlegen
            ' Process starten und aufrufen

            Dim Makedatei As String = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "Make.mak")

            ' Makedatei anlegen / füllen 
            Try
                Using sWriter As StreamWriter = New StreamWriter(Makedatei, False, Encoding.GetEncoding("iso8859-1"))
                    sWriter.WriteLine(TiCoCompiler_Optionen_Zusammenbauen(TypErstellung, Ausgabedateiname))

                    ' Walks the project entries in their stored order, which is also the order of
                    ' lines in the make file.
                    For Each Eintrag As FProject.ClassProjektEintrag In FProject.ClassProjektEintrag.ProjektEintraege
                        Dim Dateiname As String = Path.Combine(Eintrag.Pfad, Eintrag.Dateiname)

                        ' Entries whose extension is not .BAS, compared case-insensitively, are
                        ' skipped.
                        If Path.GetExtension(Dateiname).ToUpper <> ".BAS" Then Continue For
                        Dim DateiInfo As New ClassDateiInfo
                        DateiInfo.Datei_Laden(Dateiname, True)
                        ' A LIB file is built at once in its own editor window with MakeLib, while
                        ' the make file is still open, and it gets no line in the make file.
                        If DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.LIB Then
                            Dim EF As New FEditorFenster(False)
                            EF.Datei_Laden(Dateiname, False)
                            FHauptform.BinDateiErstellen(EF, False, FHauptform.eTypErstellung.MakeLib)

                        Else
                            ' Zeile in Makefile schreiben 
                            sWriter.WriteLine(TiCoProcess_Optionen_Zusammenbauen(DateiInfo, Dateiname))
                        End If
                    Next
                End Using

            Catch ex As Exception
                ' Any failure while writing returns False without a message, unlike the
                ' single-file path.
                Return False
            End Try

            'Makefile wurde erzeugt!
            Makeerstellt = True

            ' Announces the run in the output window before the compiler is checked or started.
            If TypErstellung = FHauptform.eTypErstellung.Compile Then
                FHauptform.OutputFenster.NeueZeile("Create Project ", True)
            Else
                FHauptform.OutputFenster.NeueZeile("Create Bin File: " & Ausgabedateiname, True)
            End If

            Process.StartInfo.FileName = TiCoBasicCompilerExe

            ' Wenn Compiler nicht existiert...beenden 
            If FileExists(Process.StartInfo.FileName) = False Then
                Fehlermeldung(eFehlermelung.Compiler_nicht_gefunden, Process.StartInfo.FileName)
                Return False
            End If

            'Compiler anzeigen
            Me.Show()

            'Dateiarbeitung an den Compiler übergeben 
            Process.StartInfo.Arguments = "/MAKE""" & Makedatei & """"

            ' Unlike the single-file run, Scan mode gets no /EO here, because only this flag is
            ' appended.
            If AuchOhneLizens Then
                Process.StartInfo.Arguments += " /OPT1"
            End If

            ' das Work Directory erleichtert die Verwendung von include files
            ' z.B. 'include "000_main.inc"'
            Process.StartInfo.WorkingDirectory = Path.GetDirectoryName(FProject.AktuellesProjekt)

            Process.StartInfo.UseShellExecute = False
            Process.StartInfo.RedirectStandardOutput = True
            Process.StartInfo.CreateNoWindow = True
            Process.EnableRaisingEvents = True
            AddHandler Process.Exited, AddressOf Me.ProcessEnd
            ' Same start and read sequence as the single-file run, with the working directory
            ' taken from the project file's folder.
            Me.ProcessIstBeendet = False
            Try
                Process.Start()
            Catch e As Exception
                Fehlermeldung(e)
                Return False
            End Try

            Dim RP As FCompiler.DelReadProzessout
            Dim AR As IAsyncResult

            Out = ""
            CompilerText.Clear()

            'Compiler-Process starten
            While Me.ProcessIstBeendet = False

                ' Um das Aufrufen externer Programme kümmert der async Programmieransatz sich
                'http://www.vbarchiv.net/tipps/tipp_196.html

                RP = New FCompiler.DelReadProzessout(AddressOf ReadProzessout)
                ' One asynchronous line read per iteration, polled every 100 ms with message
                ' pumping and cancel checks.
                AR = RP.BeginInvoke(Process, Nothing, Nothing)

                While AR.IsCompleted = False
                    Thread.Sleep(100)
                    Application.DoEvents()

                    If Me.Abbruch Then
                        Process.Kill()
                        Return False
                    End If
                End While
                RP.EndInvoke(AR)

                Temp = Me.globalout

                ' Empty lines and end of stream are skipped alike, because Nothing compares equal
                ' to an empty string.
                If Temp <> Nothing Then

                    Prozent = Temp.IndexOf("%")
                    ' Prozentstatus anzeigen
                    If Prozent > 0 Then
                        Try
                            Me.LProzent.Text = Temp
                            Temp = Temp.Substring(0, Prozent)
                            Me.ProgressBar.Value = Integer.Parse(Temp)
                            Application.DoEvents()
                        Catch ex As Exception
                        End Try

                        ' Sonstige Antwort vom Compiler
                    Else
                        CompilerText.Add(Temp)
                    End If
                End If
            End While

            ' Drains the lines still buffered after exit and drops every line containing a percent
            ' sign.
            Out = Process.StandardOutput.ReadLine()

            While Out IsNot Nothing
                If Out.IndexOf("%") < 0 Then
                    CompilerText.Add(Out)
                End If
                Out = Process.StandardOutput.ReadLine()
            End While
            ' As in the single-file run, the exit code is not checked.
            Return True

        Finally
            Me.Hide()
            If Process IsNot Nothing Then Process.Dispose()

        End Try

    End Function


    ''' <summary>
    ''' Ruft den Compiler und legt die notwendigen Argumente fest.
    ''' Bestimmt auch das Arbeitsverzeichnis
    ''' Gibt true bei Erfolg zurück bzw. false falls Fehler aufgetreten sind
    ''' </summary>
    ''' <param name="TiCoScanListe"></param>
    Friend Function TiCoBasic_Comiler_aufrufen_Projektscan( _
                            ByVal TiCoScanListe As List(Of ClassTiCoScan), _
                            ByRef CompilerText As List(Of String), _
                            ByVal OutFile As String) As Boolean

        ' Runs a parameter scan over the given files via Make.mak, always in Scan mode and always
        ' with /OPT1. Each line uses the DateiInfo of the file's editor window but the file name
        ' stored in the scan entry.
        Dim Out As String
        Dim Prozent As Integer
        Dim Temp As String
        Dim Process As Process

        Try

            Process = New Process

            Fenstertitel(ADbasic5.FHauptform.eTypErstellung.Scan)

            ' Progessbar zurücksetzen
            Me.ProgressBar.Value = 0
            Me.Abbruch = False

            Dim Makeerstellt As Boolean = False

            ' Temp-File anlegen
            ' Process starten und aufrufen

            Dim Makedatei As String = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "Make.mak")

            ' Makedatei anlegen / füllen
            Try
                Using sWriter As StreamWriter = New StreamWriter(Makedatei, False, Encoding.GetEncoding("iso8859-1"))
                    ' Scan mode yields /OP /M, plus /A when OutFile is not empty.
                    sWriter.WriteLine(TiCoCompiler_Optionen_Zusammenbauen(FHauptform.eTypErstellung.Scan, OutFile))

                    For Each TiCoScan As ClassTiCoScan In TiCoScanListe
                        sWriter.WriteLine(TiCoProcess_Optionen_Zusammenbauen(TiCoScan.EditorForm.DateiInfo, TiCoScan.Dateiname))
                    Next
                End Using

            Catch ex As Exception
                ' Write failures return False silently, as in the project run.
                Return False
            End Try

            'Makefile wurde erzeugt!
            Makeerstellt = True

            Process.StartInfo.FileName = TiCoBasicCompilerExe

            ' Wenn Compiler nicht existiert...beenden
            If FileExists(Process.StartInfo.FileName) = False Then
                Fehlermeldung(eFehlermelung.Compiler_nicht_gefunden, Process.StartInfo.FileName)
                Return False
            End If

            'Compiler anzeigen
            Me.Show()

            'Dateiarbeitung an den Compiler übergeben 
            Process.StartInfo.Arguments = "/MAKE""" & Makedatei & """"
            Process.StartInfo.Arguments += " /OPT1" ' Wichtig um die Lizenz zu umgehen

            ' das Work Directory erleichtert die Verwendung von include files
            ' z.B. 'include "000_main.inc"'
            Process.StartInfo.WorkingDirectory = Path.GetDirectoryName(FProject.AktuellesProjekt)

            Process.StartInfo.UseShellExecute = False
            Process.StartInfo.RedirectStandardOutput = True
            Process.StartInfo.CreateNoWindow = True
            Process.EnableRaisingEvents = True
            AddHandler Process.Exited, AddressOf Me.ProcessEnd
            ' Reset right before Start so the wait loop below cannot exit on a stale True.
            Me.ProcessIstBeendet = False
            Try
                Process.Start()
            Catch e As Exception
                Fehlermeldung(e)
                Return False
            End Try

            Dim RP As FCompiler.DelReadProzessout
            Dim AR As IAsyncResult

            Out = ""
            CompilerText.Clear()

            'Compiler-Process starten
            While Me.ProcessIstBeendet = False

                ' Um das Aufrufen externer Programme kümmert der async Programmieransatz sich
                'http://www.vbarchiv.net/tipps/tipp_196.html

                RP = New FCompiler.DelReadProzessout(AddressOf ReadProzessout)
                ' One asynchronous line read per iteration, with the UI pumped every 100 ms and
                ' cancel checked while waiting.
                AR = RP.BeginInvoke(Process, Nothing, Nothing)

                While AR.IsCompleted = False
                    Thread.Sleep(100)
                    Application.DoEvents()

                    If Me.Abbruch Then
                        Process.Kill()
                        Return False
                    End If
                End While
                RP.EndInvoke(AR)

                Temp = Me.globalout

                If Temp <> Nothing Then

                    Prozent = Temp.IndexOf("%")
                    ' Prozentstatus anzeigen
                    If Prozent > 0 Then
                        Try
                            Me.LProzent.Text = Temp
                            Temp = Temp.Substring(0, Prozent)
                            Me.ProgressBar.Value = Integer.Parse(Temp)
                            Application.DoEvents()
                        Catch ex As Exception
                        End Try

                        ' Sonstige Antwort vom Compiler
                    Else
                        CompilerText.Add(Temp)
                    End If
                End If
            End While

            ' Reads whatever the compiler wrote after it exited, keeping only lines without a
            ' percent sign.
            Out = Process.StandardOutput.ReadLine()

            While Out IsNot Nothing
                If Out.IndexOf("%") < 0 Then
                    CompilerText.Add(Out)
                End If
                Out = Process.StandardOutput.ReadLine()
            End While

            ' True means only that the scan process finished and its output was collected; the
            ' exit code is not checked.
            Return True

        Finally
            Me.Hide()
            If Process IsNot Nothing Then Process.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Ruft den Compilerauf und liesst die Version aus
    ''' </summary>
    ''' <param name="Version"></param>
    Friend Function Version_Auslesen(ByRef Version As String) As Boolean

        ' Starts the compiler with /VER and waits for it to exit without reading output or pumping
        ' the UI. It then returns the read line in Version, or False if nothing usable came.
        Dim Out As String
        Dim timeout As Integer
        Dim Process As Process

        Try

            Process = New Process

            Version = ""
            Process.StartInfo.FileName = TiCoBasicCompilerExe

            ' Wenn Compiler nicht existiert...beenden
            If FileExists(Process.StartInfo.FileName) = False Then
                Return False
            End If

            Process.StartInfo.Arguments = "/VER"

            ' The working directory is the compiler's own folder because no source file is
            ' involved.
            Process.StartInfo.WorkingDirectory = Path.GetDirectoryName(Process.StartInfo.FileName)

            Process.StartInfo.UseShellExecute = False
            Process.StartInfo.RedirectStandardOutput = True
            Process.StartInfo.CreateNoWindow = True
            Process.EnableRaisingEvents = True
            AddHandler Process.Exited, AddressOf Me.ProcessEnd
            Me.ProcessIstBeendet = False
            Try
                Process.Start()
            Catch e As Exception
                Fehlermeldung(e)
                Return False
            End Try


            Out = ""
            timeout = 0
            'Compiler-Process starten
            While Me.ProcessIstBeendet = False

                Thread.Sleep(100)

                timeout += 1
                ' Allows 21 sleeps of 100 ms, about 2.1 seconds, before killing the process and
                ' returning False.
                If timeout > 20 Then
                    Process.Kill()
                    Return False
                End If
            End While

            ' Output stays buffered in the pipe during the wait and is read only after exit.
            Out = Process.StandardOutput.ReadLine()
            ' Because an empty string equals Nothing, reading stops at the first empty line as
            ' well as at end of stream, so Version holds the last line before that point.
            While Out <> Nothing
                Version = Out
                Out = Process.StandardOutput.ReadLine()
            End While

            ' Returns False when no non-empty line came before the stop.
            Return Version <> ""
        Finally
            If Process IsNot Nothing Then Process.Dispose()
        End Try


    End Function


    Private Sub BCancel_Click( _
                                ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BCancel.Click
        ' Only sets the flag; the running wait loop sees it on its next 100 ms poll.
        Me.Abbruch = True
    End Sub

  
    Private Sub FCompiler_FormClosing( _
                                ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A user close is refused, so the window is hidden only by the run methods and a run is
        ' cancelled only through the button.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
        End If
    End Sub

    Private Sub BCancel_MouseDown( _
                                ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BCancel.MouseDown
        'Entweder Click 
        Me.Abbruch = True
    End Sub

    Private Sub FCompiler_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Makes the main form the owner so this window stays tied to it.
        Me.Owner = FHauptform
    End Sub
End Class
