' Holds the main form's compile, scan and save logic for editor windows and projects, plus the
' process-delay toolbar box, layout reset and printing. Parameter_Scannen is the scan entry point:
' it writes unsaved edits to disk copies, then scans either one file through BinDateiScannen or
' all project .BAS files through ProjektDateienScannen. Both scan routines run the compiler in
' scan mode, collect its messages and parse the resulting .POR files into Par/FPar usage arrays.
' File changes made for a scan are queued in a ClassDateiOperationen and replayed in a Finally
' block. BinDateiErstellen and TiCoBinDateiErstellen first save through the Geaenderte_* helpers,
' then build one file or the whole project and may load a compiled result through ClassTiCo.
Imports System.ComponentModel
Imports System.IO
Imports QWhale.Editor
Imports QWhale.Common

Partial Public Class FHauptform
    Inherits System.Windows.Forms.Form


#Region "Declarations"
    ''' <summary>
    ''' Scans every entry of TiCoScanListe in one compiler run under the shared name "Scan". It
    ''' returns True only when ADbasic_Compiler_Meldungen_Abholen returns False, which this code
    ''' treats as "no errors". Each entry's .POR file then fills the Par_Benutzung and
    ''' FPar_Benutzung arrays of its own Projekteintrag; for example, a Dateiname of C:\p\a.bas is
    ''' read from C:\p\a.POR.
    ''' </summary>
    Private Function ProjektDateienScannen(ByVal TiCoScanListe As List(Of ClassTiCoScan)) As Boolean
        Dim DateinamenIn As List(Of String)
        ProjektDateienScannen = False

        ' Refresh paints the new output line before the compiler call blocks the UI thread.
        Me.OutputFenster.NeueZeile("Scan: Project", True)
        Me.OutputFenster.Refresh()
        AlleFehler_Loeschen()
        ' Auxiliary files are removed per file and for "Scan" before compiling, so a leftover .POR
        ' from an earlier run cannot be parsed as this run's result.
        For Each TiCoScan As ClassTiCoScan In TiCoScanListe
            ADbasic_Zusatzdateien_Loeschen(TiCoScan.Dateiname)
        Next
        ADbasic_Zusatzdateien_Loeschen("Scan")

        DateinamenIn = New List(Of String)
        ' DateinamenIn starts empty and the same list is passed to the compiler call and to the
        ' message collection below.
        FCompiler.TiCoBasic_Comiler_aufrufen_Projektscan(TiCoScanListe, DateinamenIn, "Scan")
        If ADbasic_Compiler_Meldungen_Abholen("Scan", "Scan", DateinamenIn, "") = False Then
            For Each TiCoScan As ClassTiCoScan In TiCoScanListe
                ' Parsing happens only on the success branch; on errors the usage arrays are not
                ' touched by this method.
                ParFParScan.Parse(Path.ChangeExtension(TiCoScan.Dateiname, ".POR"), TiCoScan.Projekteintrag.Par_Benutzung, TiCoScan.Projekteintrag.FPar_Benutzung)
            Next
            ProjektDateienScannen = True
        Else
            ProjektDateienScannen = False
        End If
        ' This cleanup runs after both outcomes. It is not in a Finally block, so an exception
        ' from the compiler or parser skips it.
        For Each TiCoScan As ClassTiCoScan In TiCoScanListe
            ADbasic_Zusatzdateien_Loeschen(TiCoScan.Dateiname)
        Next
        ADbasic_Zusatzdateien_Loeschen("Scan")


    End Function

    ''' <summary>
    ''' Scans a single window's file. Fenster may be a hidden helper window loaded from a saved
    ''' copy, while Anzeigename is the name used in the output line and the messages. On success the
    ''' .POR file next to the scanned file fills the ByRef Par_Benutzung and FPar_Benutzung arrays
    ''' and the result is True.
    ''' </summary>
    Private Function BinDateiScannen(ByVal Fenster As FEditorFenster, ByVal Anzeigename As String, ByRef Par_Benutzung() As Boolean, ByRef FPar_Benutzung() As Boolean) As Boolean
        Dim DateinamenIn As List(Of String)
        Dim DateinameIn As String

        BinDateiScannen = False

        Me.OutputFenster.NeueZeile("Scan: " & Anzeigename, True)
        Me.OutputFenster.Refresh()
        AlleFehler_Loeschen()
        ADbasic_Zusatzdateien_Loeschen(Fenster.DateiInfo.DateiNameMitPfad)

        DateinamenIn = New List(Of String)
        ' The scanned file's path is captured once and used for message collection, the .POR path
        ' and cleanup, so all three refer to the same file on disk.
        DateinameIn = Fenster.DateiInfo.DateiNameMitPfad
        ' True together with eTypErstellung.Scan and an empty output name selects the scan-only
        ' run for this one window.
        FCompiler.TiCoBasic_Comiler_aufrufen(Fenster, DateinamenIn, True, eTypErstellung.Scan, "")
        If ADbasic_Compiler_Meldungen_Abholen(DateinameIn, DateinameIn, DateinamenIn, Anzeigename) = False Then
            ParFParScan.Parse(Path.ChangeExtension(DateinameIn, ".POR"), Par_Benutzung, FPar_Benutzung)
            BinDateiScannen = True
        Else
            BinDateiScannen = False
        End If
        ' Cleanup runs on both outcomes but is skipped if an exception escapes the steps above.
        ADbasic_Zusatzdateien_Loeschen(DateinameIn)


    End Function

#End Region

#Region "Speichern"


    ''' <summary>
    ''' Saves visible BAS and LIB windows before a project build. If the file changed on disk, the
    ''' user decides: Laden reloads it and drops the edits, Speichern overwrites it, and Abbrechen
    ''' only sets the result to False while the loop continues. Edited files that are not in the
    ''' project are left unsaved. Returns False if any dialog was cancelled or any project-file save
    ''' failed.
    ''' </summary>
    Public Function Geaenderte_BAS_Projektdateien_Speichern() As Boolean
        Dim Ergebnis As DialogResult
        Dim Retcode As Boolean
        Dim FE As FEditorFenster

        Retcode = True

        ' Each MDI child is cast to FEditorFenster by For Each, so every child of this form must
        ' be an editor window.
        For Each FE In MdiChildren
            ' Hidden editor windows, such as helper windows loaded only for compiling, are
            ' skipped.
            If FE.Visible Then
                If FE.DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.BAS Or FE.DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.LIB Then
                    If FE.DateiInfo.Hat_sich_die_Quelldatei_geaendert Then
                        Select Case FDateiGeaendertDialog.Anzeigen(FE.DateiInfo.DateiNameMitPfad)
                            Case FDateiGeaendertDialog.eReturnwert.Laden
                                FE.DateiInfo.Datei_Laden(FE.DateiInfo.DateiNameMitPfad, False)
                            Case FDateiGeaendertDialog.eReturnwert.Speichern
                                ' In the external-change branch the result of Speichern is not
                                ' checked, so only Abbrechen makes the overall result False here.
                                Speichern(FE)
                            Case FDateiGeaendertDialog.eReturnwert.Abbrechen
                                Retcode = False
                        End Select

                    ElseIf FE.DateiInfo.Geaendert Then
                        ' Only files listed in the project are saved automatically.
                        If FProject.IstDieDateiImProjekt(FE.DateiInfo.DateiNameMitPfad) Then
                            If Speichern(FE) = False Then
                                Retcode = False
                            End If
                        End If
                    End If
                End If
            End If
        Next

        Geaenderte_BAS_Projektdateien_Speichern = Retcode

    End Function


    ''' <summary>
    ''' Prepares one window before it is built. For a file changed on disk, the dialog's choice
    ''' decides the result at once: Laden gives True after reloading, Speichern gives the save
    ''' result, and Abbrechen gives False. Otherwise the file is saved if it was edited or has no
    ''' path yet, and the result is False only if that save fails.
    ''' </summary>
    Public Function Geaenderte_Bas_Datei_Speichern(ByVal EF As FEditorFenster) As Boolean

        Dim Ergebnis As DialogResult

        Geaenderte_Bas_Datei_Speichern = True
        If EF.DateiInfo.Hat_sich_die_Quelldatei_geaendert Then
            Select Case FDateiGeaendertDialog.Anzeigen(EF.DateiInfo.DateiNameMitPfad)
                Case FDateiGeaendertDialog.eReturnwert.Laden
                    EF.DateiInfo.Datei_Laden(EF.DateiInfo.DateiNameMitPfad, False)
                    Return True
                Case FDateiGeaendertDialog.eReturnwert.Speichern
                    Return (Speichern(EF))
                Case FDateiGeaendertDialog.eReturnwert.Abbrechen
                    Geaenderte_Bas_Datei_Speichern = False
                    Return False
            End Select
        End If


        ' An empty Pfad marks a buffer that was never saved, so it is saved as well; the caller
        ' later needs a path to build from.
        If EF.DateiInfo.Geaendert Or EF.DateiInfo.Pfad = "" Then
            If Not Speichern(EF) Then
                Geaenderte_Bas_Datei_Speichern = False
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Runs the project-save action only when the project is marked changed and has at least one
    ''' entry. It always returns True, so callers cannot detect a failed or cancelled save.
    ''' </summary>
    Public Function Geaendertes_Projekt_Speichern() As Boolean
        If FProject.ProjektWurdeGeaendert Then
            If FProject.ClassProjektEintrag.ProjektEintraege.Count > 0 Then
                Me.ActionFileSaveProject.Execute()
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Handles INC windows in the same way as the BAS routine, but edited includes are saved only
    ''' after a Yes/No question. All save results are ignored and nothing is returned.
    ''' </summary>
    Public Sub Geaenderte_Includes_Speichern()
        Dim Ergebnis As DialogResult
        Dim FE As FEditorFenster
        For Each FE In MdiChildren
            If FE.Visible Then
                If FE.DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.INC Then
                    If FE.DateiInfo.Hat_sich_die_Quelldatei_geaendert Then
                        Select Case FDateiGeaendertDialog.Anzeigen(FE.DateiInfo.DateiNameMitPfad)
                            Case FDateiGeaendertDialog.eReturnwert.Laden
                                FE.DateiInfo.Datei_Laden(FE.DateiInfo.DateiNameMitPfad, False)
                            Case FDateiGeaendertDialog.eReturnwert.Speichern
                                Speichern(FE)
                        End Select

                    ElseIf FE.SyntaxEdit.Modified Then
                        Ergebnis = FrageDialog(eFrage.Speichere_Aenderungen_unter_YN, FE.DateiInfo.Dateiname)
                        If Ergebnis = DialogResult.Yes Then
                            Speichern(FE)
                        End If
                    End If

                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Writes each edited INC window's text over its file on disk so the scan compiler reads the
    ''' current text. The disk version is kept as "&lt;name&gt;.sav", and the operations that
    ''' restore it are queued in Operationen. Windows whose file does not exist yet are skipped.
    ''' Returns False as soon as a save is cancelled; the operations already queued stay queued.
    ''' </summary>
    Private Function Geaenderte_Inc_Dateien_Fuers_Scannen_zwischenSpeichern(ByVal Operationen As ClassDateiOperationen) As Boolean
        Dim FE As FEditorFenster
        Dim save As String
        Dim Original As String

        Geaenderte_Inc_Dateien_Fuers_Scannen_zwischenSpeichern = False
        For Each FE In MdiChildren


            If FE.Visible Then
                If FE.DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.INC Then
                    If FE.SyntaxEdit.Modified Then
                        If FileExists(FE.DateiInfo.DateiNameMitPfad) = True Then

                            ' Example: C:\p\x.inc gets the backup C:\p\x.inc.sav, because the
                            ' suffix is appended rather than replacing the extension.
                            save = "" & FE.DateiInfo.DateiNameMitPfad & ".sav"
                            Original = FE.DateiInfo.DateiNameMitPfad

                            ' File.Copy without the overwrite flag throws if the target exists, so
                            ' a stale .sav is deleted first.
                            If FileExists(save) Then
                                File.Delete(save)
                            End If

                            ' The restore steps are queued before any file is touched, in this
                            ' order: delete the edited file, copy the .sav back to the original
                            ' name, delete the .sav.
                            Operationen.Neue_Operation(ClassDateiOperationen.eOperation.Loeschen, Original, "")
                            Operationen.Neue_Operation(ClassDateiOperationen.eOperation.Kopieren, save, Original)
                            Operationen.Neue_Operation(ClassDateiOperationen.eOperation.Loeschen, save, "")

                            ' The original is copied to the backup and then deleted, so
                            ' Datei_SpeichernAls writes a new file at the original path.
                            File.Copy(Original, save)
                            File.Delete(Original)
                            Select Case FE.Datei_SpeichernAls(Original, FE.DateiInfo.DateiTyp, False)
                                Case True
                                Case False 'Abbrechen
                                    ' Exit Function leaves the result False; the caller then
                                    ' replays the queued operations.
                                    Exit Function
                            End Select
                        End If
                    End If
                End If
            End If
        Next

        Geaenderte_Inc_Dateien_Fuers_Scannen_zwischenSpeichern = True

    End Function


#End Region

#Region "Parameter_Scannen"
    ''' <summary>
    ''' Scan entry point for the active window. It clears all usages, checks the license and
    ''' temporarily writes edited includes to disk. It then scans in one of three ways: an untitled
    ''' BAS buffer through a temp file, a BAS file outside the project by itself, or every .BAS
    ''' entry of the project when the active file belongs to it. The inner Finally always computes
    ''' usage for the active window, and the outer Finally replays the queued file operations.
    ''' </summary>
    Private Sub Parameter_Scannen()
        Dim DateinamenIn As List(Of String)
        Dim FE As FEditorFenster
        Dim DateinameIn As String
        Dim ProjektScan As Boolean
        ' Collects every file deletion and restore needed to undo the temporary writes; they run
        ' only through Ausfuehren.
        Dim Operationen As New ClassDateiOperationen

        ' Usages are cleared before the license check, so old results disappear even when no scan
        ' runs.
        Alle_Par_FPAr_Benutzungen_Loeschen()

        If Not FLizenz.MakeLizensOK Then
            Exit Sub
        End If

        ProjektScan = False

        If ActiveMdiChild IsNot Nothing Then
            FE = ActiveMdiChild

            CompilerOutput_Loeschen()
            ' This failure happens before the Try blocks, so the queued restores must be replayed
            ' here explicitly.
            If Not Geaenderte_Inc_Dateien_Fuers_Scannen_zwischenSpeichern(Operationen) Then
                Operationen.Ausfuehren()
                Exit Sub
            End If
            Try
                Try
                    With FProject
                        If FE.DateiInfo.Pfad = "" Then
                            If FE.DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.BAS Then

                                ' An untitled buffer is written to the system Temp folder under
                                ' the lowercased ADBASIC_TICOBASIC_BAS name; the queued delete
                                ' removes it afterwards.
                                DateinameIn = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, ADBASIC_TICOBASIC_BAS.ToLower)
                                Operationen.Neue_Operation(ClassDateiOperationen.eOperation.Loeschen, DateinameIn, "")
                                ' The result of this save is not checked, unlike the .sav.bas save
                                ' below.
                                FE.Datei_SpeichernAls(DateinameIn, FE.DateiInfo.DateiTyp, False)
                                FE.Parser.Unmark_All()
                                ' A hidden FEditorFenster loads the written copy so the compiler
                                ' works from the file on disk. The results go into the visible
                                ' window's arrays, and its Dateiname is used as the display name.
                                Dim TempFE As New FEditorFenster(False)
                                TempFE.Datei_Laden(DateinameIn, False)
                                If BinDateiScannen(TempFE, FE.DateiInfo.Dateiname, FE.Par_Benutzung, FE.FPar_Benutzung) = False Then
                                    ' On a failed scan all usages are cleared again; Exit Sub
                                    ' still runs both Finally blocks.
                                    Alle_Par_FPAr_Benutzungen_Loeschen()
                                    Exit Sub
                                End If

                            Else
                                ' Untitled non-BAS buffers are not scanned, but
                                ' Benutzung_Berechnen still runs in the Finally.
                                Exit Sub
                            End If
                        Else
                            If FProject.IstDieDateiImProjekt(FE.DateiInfo.DateiNameMitPfad) Then
                                ProjektScan = True
                            End If


                            ' The single-file path handles only BAS files; for any other type the
                            ' sub exits through both Finally blocks.
                            If Not ProjektScan Then
                                If FE.DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.BAS Then
                                    If FE.DateiInfo.Geaendert Or FE.DateiInfo.Hat_sich_die_Quelldatei_geaendert Then
                                        ' The edits go to a side copy so the real file stays
                                        ' untouched; for example, C:\p\a.bas becomes
                                        ' C:\p\a.sav.bas. A queued delete removes the copy later.
                                        DateinameIn = Path.ChangeExtension(FE.DateiInfo.DateiNameMitPfad, ".sav.bas")
                                        Operationen.Neue_Operation(ClassDateiOperationen.eOperation.Loeschen, DateinameIn, "")
                                        If FE.Datei_SpeichernAls(DateinameIn, FE.DateiInfo.DateiTyp, False) = False Then
                                            Exit Sub
                                        End If
                                        FE.Parser.Unmark_All()
                                        Dim TempFE As New FEditorFenster(False)
                                        TempFE.Datei_Laden(DateinameIn, False)
                                        ' The original path is passed as the display name, so
                                        ' messages point at the real file rather than the .sav.bas
                                        ' copy.
                                        If BinDateiScannen(TempFE, FE.DateiInfo.DateiNameMitPfad, FE.Par_Benutzung, FE.FPar_Benutzung) = False Then
                                            Alle_Par_FPAr_Benutzungen_Loeschen()
                                            Exit Sub
                                        End If
                                    Else
                                        ' An unchanged file on disk already matches the editor, so
                                        ' the window itself is scanned without a copy.
                                        FE.Parser.Unmark_All()
                                        'Dateiwurde nicht geändert
                                        'Der mit File OpenBinary geöffete Inhalt ist ok.
                                        If BinDateiScannen(FE, FE.DateiInfo.DateiNameMitPfad, FE.Par_Benutzung, FE.FPar_Benutzung) = False Then
                                            Alle_Par_FPAr_Benutzungen_Loeschen()
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    Exit Sub
                                End If
                            Else
                                'Projektdateien einlesen
                                Dim TiCoScanListe As New List(Of ClassTiCoScan)
                                Dim TempFE As FEditorFenster = Nothing
                                Dim ScanListe As New List(Of ClassTiCoScan)

                                ' Marks are removed from every MDI child, including hidden ones,
                                ' because the project scan can mark any of them.
                                For Each MDIFenster As FEditorFenster In MdiChildren
                                    TempFE = MDIFenster
                                    TempFE.Parser.Unmark_All()
                                Next
                                ' Only entries whose extension is .bas in any letter case are
                                ' scanned; every other extension falls through the empty Case
                                ' Else.
                                For Each ProjektEintrag As FProject.ClassProjektEintrag In FProject.ClassProjektEintrag.ProjektEintraege
                                    Dim DateinameMitPfad As String = Path.Combine(ProjektEintrag.Pfad, ProjektEintrag.Dateiname)
                                    Select Case Path.GetExtension(DateinameMitPfad).ToUpper
                                        Case ".BAS"
                                            'Projektdateien einlesen
                                            If IstDieDateiBereitsOffen(DateinameMitPfad, TempFE) Then
                                                Select Case TempFE.DateiInfo.DateiTyp
                                                    Case ClassDateiInfo.eDateityp.LIB
                                                        'Eine *.lib Datei kann man nicht scannen, bzw. es kommt nichts raus
                                                    Case ClassDateiInfo.eDateityp.BAS
                                                        ' Open BAS files with edits, or with changes on
                                                        ' disk, are scanned from a .sav.bas copy, as in the
                                                        ' single-file path. The scan entry still carries the
                                                        ' original path and the project entry.
                                                        If TempFE.DateiInfo.Geaendert Or TempFE.DateiInfo.Hat_sich_die_Quelldatei_geaendert Then
                                                            'geänderte und offene Datei zwischenspeichern
                                                            Dim DateinameSav = Path.ChangeExtension(TempFE.DateiInfo.DateiNameMitPfad, ".sav.bas")
                                                            Operationen.Neue_Operation(ClassDateiOperationen.eOperation.Loeschen, DateinameSav, "")
                                                            TempFE.Datei_SpeichernAls(DateinameSav, ClassDateiInfo.eDateityp.BAS, False)
                                                            TempFE.Parser.Unmark_All()
                                                            Dim TempFE1 As New FEditorFenster(False)
                                                            TempFE1.Datei_Laden(DateinameSav, False)
                                                            ScanListe.Add(
                                                                New ClassTiCoScan(TempFE1, TempFE.DateiInfo.DateiNameMitPfad, ProjektEintrag)
                                                            )
                                                            'Offene Datei geht auch.
                                                        Else
                                                            ScanListe.Add(
                                                                New ClassTiCoScan(TempFE, TempFE.DateiInfo.DateiNameMitPfad, ProjektEintrag)
                                                            )
                                                        End If
                                                    Case Else
                                                        ' Any other window type aborts the whole project
                                                        ' scan, including the entries already collected;
                                                        ' both Finally blocks still run.
                                                        Exit Sub
                                                End Select
                                            Else
                                                'Nicht offene Dateien werden nur überprüft, nie gespeichert
                                                Dim NeuesEditorFenster As New FEditorFenster(False)
                                                ' Files that are not open are loaded into a hidden
                                                ' window and added only if they load as BAS.
                                                NeuesEditorFenster.Datei_Laden(DateinameMitPfad, True)
                                                If NeuesEditorFenster.DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.BAS Then
                                                    ScanListe.Add(New ClassTiCoScan(NeuesEditorFenster, NeuesEditorFenster.DateiInfo.DateiNameMitPfad, ProjektEintrag))
                                                End If
                                            End If
                                        Case Else
                                    End Select
                                Next
                                ' The compiler is not run for an empty list, and the result of
                                ' ProjektDateienScannen is not checked.
                                If ScanListe.Count > 0 Then
                                    ProjektDateienScannen(ScanListe)
                                End If
                            End If
                        End If
                    End With
                Finally
                    ' This runs on every exit from the inner Try, including early exits and
                    ' exceptions, so the active window's usage view is always recomputed from
                    ' whatever arrays are set.
                    FPar.Benutzung_Berechnen(FE)
                End Try
            Finally
                ' The queued deletes and restores run last, after usage has been computed.
                Operationen.Ausfuehren()
            End Try
        End If

    End Sub

#End Region

#Region "Fehler"

    ''' <summary>
    ''' Removes error marks only in visible windows; hidden helper windows keep theirs.
    ''' </summary>
    Public Sub AlleFehler_Loeschen(Optional AuchDieInfoListe As Boolean = False)
        Dim FE As FEditorFenster
        For Each FE In MdiChildren
            If FE.Visible Then
                FE.Parser.Unmark_Errors()
            End If
        Next
    End Sub
#End Region

#Region "Libs"

    ''' <summary>
    ''' Writes the library info file next to the library output. Example: C:\p\m.TL1 gets the
    ''' extension ".TL1" plus "Info", giving C:\p\m.TL1Info. It then closes the first hidden editor
    ''' window whose path matches the info file, comparing without regard to case.
    ''' </summary>
    Public Sub LIB_Infodatei_erzeugen(ByVal Dateiname As String, ByVal Fenster As FEditorFenster)

        Dateiname = Path.ChangeExtension(Dateiname, Path.GetExtension(Dateiname) & "Info")
        ' Passing False to StreamWriter overwrites any existing info file, and the text is written
        ' as ISO-8859-1.
        Dim sw As New StreamWriter(Dateiname, False, System.Text.Encoding.GetEncoding("iso8859-1"))

        Fenster.Parser.Struktur.SchreibeLIB_Info(sw)


        sw.Close()

        ' Existiert bereits ein Offener Editor
        Dim MDIFenster As FEditorFenster
        For Each MDIFenster In MdiChildren
            If MDIFenster.Visible = False Then
                ' Only hidden windows are closed; a visible editor already showing the info file
                ' stays open.
                If String.Compare(MDIFenster.DateiInfo.DateiNameMitPfad, Dateiname, True) = 0 Then
                    MDIFenster.Close()
                    Exit For
                End If
            End If
        Next

    End Sub

#End Region

#Region "OS-interface, call Compiler"
    ''' <summary>
    ''' Builds the given editor's file: Compile makes a temporary .TI1 and may load it into the
    ''' device, MakeBin writes .TI1 next to the source, and MakeLib writes .TL1 plus an info file.
    ''' It saves includes and the file first, then checks type and path, compiles and collects the
    ''' messages. Every early Exit Function returns False, the default Boolean result. The Finally
    ''' block cleans auxiliary files on every path.
    ''' </summary>
    Public Function BinDateiErstellen(ByVal Editor As FEditorFenster, ByVal OutputLoeschen As Boolean, ByVal TypErstellung As FHauptform.eTypErstellung) As Boolean
        Dim FE As FEditorFenster
        Dim DateinameOut As String = ""
        Dim DateinameEndungOut As String = ""
        Dim DateinamenOut As List(Of String)
        Dim i As Integer
        Dim Dateiname As String = ""
        Dim text As String = ""
        Dim NameErzeugung As Char() = " 1234567890ABCDE".ToCharArray
        Dim arrLen As Integer
        Dim Erfolg As Boolean = True
        Dim Langer_Name As String = ""
        Dim Scan_Sub_Start As String
        Dim Scan_Sub_Ende As String
        Dim Retcode As DialogResult
        Dim InclExportDateiname As String

        FE = Nothing

        Try

            If Editor IsNot Nothing Then
                FE = Editor
                ' Include files are never built; this returns False before anything is saved or
                ' cleared.
                If FE.DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.INC Then Exit Function

                AlleFehler_Loeschen()
                Geaenderte_Includes_Speichern()
                If Geaenderte_Bas_Datei_Speichern(FE) = False Then
                    Return False
                End If


                ' Compile requires a BAS file and MakeLib requires a LIB file; MakeBin passes both
                ' checks for any type except INC.
                If TypErstellung = eTypErstellung.Compile AndAlso FE.DateiInfo.DateiTyp <> ClassDateiInfo.eDateityp.BAS Then
                    Exit Function
                End If
                If TypErstellung = eTypErstellung.MakeLib AndAlso FE.DateiInfo.DateiTyp <> ClassDateiInfo.eDateityp.LIB Then
                    Exit Function
                End If

                ' A file that still has no path after the save step cannot be built, so the result
                ' is False.
                If FE.DateiInfo.Pfad = "" Then
                    Exit Function
                End If


                If TypErstellung = eTypErstellung.MakeLib Then
                    DateinameEndungOut = ".TL1"
                Else
                    DateinameEndungOut = ".TI1"
                End If

                ' Example: for C:\p\a.bas, Compile outputs to the Temp folder as a.TI1, while
                ' MakeBin outputs to C:\p\a.TI1 next to the source.
                If TypErstellung = eTypErstellung.Compile Then
                    DateinameOut = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, Path.ChangeExtension(Path.GetFileName(FE.DateiInfo.DateiNameMitPfad), DateinameEndungOut))
                Else
                    DateinameOut = Path.ChangeExtension(FE.DateiInfo.DateiNameMitPfad, DateinameEndungOut)
                End If
                Langer_Name = FE.DateiInfo.DateiNameMitPfad
                FE.Parser.Unmark_All()

                If OutputLoeschen Then
                    CompilerOutput_Loeschen()
                End If
                Select Case TypErstellung
                    Case eTypErstellung.Compile
                        Me.OutputFenster.NeueZeile("Compile: " & Langer_Name, True)
                    Case eTypErstellung.MakeBin
                        Me.OutputFenster.NeueZeile("Create Bin File: " & DateinameOut, True)
                    Case eTypErstellung.MakeLib
                        Me.OutputFenster.NeueZeile("Create Lib File: " & DateinameOut, True)
                End Select

                ' Stale auxiliary files for the output name are removed before compiling so they
                ' cannot be mistaken for this run's output.
                ADbasic_Zusatzdateien_Loeschen(DateinameOut)

                DateinamenOut = New List(Of String)
                ' The third argument is True only for Compile, matching the temporary output path
                ' chosen above.
                FCompiler.TiCoBasic_Comiler_aufrufen(FE, DateinamenOut, TypErstellung = eTypErstellung.Compile, TypErstellung, DateinameOut)
                If ADbasic_Compiler_Meldungen_Abholen(DateinameOut, Langer_Name, DateinamenOut, FE.DateiInfo.DateiNameMitPfad) = False Then
                    Select Case TypErstellung
                        Case eTypErstellung.Compile
                            ' The device load is skipped when blnDoNotUseDevice is set or the
                            ' device is not initialized. A load exception is only shown in a
                            ' message box and does not make the result False.
                            If FCompilerOptions.blnDoNotUseDevice = False Then


                                Try
                                    If ADwin_ist_fuer_Tico_initialisiert() Then
                                        Dim TiCo As New ClassTiCo(clADwinTimer.ADwin)
                                        TiCo.ModulNr = FCompilerOptions.intModulAddress
                                        TiCo.LoadProcess_TiCo(DateinameOut)
                                    End If
                                Catch ex As Exception
                                    MsgBox(ex.Message.ToString())
                                End Try
                            End If
                        Case eTypErstellung.MakeLib
                            ' The info file is generated from the parsed structure of FE, not from
                            ' the compiled library.
                            LIB_Infodatei_erzeugen(DateinameOut, FE)

                    End Select


                Else
                    Erfolg = False

                End If
            Else
                Exit Function
            End If
        Finally
            ' This runs even on the early exits, when DateinameOut may still be "".
            ADbasic_Zusatzdateien_Loeschen(DateinameOut)
            ' Only the temporary Compile output is deleted; MakeBin and MakeLib outputs stay next
            ' to the source.
            If TypErstellung = eTypErstellung.Compile Then
                If FileExists(DateinameOut) Then
                    File.Delete(DateinameOut)
                End If
            End If
        End Try

        Return Erfolg
    End Function

    ''' <summary>
    ''' Builds the whole current project. Includes, project BAS files and the project are saved
    ''' first, and their results are ignored, so the build goes on even after a cancelled save. The
    ''' output is always named after FProject.strAktuellesProjekt with a .TI1 extension. Only
    ''' Compile has a follow-up step, a device load and deletion of the file.
    ''' </summary>
    Private Function TiCoBinDateiErstellen(ByVal E As FEditorFenster, ByVal TypErstellung As FHauptform.eTypErstellung) As Boolean
        Dim DateinameOut = ""
        Dim DateinamenOut As List(Of String)
        Dim DateinameEndung = ".TI1"
        Dim Erfolg As Boolean = True
        Dim Retcode As DialogResult
        Dim InclExportDateiname As String

        Try
            AlleFehler_Loeschen(True)

            Geaenderte_Includes_Speichern()
            Geaenderte_BAS_Projektdateien_Speichern()
            Geaendertes_Projekt_Speichern()

            If TypErstellung = eTypErstellung.Compile Then
                ' For Compile, the project's file name with a .TI1 extension is placed in the Temp
                ' folder; otherwise it is placed next to the project file.
                DateinameOut = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, Path.ChangeExtension(Path.GetFileName(FProject.strAktuellesProjekt), DateinameEndung))
            Else
                DateinameOut = Path.ChangeExtension(FProject.strAktuellesProjekt, DateinameEndung)
            End If

            CompilerOutput_Loeschen()
            Me.OutputFenster.Refresh()

            ADbasic_Zusatzdateien_Loeschen(DateinameOut)
            DateinamenOut = New List(Of String)
            FCompiler.TiCoBasic_Comiler_aufrufen_Projekt(DateinamenOut, TypErstellung = eTypErstellung.Compile, TypErstellung, DateinameOut)
            If ADbasic_Compiler_Meldungen_Abholen(DateinameOut, FProject.strAktuellesProjekt, DateinamenOut, "") = False Then

                Select Case TypErstellung
                    Case eTypErstellung.Compile
                        Try
                            ' A missing output is reported, and Exit Try jumps to the Finally.
                            ' File.Delete does not throw for a file that does not exist.
                            If Not FileExists(DateinameOut) Then
                                Fehlermeldung(eFehlermelung.Keine_Compiler_Datei, "")
                                Exit Try
                            End If
                            If FCompilerOptions.blnDoNotUseDevice = False AndAlso ADwin_ist_fuer_Tico_initialisiert() Then
                                Dim TiCo As New ClassTiCo(clADwinTimer.ADwin)
                                TiCo.ModulNr = FCompilerOptions.intModulAddress
                                TiCo.LoadProcess_TiCo(DateinameOut)
                            End If

                        Catch ex As Exception
                            MsgBox(ex.Message.ToString())
                        Finally
                            ' The temporary project output is deleted after every Compile attempt,
                            ' loaded or not.
                            File.Delete(DateinameOut)
                        End Try

                End Select
            Else
                Erfolg = False
            End If
            ' This cleanup is skipped if an exception escapes the steps above.
            ADbasic_Zusatzdateien_Loeschen(DateinameOut)

        Finally
        End Try

        TiCoBinDateiErstellen = Erfolg
    End Function

    ''' <summary>
    ''' Parses the toolbar text into Wert with Integer.Parse. Empty text, letters or a number
    ''' outside the Integer range shows Ungueltige_Zahl and returns False. Surrounding spaces and a
    ''' sign are accepted, so "-5" passes as -5.
    ''' </summary>
    Public Function IsProcessDelayValid(ByVal ProcessNo As Integer, ByRef Wert As Integer) As Boolean

        Try
            Wert = Integer.Parse(ToolStripTextBoxProcessDelay.Text)
            Return True
        Catch ex As Exception
            Fehlermeldung(eFehlermelung.Ungueltige_Zahl, "")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Starts the process only when the device is initialized; among the start results, only
    ''' FalscherTreiber produces a message.
    ''' </summary>
    Public Sub StartADwinProcess(ByVal ProcessNo As Integer)

        If ADwin_ist_fuer_Tico_initialisiert() Then
            Dim TiCo As New ClassTiCo(clADwinTimer.ADwin)
            TiCo.ModulNr = FCompilerOptions.intModulAddress

            If TiCo.Start_Process_TiCo(ProcessNo) = ClassTiCo.retTyp.FalscherTreiber Then Fehlermeldung(eFehlermelung.Falscher_TiCoTreiber, "")

        End If
    End Sub

    ''' <summary>
    ''' Mirrors StartADwinProcess for stopping, with the same initialization check and driver
    ''' message.
    ''' </summary>
    Public Sub StopADwinProcess(ByVal ProcessNo As Integer)
        If ADwin_ist_fuer_Tico_initialisiert() Then
            Dim TiCo As New ClassTiCo(clADwinTimer.ADwin)
            TiCo.ModulNr = FCompilerOptions.intModulAddress
            If TiCo.Stop_Process_TiCo(ProcessNo) = ClassTiCo.retTyp.FalscherTreiber Then Fehlermeldung(eFehlermelung.Falscher_TiCoTreiber, "")
        End If
    End Sub

    ''' <summary>
    ''' Unlike start and stop, this does not check initialization; any exception from creating the
    ''' object, setting the delay or AllesLesen is shown in a message box.
    ''' </summary>
    Public Sub SetADwinProcessDelay(ByVal ProcessNo As Integer, ByVal value As Integer)
        Try
            Dim TiCo As New ClassTiCo(clADwinTimer.ADwin)
            TiCo.ModulNr = FCompilerOptions.intModulAddress
            TiCo.Set_Delay_TiCo(ProcessNo, value)
            clADwinTimer.AllesLesen()
        Catch ex As Exception
            MsgBox(ex.Message.ToString())
        End Try
    End Sub

#End Region

#Region "-> Events"

    ''' <summary>
    ''' Runs when focus leaves the box. An invalid number sets e.Cancel, which keeps the focus in
    ''' the box; a valid one is sent for the active window's process number. The active MDI child is
    ''' expected to be an editor window.
    ''' </summary>
    Private Sub ToolStripTextBoxProcessDelay_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ToolStripTextBoxProcessDelay.Validating
        Dim EF As FEditorFenster
        Dim value As Integer
        ' Mono's Close validates every control; only the box losing the focus is checked, as on Windows.
        If Not ToolStripTextBoxProcessDelay.Focused Then Exit Sub
        ' ActiveMdiChild is not checked for Nothing before its DateiInfo is read.
        EF = ActiveMdiChild

        e.Cancel = Not IsProcessDelayValid(EF.DateiInfo.Processnumber, value)
        If Not e.Cancel Then
            SetADwinProcessDelay(EF.DateiInfo.Processnumber, value)
        End If
    End Sub

    ''' <summary>
    ''' Enter applies the value at once. An invalid value leaves the box yellow, and the text is
    ''' selected in both cases so it can be retyped.
    ''' </summary>
    Private Sub ToolStripTextBoxProcessDelay_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTextBoxProcessDelay.KeyDown
        Dim EF As FEditorFenster
        Dim value As Integer
        If e.KeyValue = Keys.Enter Then
            EF = ActiveMdiChild
            If Not IsProcessDelayValid(EF.DateiInfo.Processnumber, value) Then
                ToolStripTextBoxProcessDelay.BackColor = Color.Yellow
            Else
                SetADwinProcessDelay(EF.DateiInfo.Processnumber, value)
            End If
            ToolStripTextBoxProcessDelay.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Yellow marks the box while it has focus; Leave, LostFocus and EnabledChanged set it back.
    ''' </summary>
    Private Sub ToolStripTextBoxProcessDelay_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBoxProcessDelay.Enter
        ToolStripTextBoxProcessDelay.BackColor = Color.Yellow

    End Sub

    Private Sub ToolStripTextBoxProcessDelay_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBoxProcessDelay.Leave, ToolStripTextBoxProcessDelay.LostFocus
        ToolStripTextBoxProcessDelay.BackColor = System.Drawing.SystemColors.Window

    End Sub

    ''' <summary>
    ''' A disabled box gets the Control background and an enabled one the Window background,
    ''' matching standard input fields.
    ''' </summary>
    Private Sub ToolStripTextBoxProcessDelay_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBoxProcessDelay.EnabledChanged
        If ToolStripTextBoxProcessDelay.Enabled Then
            ToolStripTextBoxProcessDelay.BackColor = System.Drawing.SystemColors.Window
        Else
            ToolStripTextBoxProcessDelay.BackColor = System.Drawing.SystemColors.Control
        End If

    End Sub

    ''' <summary>
    ''' When this handler runs, it moves focus to the standard toolbar so the box itself never keeps
    ''' the input focus.
    ''' </summary>
    Private Sub ToolStripTextBoxDeviceNo_Enter(sender As Object, e As System.EventArgs)
        ToolStripStandard.Focus()
    End Sub

    ''' <summary>
    ''' The build and project menus are set up again after the About dialog closes.
    ''' </summary>
    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        FAboutBox.ShowDialog(oberstes_Fenster)
        BuildMenusEinstellen()
        ProjectMenusEinstellen()
    End Sub

    ''' <summary>
    ''' Resets toolbars, the status bar and their menu checks, and empties all dock panels. It then
    ''' docks the project pane at the top and the Par, process and register panes at the bottom.
    ''' FPar's panel is brought to the front last, so it shows above the other bottom panes.
    ''' </summary>
    Private Sub RestoreDefaultLayoutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RestoreDefaultLayoutToolStripMenuItem.Click
        ToolStripStandard.Visible = True
        MenuItemStandardToolbar.Checked = True
        StatusStrip.Visible = True
        MenuItemStatusBar.Checked = True
        MenuItemADtoolsToolbar.Checked = True
        MenuItemEditorToolbar.Checked = True
        classUcDockManager.PanelsLeeren()
        classUcDockManager.Docken(FProject, ClassUcDockManager.enuDockTyp.Oben)
        classUcDockManager.Docken(FPar, ClassUcDockManager.enuDockTyp.Unten)
        classUcDockManager.Docken(FProcess, ClassUcDockManager.enuDockTyp.Unten)
        classUcDockManager.Docken(FRegister, ClassUcDockManager.enuDockTyp.Unten)
        OutputFenster.StandardLayout_Setzen()
        FPar.PanMain.BringToFront()
    End Sub


#End Region

#Region "Print"
    ''' <summary>
    ''' Prints or previews the active editor through the separate PrintEditFenster, copying its
    ''' source, selection and outlining. Custom drawing in the lexer is switched off while printing
    ''' and switched back on in the Finally, even if printing throws.
    ''' </summary>
    Private Sub doPrint(ByVal Preview As Boolean)
        If ActiveMdiChild Is Nothing Then
            Exit Sub
        End If

        Dim FE As FEditorFenster = ActiveMdiChild

        Try
            CType(FE.SyntaxEdit.Lexer, SoldeVia.AlreVia.SoldeVia).BenutzeCustomDraw = False
            ' DoEvents processes pending window messages after the custom-draw switch and before
            ' the source is copied.
            System.Windows.Forms.Application.DoEvents()
            PrintEditFenster.SyntaxEdit.Source = FE.SyntaxEdit.Source
            PrintEditFenster.SyntaxEdit.Selection = FE.SyntaxEdit.Selection
            PrintEditFenster.SyntaxEdit.Outlining.Assign(FE.SyntaxEdit.Outlining)
            Dim ranges As New ArrayList()
            ' Outline ranges are copied separately so that regions collapsed on screen are also
            ' collapsed in the printout.
            CType(FE.SyntaxEdit.DisplayLines, ICollapsable).GetOutlineRanges(ranges)
            CType(PrintEditFenster.SyntaxEdit.DisplayLines, ICollapsable).SetOutlineRanges(ranges)
            SetzeDruckEinstellungen(PrintEditFenster, Path.Combine(FE.DateiInfo.Pfad, FE.DateiInfo.Dateiname))


            If Preview Then
                ' FormShowDeclarationEinstellen is switched off around the modal preview and back
                ' on afterwards; an exception inside the preview skips the restore.
                FormShowDeclarationEinstellen(False)
                PrintEditFenster.SyntaxEdit.Printing.PrintPreviewDialog.ShowIcon = False
                PrintEditFenster.SyntaxEdit.Printing.PrintPreviewDialog.WindowState = FormWindowState.Maximized
                PrintEditFenster.SyntaxEdit.Printing.ExecutePrintPreviewDialog()
                FormShowDeclarationEinstellen(True)
            Else
                PrintEditFenster.SyntaxEdit.Printing.Print()
            End If

        Finally
            CType(FE.SyntaxEdit.Lexer, SoldeVia.AlreVia.SoldeVia).BenutzeCustomDraw = True
        End Try
    End Sub
#End Region

End Class
