' Keeps the settings of one source file shown in an editor window (process number, delay, event
' source with its TiCo trigger values, loops, priority, version, optimisation) along with its
' name, path and type, and reads and writes them as a comment header in front of the source text.
' Datei_Laden recognises either an old header of lines starting with "*" or a newer one of lines
' starting with "'", passes each header line to the matching Scanne method, then loads the rest of
' the stream into the editor's SyntaxEdit and restores bookmarks and collapsed foldings.
' Datei_SpeichernAls writes the newer header through Einstellungen_Schreiben_ADbasic5Format and
' then the editor text, both in ISO-8859-1. Changing a setting through its property marks the file
' as changed via Geaendert, so loading ends by clearing that flag. The UTC write time stored on
' load and save lets Hat_sich_die_Quelldatei_geaendert detect edits made outside the editor.
Option Strict On
Imports System.IO
Imports QWhale.Editor
Imports QWhale.Syntax
Imports QWhale.Common

Public Class ClassDateiInfo
    ' Dateinamen und Pfad nur hier in ClassDateiInfo speichern
    Private _Dateiname As String = ""
    ''' <summary>
    ''' Public, so assigning _Pfad directly skips the Pfad setter and leaves the editor's Parser
    ''' path unchanged.
    ''' </summary>
    Public _Pfad As String = ""
    ''' <summary>
    ''' On load, .BAS and .INC come from the extension and LIB from the lib_file header key; the
    ''' type decides which header keys are written and which status bar items are shown.
    ''' </summary>
    Enum eDateityp
        BAS
        INC
        [LIB]
        Unbekannt
    End Enum
    Private pDateityp As eDateityp = eDateityp.BAS
    ''' <summary>
    ''' Stays Nothing with the parameterless constructor; Geaendert checks for that, but Pfad,
    ''' Dateiname, loading into the editor, saving, bookmarks, foldings and StatusBar_Aktualisieren
    ''' all dereference it.
    ''' </summary>
    Private EditorFenster As FEditorFenster
    ''' <summary>
    ''' A line equal to this string ends the scan of an old-format header in Datei_Laden.
    ''' </summary>
    Private Const HeaderString As String = "****************************************"
    ''' <summary>
    ''' Both are written with the format "000" into the first header line, giving "001.001" for the
    ''' values here.
    ''' </summary>
    Public Const HeaderVersion As Integer = 1
    Public Const HeaderKompatibilitaetsVersion As Integer = 1

    ' Wird als Modified in SynEdit verwendet
    Private pGeaendert As Boolean = False
    ' Sender, Neuer Dateityp
    Delegate Sub DateiTyp_hat_sich_GeaendertEventHandler(ByVal Sender As FEditorFenster, ByVal Dateityp As eDateityp)
    ''' <summary>
    ''' UTC last write time, captured when loading and after saving, so a save made by this class is
    ''' not reported as an outside change.
    ''' </summary>
    Private letzteSpeicherZeit As DateTime
    ''' <summary>
    ''' Returns True when the file's current UTC write time differs from the stored one in either
    ''' direction; an empty Pfad, a missing file or an I/O error all yield False.
    ''' </summary>
    Public Function Hat_sich_die_Quelldatei_geaendert() As Boolean
        Dim LastWrite As DateTime
        Dim Dateiname As String


        If Pfad = "" Then Return False

        Dateiname = DateiNameMitPfad()

        If ModulGlobal.FileExists(Dateiname) Then
            Try
                LastWrite = File.GetLastWriteTimeUtc(Dateiname)
                Return (Not (LastWrite = letzteSpeicherZeit))
            Catch ex As Exception
                Return False
            End Try
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Errors are swallowed and the previously stored time is kept.
    ''' </summary>
    Private Sub letzteSpeicherZeit_derDatei_ermitteln(ByVal Dateiname As String)
        Try
            letzteSpeicherZeit = File.GetLastWriteTimeUtc(Dateiname)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Raised only by the DateiTyp setter and only when the type really changes, with the editor
    ''' window as sender.
    ''' </summary>
    Public Event DateiTyp_hat_sich_Geaendert As DateiTyp_hat_sich_GeaendertEventHandler

    ''' <summary>
    ''' The getter combines the own flag with the editor's Modified flag. The setter compares
    ''' against that combined value: if only the editor is modified and True is assigned, nothing
    ''' happens; assigning False clears both flags and refreshes the tab text.
    ''' </summary>
    Public Property Geaendert As Boolean
        Get
            If Not EditorFenster Is Nothing Then
                Return pGeaendert Or EditorFenster.SyntaxEdit.Modified
            Else
                Return pGeaendert
            End If
        End Get
        Set(ByVal value As Boolean)
            If Geaendert <> value Then
                pGeaendert = value
                If Not EditorFenster Is Nothing Then
                    ' Only clearing is passed to the editor; setting True leaves Modified alone,
                    ' and the getter reports pGeaendert instead.
                    If Not value Then
                        EditorFenster.SyntaxEdit.Modified = False
                    End If
                    EditorFenster.ReitertextEintragen()
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nothing is ignored; any other value is mirrored to the editor's parser so it resolves with
    ''' the same path.
    ''' </summary>
    Public Property Pfad As String
        Get
            Return _Pfad
        End Get
        Set(ByVal value As String)
            If Not value Is Nothing Then
                _Pfad = value
                EditorFenster.Parser.Pfad = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Unlike Pfad there is no Nothing check; the value is mirrored to the parser's Filename.
    ''' </summary>
    Public Property Dateiname As String
        Get
            Return _Dateiname
        End Get
        Set(ByVal value As String)
            _Dateiname = value
            EditorFenster.Parser.Filename = value
        End Set
    End Property
    ''' <summary>
    ''' Raises DateiTyp_hat_sich_Geaendert only on an actual change; it does not touch Geaendert.
    ''' </summary>
    Public Property DateiTyp As eDateityp
        Get
            Return pDateityp
        End Get
        Set(ByVal value As eDateityp)
            If Not pDateityp = value Then
                pDateityp = value
                RaiseEvent DateiTyp_hat_sich_Geaendert(EditorFenster, value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The status bar is filled at once only when a window is passed.
    ''' </summary>
    Sub New(ByVal EditorFenster As FEditorFenster)
        If Not EditorFenster Is Nothing Then
            Me.EditorFenster = EditorFenster
            StatusBar_Aktualisieren()
        End If
    End Sub

    ''' <summary>
    ''' Leaves EditorFenster as Nothing, so only members that do not reach the editor can be used.
    ''' </summary>
    Public Sub New()

    End Sub

    ' In ADbasic4: 001...999. Ab 001, muss, wenn ATS2000+ benutzt wird
    Private pProcessnumber As Integer = 1
    Public Property Processnumber As Integer
        Get
            Return pProcessnumber
        End Get
        Set(ByVal value As Integer)
            If Not pProcessnumber = value Then
                pProcessnumber = value
                Geaendert = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' Old-format key: a header line matches only if it starts with exactly this text, including
    ''' the asterisk, tab and space.
    ''' </summary>
    Private ProcessnumberText As String = "*" + vbTab + " Prozeßnummer ="

    Private pDelay As Integer = 1000
    Public Property Delay As Integer
        Get
            Return pDelay
        End Get
        Set(ByVal value As Integer)
            ' Zero or negative values are ignored and the old delay is kept.
            If value > 0 Then
                If pDelay <> value Then
                    pDelay = value
                    Geaendert = True
                End If
            End If
        End Set
    End Property
    Private DelayText As String = "*" + vbTab + " Delay ="
    ' TImer, External, None, Master
    Enum eEventsource
        ''' <summary>
        ''' Fifo_Empty, Fastlink and manuell share the values 1, 2 and 3 with External, None and
        ''' Master; the property below stores the plain Integer.
        ''' </summary>
        Timer = 0
        External = 1
        None = 2
        Master = 3
        Fifo_Empty = External
        Fastlink = None
        manuell = Master
    End Enum
    Private pEventsource As Integer = 0
    Public Property Eventsource As Integer
        Get
            Return pEventsource
        End Get
        Set(ByVal value As Integer)
            ' Out-of-range values fall back to Timer, e.g. 5 or -1 becomes 0 before the change
            ' check.
            If value < 0 Or value > 3 Then
                value = 0
            End If
            If pEventsource <> value Then
                pEventsource = value
                Geaendert = True
            End If
        End Set
    End Property
    Private EventsourceText As String = "*" + vbTab + " Eventsource ="
    ' ----------------------------------------------------------------------------------------
    ' TiCo = Timer + Counter Bits
    ' ---------------------------
    Private pTiCoSource As Integer = &H100
    Public Property TiCoSource As Integer
        Get
            Return pTiCoSource
        End Get
        Set(ByVal value As Integer)
            If pTiCoSource <> value Then
                pTiCoSource = value
                Geaendert = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' Passed with TiCoSource to HexDezNachText when writing and to ParseHexDezZahl when reading
    ''' External_Address; the Text field is the "Source=" prefix inside an old-format eventsource
    ''' line.
    ''' </summary>
    Public TiCoSourceHex As Boolean = True
    Public TiCoSourceText As String = "Source"
    Private pTiCoMask As Integer = &H1
    Public Property TiCoMask As Integer
        Get
            Return pTiCoMask
        End Get
        Set(ByVal value As Integer)
            If pTiCoMask <> value Then
                pTiCoMask = value
                Geaendert = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same pairing as for the source: used with TiCoMask for External_Mask and as the "Mask="
    ''' prefix in the old format.
    ''' </summary>
    Public TiCoMaskHex As Boolean = True
    Public TiCoMaskText As String = "Mask"
    Private pTiCoValue As Integer = 0
    Public Property TiCoValue As Integer
        Get
            Return pTiCoValue
        End Get
        Set(ByVal value As Integer)
            If pTiCoValue <> value Then
                pTiCoValue = value
                Geaendert = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' Used with TiCoValue for External_Value and as the "Value=" prefix in the old format.
    ''' </summary>
    Public TiCoValueHex As Boolean = False
    Public TiCoValueText As String = "Value"
    ''' <summary>
    ''' The values combine as bits: less_or_equal is less or equal (1 or 2 = 3), greater_or_equal is
    ''' greater or equal (4 or 2 = 6). The new header stores the member name, the old format stores
    ''' the number.
    ''' </summary>
    Enum eTiCoOperation
        less = &H1
        less_or_equal = &H3
        equal = &H2
        greater = &H4
        greater_or_equal = &H6
        not_equal = &H8
    End Enum
    Private pTiCoOperation As eTiCoOperation = eTiCoOperation.less
    Public Property TiCoOperation As eTiCoOperation
        Get
            Return pTiCoOperation
        End Get
        Set(ByVal value As eTiCoOperation)
            If pTiCoOperation <> value Then
                pTiCoOperation = value
                Geaendert = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' Prefix "Option=" of the fifth tab-separated part of an old-format eventsource line.
    ''' </summary>
    Public TiCoOperationText As String = "Option"
    ' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' 0 bedeutet Endlosschleife
    ''' </summary>
    Private pNumberOfLoops As Integer = 0
    Public Property NumberOfLoops As Integer
        Get
            Return pNumberOfLoops
        End Get
        Set(ByVal value As Integer)
            If pNumberOfLoops <> value Then
                pNumberOfLoops = value
                Geaendert = True
            End If
        End Set
    End Property
    Private NumberOfLoopsText As String = "*" + vbTab + " Number of Loops ="
    ''' <summary>
    ''' True means high priority; the old format stores it as "0", the new one as "High".
    ''' </summary>
    Private pPrioritaetHi As Boolean = True
    Public Property PrioritaetHi As Boolean
        Get
            Return pPrioritaetHi
        End Get
        Set(ByVal value As Boolean)
            If pPrioritaetHi <> value Then
                pPrioritaetHi = value
                Geaendert = True
            End If
        End Set
    End Property
    Private PrioritaetHiText As String = "*" + vbTab + " Priorität ="
    Private pPrioritaetLowLevel As Integer = 1
    Public Property PrioritaetLowLevel As Integer
        Get
            Return pPrioritaetLowLevel
        End Get
        Set(ByVal value As Integer)
            If pPrioritaetLowLevel <> value Then
                pPrioritaetLowLevel = value
                Geaendert = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' Marker inside the old-format priority line that precedes the low-priority level.
    ''' </summary>
    Private PrioritaetLowLevelText As String = "Level "
    Private pVersion As Integer = 1
    Public Property Version As Integer
        Get
            Return pVersion
        End Get
        Set(ByVal value As Integer)
            If pVersion <> value Then
                pVersion = value
                Geaendert = True
            End If
        End Set
    End Property
    Private VersionText As String = "*" + vbTab + " Version ="
    Private pFaststop As Boolean = False
    Public Property Faststop As Boolean
        Get
            Return pFaststop
        End Get
        Set(ByVal value As Boolean)
            If pFaststop <> value Then
                pFaststop = value
                Geaendert = True
            End If
        End Set
    End Property
    Private FaststopText As String = "*" + vbTab + " FastStop ="
    ''' <summary>
    ''' Filled only from an old-format header; the new header writes GetIDEVersion instead.
    ''' </summary>
    Public IDEVersion As String = ""
    Private ADBasicVersionText As String = "*" + vbTab + " AdbasicVersion ="
    ''' <summary>
    ''' Kept as text and read only from an old-format header.
    ''' </summary>
    Public ATSRAM As String = "0"
    Private ATSRAMText As String = "*" + vbTab + " ATSRAM ="
    Private pOptimize As Boolean = True
    Public Property Optimize As Boolean
        Get
            Return pOptimize
        End Get
        Set(ByVal value As Boolean)
            If pOptimize <> value Then
                pOptimize = value
                Geaendert = True
            End If
        End Set
    End Property
    Private pOpt_Level As Integer = 1
    Public Property Opt_Level As Integer
        Get
            Return pOpt_Level
        End Get
        Set(ByVal value As Integer)
            ' Level darf anscheinend nur zwischen 0 und 2 liegen
            If value < 0 Or value > 2 Then
                ' E.g. 3 or -1 becomes 1 before the change check.
                value = 1
            End If
            If pOpt_Level <> value Then
                pOpt_Level = value
                Geaendert = True
            End If
        End Set
    End Property
    Private Opt_LevelText As String = "*" + vbTab + " OPT_LEVEL ="
    Private pSaveCompil As Boolean = False
    Public Property SaveCompil As Boolean
        Get
            Return pSaveCompil
        End Get
        Set(ByVal value As Boolean)
            If pSaveCompil <> value Then
                pSaveCompil = value
                Geaendert = True
            End If
        End Set
    End Property
    Private SaveCompilText As String = "*" + vbTab + " SAVECOMPIL ="
    ''' <summary>
    ''' Matches only if Text is at position 0, then returns the trimmed rest, e.g. "*&lt;Tab&gt;
    ''' Delay = 500" with DelayText gives "500".
    ''' </summary>
    Private Function ScanADb4(ByVal Zeile As String, ByVal Text As String, ByRef Wert As String) As Boolean
        Dim IdxText As Integer

        IdxText = Zeile.IndexOf(Text)

        If IdxText = 0 Then
            Zeile = Zeile.Remove(0, Text.Length)
            Wert = Zeile.Trim()
            Return True
        End If

        Return False
    End Function
    ''' <summary>
    ''' Wert is changed only when the text parses as an Integer; a parse error reports no match.
    ''' </summary>
    Private Function ScanADb4(ByVal Zeile As String, ByVal Text As String, ByRef Wert As Integer) As Boolean
        Dim StrWert As String = ""

        If ScanADb4(Zeile, Text, StrWert) Then
            Try
                Wert = Integer.Parse(StrWert.Trim())
                Return True
            Catch ex As Exception
                Return False
            End Try
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' After the key, the value is either one number or five tab-separated parts: event source,
    ''' "Source=", "Mask=", "Value=" and "Option=". Each sub-part is applied only if it starts with
    ''' its prefix, parsed as a decimal integer; the operation is taken as the enum's number.
    ''' </summary>
    Private Function ScanADb4EventSource(ByVal Zeile As String, ByVal Text As String, ByRef Wert As Integer) As Boolean
        Dim StrWert As String = ""
        Dim Teile() As String
        Dim StrEnum As String

        If ScanADb4(Zeile, Text, StrWert) Then
            Try
                Teile = StrWert.Split(CChar(vbTab))


                If Teile.GetLength(0) = 5 Then
                    Wert = Integer.Parse(Teile(0))
                    If Teile(1).IndexOf(TiCoSourceText + "=") = 0 Then
                        ' Tico Source
                        TiCoSource = Integer.Parse(Teile(1).Remove(0, (TiCoSourceText + "=").Length))
                    End If
                    If Teile(2).IndexOf(TiCoMaskText + "=") = 0 Then
                        ' Tico Mask
                        TiCoMask = Integer.Parse(Teile(2).Remove(0, (TiCoMaskText + "=").Length))
                    End If
                    If Teile(3).IndexOf(TiCoValueText + "=") = 0 Then
                        ' Tico Value
                        TiCoValue = Integer.Parse(Teile(3).Remove(0, (TiCoValueText + "=").Length))
                    End If
                    If Teile(4).IndexOf(TiCoOperationText + "=") = 0 Then
                        ' Tico Option
                        StrEnum = Teile(4).Remove(0, (TiCoOperationText + "=").Length)
                        TiCoOperation = CType(Integer.Parse(StrEnum), eTiCoOperation)
                    End If
                End If
                Wert = Integer.Parse(StrWert.Trim())
                Return True
            Catch ex As Exception
                Return False
            End Try
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Exactly "1" yields True; any other text yields False but still counts as a match, so no
    ''' later key is tried.
    ''' </summary>
    Private Function ScanADb4(ByVal Zeile As String, ByVal Text As String, ByRef Wert As Boolean) As Boolean
        Dim StrWert As String = ""

        If ScanADb4(Zeile, Text, StrWert) Then
            Try
                Wert = (StrWert.Trim() = "1")
                Return True
            Catch ex As Exception
                Return False
            End Try
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' E.g. "1&lt;Tab&gt;Level 3" after the key: "Level " is found at 2, the first 2 + 6 characters
    ''' are removed, and level 3 is stored with low priority. Without "Level ", only "0" means high.
    ''' </summary>
    Private Function ScanPrioADb4(ByVal Zeile As String) As Boolean
        Dim StrWert As String = ""
        Dim Idx As Integer

        If ScanADb4(Zeile, PrioritaetHiText, StrWert) Then
            Try
                Idx = StrWert.IndexOf(PrioritaetLowLevelText)
                If Idx >= 0 Then
                    StrWert = StrWert.Remove(0, PrioritaetLowLevelText.Length + Idx)
                    PrioritaetLowLevel = Integer.Parse(StrWert.Trim())
                    PrioritaetHi = False
                Else
                    PrioritaetHi = (StrWert.Trim() = "0")
                End If

                Return True
            Catch ex As Exception
                Return False
            End Try
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Mirror of the scanners: key, one space, value, with Booleans as "1" or "0".
    ''' </summary>
    Private Sub SchreibeADb4(ByVal SR As StreamWriter, ByVal Text As String, ByRef Wert As Integer)
        SR.WriteLine(Text + " " + Wert.ToString)

    End Sub
    Private Sub SchreibeADb4(ByVal SR As StreamWriter, ByVal Text As String, ByRef Wert As String)
        SR.WriteLine(Text + " " + Wert)
    End Sub
    Private Sub SchreibeADb4(ByVal SR As StreamWriter, ByVal Text As String, ByRef Wert As Boolean)
        SR.WriteLine(Text + " " + IIf(Wert, "1", "0").ToString)
    End Sub
    ''' <summary>
    ''' Pair of ScanPrioADb4: high is written as "0", low as "1", a tab, "Level " and the level.
    ''' </summary>
    Private Sub SchreibePrioADb4(ByVal SR As StreamWriter)
        If PrioritaetHi Then
            SR.WriteLine(PrioritaetHiText + " 0")
        Else
            SR.WriteLine(PrioritaetHiText + " 1" + vbTab + PrioritaetLowLevelText + PrioritaetLowLevel.ToString)
        End If
    End Sub
    ''' <summary>
    ''' The first key that matches wins, in this order. Properties passed ByRef are written back
    ''' through their setters after each call, so range checks and change marking apply. Unknown
    ''' lines and errors are ignored.
    ''' </summary>
    Public Sub ScanneEinstellungen_ADbasic4Format(ByVal Zeile As String)
        Try
            If ScanADb4(Zeile, ProcessnumberText, Processnumber) Then

            ElseIf ScanADb4(Zeile, DelayText, Delay) Then

            ElseIf ScanADb4EventSource(Zeile, EventsourceText, Eventsource) Then

            ElseIf ScanADb4(Zeile, NumberOfLoopsText, NumberOfLoops) Then

            ElseIf ScanPrioADb4(Zeile) Then

            ElseIf ScanADb4(Zeile, VersionText, Version) Then

            ElseIf ScanADb4(Zeile, FaststopText, Faststop) Then

            ElseIf ScanADb4(Zeile, ADBasicVersionText, IDEVersion) Then

            ElseIf ScanADb4(Zeile, ATSRAMText, ATSRAM) Then

            ElseIf ScanADb4(Zeile, Opt_LevelText, Opt_Level) Then
                ' The old format has no separate optimise switch, so level 0 turns optimisation
                ' off.
                Optimize = (Opt_Level > 0)

            ElseIf ScanADb4(Zeile, SaveCompilText, SaveCompil) Then

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Three dotted parts, Major.Minor.Build, without Revision.
    ''' </summary>
    Public Function GetIDEVersion() As String
        Dim Version As System.Version = My.Application.Info.Version

        Return Version.Major.ToString() + "." + Version.Minor.ToString() + "." + Version.Build.ToString()
    End Function
    ''' <summary>
    ''' Line numbers are used exactly as Markierungen_Schreiben wrote them from BookMark.Line;
    ''' numbers at or beyond the line count are skipped, so this must run after the text is loaded.
    ''' </summary>
    Public Sub Setze_Bookmarks(ByVal Bookmarks As List(Of Integer))
        For Each Zeile As Integer In Bookmarks
            If Zeile < EditorFenster.SyntaxEdit.Source.Lines.Count Then
                EditorFenster.SyntaxEdit.Source.BookMarks.Add(New BookMark(Zeile, 0, Integer.MaxValue))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Stored numbers are 1-based because Folding_Schreiben adds 1, so each is compared with
    ''' StartPoint.Y as Zeile - 1; e.g. 12 collapses the range starting at row 11.
    ''' </summary>
    Public Sub Setze_Foldings(ByVal Foldings As List(Of Integer))
        Dim Foldings_Speicher As New ArrayList

        ' Alle Foldings holen
        DirectCast(EditorFenster.SyntaxEdit.Outlining, QWhale.Editor.ICollapsable).GetOutlineRanges(Foldings_Speicher)
        If Foldings.Count = 0 Then
            Exit Sub
        End If

        For Each Zeile As Integer In Foldings
            ' The early exit on a larger start row relies on the ranges coming back ordered by
            ' start row.
            For Each Fold As OutlineRange In Foldings_Speicher
                If Fold.StartPoint.Y = Zeile - 1 Then
                    Fold.Visible = False
                    Exit For
                ElseIf Fold.StartPoint.Y > Zeile - 1 Then
                    Exit For
                End If
            Next
        Next



    End Sub
    ' Rückgabe: False, wenn keine weiteren Infos vorhanden sind
    Public Function ScanneEinstellungen_ADbasic5Format(ByVal Zeile As String, ByVal Bookmarks As List(Of Integer), ByVal Foldings As List(Of Integer)) As Boolean
        ' A line counts only if it starts with "'" and splits at "=" into exactly two parts, e.g.
        ' "' process_number = 3" gives "process_number" and "3"; a value that itself contains "="
        ' is skipped. Key and value are lowercased and trimmed.
        Dim Teile() As String
        Dim StrEventsource As String ' Wird nur als Zwischenspeicher benutzt.
        Dim TmpBookmarks(), Bookmark, TmpFoldings(), Folding As String

        Try

            If Zeile.Length < 1 Then Return False
            If Not (Zeile(0) = "'") Then Return False
            Zeile = Zeile.Remove(0, 1)
            Teile = Zeile.Split(CChar("="))

            If Not Teile.GetLength(0) = 2 Then Return False

            Teile(0) = Teile(0).ToLower.Trim()
            Teile(1) = Teile(1).ToLower.Trim()

            ' Both "extern_" and "external_" spellings are accepted for the trigger keys.
            Select Case Teile(0)
                Case "lib_file"
                    If Teile(1) = "yes" Then
                        ' Hier nichts Aendern, kommt von
                        ' GetDateityp
                        DateiTyp = eDateityp.LIB
                        Exit Function
                    Else
                        Exit Select
                    End If
                Case "process_number"
                    Processnumber = Integer.Parse(Teile(1))
                    Exit Function
                Case "initial_processdelay"
                    Delay = Integer.Parse(Teile(1))
                    Exit Function
                Case "eventsource"
                    ' Accepts "extern" and "external". The eEventsource values must match the
                    ' writer, the status bar and the range of the Eventsource setter.
                    StrEventsource = Teile(1)
                    Select Case StrEventsource
                        Case "timer"
                            Eventsource = eEventsource.Timer
                            Exit Function
                        Case "extern", "external"
                            Eventsource = eEventsource.External
                            Exit Function
                        Case "none"
                            Eventsource = eEventsource.None
                            Exit Function
                        Case "master"
                            Eventsource = eEventsource.Master
                            Exit Function
                        Case Else
                            Exit Select
                    End Select
                Case "extern_address", "external_address"
                    TiCoSource = ParseHexDezZahl(Teile(1), TiCoSourceHex)
                    Exit Function
                Case "extern_mask", "external_mask"
                    TiCoMask = ParseHexDezZahl(Teile(1), TiCoMaskHex)
                    Exit Function
                Case "extern_value", "external_value"
                    TiCoValue = ParseHexDezZahl(Teile(1), TiCoValueHex)
                    Exit Function
                Case "extern_operation", "external_operation"
                    ' Enum.Parse is case-sensitive here; the lowercased value still matches
                    ' because the member names are lowercase and the writer stores them with
                    ' ToString.
                    TiCoOperation = CType([Enum].Parse(GetType(eTiCoOperation), Teile(1)), eTiCoOperation)
                    Exit Function
                Case "number_of_loops"
                    NumberOfLoops = Integer.Parse(Teile(1))
                    Exit Function
                Case "control_long_delays_for_stop"
                    Faststop = (Teile(1) = "yes")
                    Exit Function
                Case "priority"
                    PrioritaetHi = (Teile(1) = "high")
                    Exit Function
                Case "priority_low_level"
                    PrioritaetLowLevel = Integer.Parse(Teile(1))
                    Exit Function
                Case "version"
                    Version = Integer.Parse(Teile(1))
                    Exit Function
                Case "optimize"
                    Optimize = (Teile(1) = "yes")
                    Exit Function
                Case "optimize_level"
                    Opt_Level = Integer.Parse(Teile(1))
                    Exit Function
                ' Every Bookmarks or Foldings line appends to the list, so chunks split by the
                ' writers are joined again; a bad number ends that line through the catch.
                Case "bookmarks"
                    TmpBookmarks = Teile(1).Split(CChar(","))
                    For Each Bookmark In TmpBookmarks
                        Bookmarks.Add(Integer.Parse(Bookmark))
                    Next
                    Exit Function
                Case "foldings"
                    TmpFoldings = Teile(1).Split(CChar(","))
                    For Each Folding In TmpFoldings
                        Foldings.Add(Integer.Parse(Folding))
                    Next
                    Exit Function
            End Select
            Exit Function

        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Writes e.g. "' Process_Number" padded to 30 characters, then " = 3".
    ''' </summary>
    Private Sub Schreibe_Einstellung(ByVal Sr As StreamWriter, ByVal Einstellung As String, ByVal Wert As String)
        Sr.WriteLine("' " + Einstellung.PadRight(30) + " = " + Wert)
    End Sub
    ''' <summary>
    ''' Once the collected text is longer than 200 characters it is written and restarted, so long
    ''' lists span several Bookmarks lines.
    ''' </summary>
    Private Sub Markierungen_Schreiben(ByVal SR As StreamWriter)
        ' Sammelt die Einstellungen und wird dann geschrieben
        Dim BookMarks As String = ""
        For Each BookMark As QWhale.Editor.BookMark In EditorFenster.SyntaxEdit.Source.BookMarks
            If Not BookMarks = "" Then BookMarks += ","
            BookMarks += BookMark.Line.ToString()
            If BookMarks.Length > 200 Then
                Schreibe_Einstellung(SR, "Bookmarks", BookMarks)
                BookMarks = ""
            End If
        Next
        If Not BookMarks = "" Then
            Schreibe_Einstellung(SR, "Bookmarks", BookMarks)
        End If
        ' Damit auch Listen ueber 200 Zeichen funktionieren
    End Sub
    ''' <summary>
    ''' Collects the 1-based start rows of collapsed ranges (Visible False), using the same
    ''' 200-character chunking as the bookmarks.
    ''' </summary>
    Private Sub Folding_Schreiben(ByVal SR As StreamWriter)
        Dim Foldings As String = ""
        Dim Foldings_Speicher As New ArrayList

        ' Alle Foldings holen
        DirectCast(EditorFenster.SyntaxEdit.Outlining, QWhale.Editor.ICollapsable).GetOutlineRanges(Foldings_Speicher)
        For Each Fold As OutlineRange In Foldings_Speicher
            If Not Fold.Visible Then
                If Not Foldings = "" Then Foldings += ","
                Foldings &= CStr(Fold.StartPoint.Y + 1)
                If Foldings.Length > 200 Then
                    Schreibe_Einstellung(SR, "Foldings", Foldings)
                    Foldings = ""
                End If
            End If
        Next

        If Not Foldings = "" Then
            Schreibe_Einstellung(SR, "Foldings", Foldings)
        End If
    End Sub
    ''' <summary>
    ''' The DateiTyp parameter shadows the property, so the keys follow the type being saved as. INC
    ''' files get only the first line, marks, foldings and end marker; LIB files get the optimise
    ''' keys and Lib_File; other types get the full set.
    ''' </summary>
    Public Sub Einstellungen_Schreiben_ADbasic5Format(ByVal SR As StreamWriter, ByVal DateiTyp As eDateityp)
        Dim StrEventsource As String

        SR.WriteLine("'<TiCoBasic Header, Headerversion " + HeaderVersion.ToString("000") + "." + HeaderKompatibilitaetsVersion.ToString("000") + ">")
        Try
            Select Case DateiTyp
                Case eDateityp.INC

                    Exit Sub

                Case eDateityp.LIB

                    If Optimize Then
                        Schreibe_Einstellung(SR, "Optimize", "Yes")
                        Schreibe_Einstellung(SR, "Optimize_Level", Opt_Level.ToString())
                    Else
                        Schreibe_Einstellung(SR, "Optimize", "No")
                    End If

                    Schreibe_Einstellung(SR, "Lib_File", "Yes")

                Case Else
                    Schreibe_Einstellung(SR, "Process_Number", Processnumber.ToString())
                    Schreibe_Einstellung(SR, "Initial_Processdelay", Delay.ToString())
                    ' Fallback text; the Eventsource setter already keeps the value in 0 to 3.
                    StrEventsource = "Timer"
                    Select Case Eventsource
                        Case eEventsource.Timer
                            StrEventsource = "Timer"
                        Case eEventsource.External
                            StrEventsource = "External"
                        Case eEventsource.None
                            StrEventsource = "None"
                        Case eEventsource.Master
                            StrEventsource = "Master"
                    End Select
                    Schreibe_Einstellung(SR, "Eventsource", StrEventsource)
                    ' Trigger values are written only for External, since the reader needs them
                    ' only in that case.
                    If StrEventsource = "External" Then
                        Schreibe_Einstellung(SR, "External_Address", HexDezNachText(TiCoSource, TiCoSourceHex))
                        Schreibe_Einstellung(SR, "External_Mask", HexDezNachText(TiCoMask, TiCoMaskHex))
                        Schreibe_Einstellung(SR, "External_Value", HexDezNachText(TiCoValue, TiCoValueHex))
                        Schreibe_Einstellung(SR, "External_Operation", TiCoOperation.ToString)
                    End If
                    If PrioritaetHi Then
                        Schreibe_Einstellung(SR, "Priority", "High")
                    Else
                        Schreibe_Einstellung(SR, "Priority", "Low")
                        Schreibe_Einstellung(SR, "Priority_Low_Level", PrioritaetLowLevel.ToString())
                    End If
                    Schreibe_Einstellung(SR, "Version", Version.ToString())

                    Schreibe_Einstellung(SR, "TiCoBasic_Version", GetIDEVersion)


                    If Optimize Then
                        Schreibe_Einstellung(SR, "Optimize", "Yes")
                        Schreibe_Einstellung(SR, "Optimize_Level", Opt_Level.ToString())
                    Else
                        Schreibe_Einstellung(SR, "Optimize", "No")
                    End If
                    Try
                        ' Machine and user name; failing to read them only drops this line.
                        Schreibe_Einstellung(SR, "Info_Last_Save", My.Computer.Name + "  " + My.User.Name)
                    Catch ex As Exception
                    End Try
                    Exit Sub
            End Select

        Finally
            ' Runs after Exit Sub as well. The end marker must come last because Datei_Laden stops
            ' its header scan there.
            Markierungen_Schreiben(SR)
            Folding_Schreiben(SR)
            SR.WriteLine("'<Header End>")

        End Try

    End Sub
    Public Sub Datei_Laden(ByVal Dateiname As String, ByVal NurHeader As Boolean)
        Dim SR As StreamReader
        Dim Zeile_vergangen, PosAnfang As Long
        Dim Zeile As String
        Dim Bookmarks As List(Of Integer)
        Dim Erw As String
        Dim Foldings As List(Of Integer)
        Dim TmpHeaderString As String
        Dim IstneuerHeader As Boolean
        Dim IdxText As Integer
        Dim StrVersion As String
        Dim Teile() As String


        ' Recorded before reading so the stored time matches the file being loaded.
        letzteSpeicherZeit_derDatei_ermitteln(Dateiname)

        SR = New StreamReader(Dateiname, System.Text.Encoding.GetEncoding("iso8859-1"))

        ' Only .BAS and .INC set the type; with any other extension the current type stays unless
        ' the header sets lib_file.
        Erw = Path.GetExtension(Dateiname).ToUpper()
        If Erw = ".BAS" Then
            DateiTyp = eDateityp.BAS
        ElseIf Erw = ".INC" Then
            DateiTyp = eDateityp.INC
        End If

        Foldings = New List(Of Integer)
        Try
            PosAnfang = SR.BaseStream.Position
            ' Header identifizieren
            If SR.Peek = Asc("*"c) Then
                ' Alte ADbasic4 Header
                Zeile = SR.ReadLine()
                ' The first "*" line is consumed without scanning; further lines are scanned while
                ' the next character is "*", until HeaderString or end of file, so the header does
                ' not reach the editor.
                While SR.Peek = Asc("*"c)
                    Zeile = SR.ReadLine()
                    ScanneEinstellungen_ADbasic4Format(Zeile)
                    If Zeile = HeaderString Then Exit While
                    If SR.EndOfStream Then
                        Exit While
                    End If
                End While
                If Not NurHeader Then EditorFenster.SyntaxEdit.LoadStream(SR)
            ElseIf SR.Peek = Asc("'"c) Then
                Bookmarks = New List(Of Integer)
                ' Lowercasing lets the keys and the end marker be compared in lower case.
                Zeile = SR.ReadLine().ToLower()
                IstneuerHeader = True
                TmpHeaderString = "<TiCoBasic Header, Headerversion".ToLower()
                IdxText = Zeile.ToLower.IndexOf(TmpHeaderString.ToLower)
                ' The marker follows the leading quote, so a real header is found at a position
                ' greater than 0.
                If IdxText > 0 Then
                    StrVersion = Zeile.Substring(IdxText + TmpHeaderString.Length)
                    StrVersion = StrVersion.Replace(">", "").Trim()
                    Teile = StrVersion.Split(CChar("."))
                    If Teile.GetLength(0) = 2 AndAlso Integer.Parse(Teile(0)) <> HeaderVersion Then
                    End If
                    While SR.Peek = Asc("'"c)

                        Zeile = SR.ReadLine().ToLower()
                        ScanneEinstellungen_ADbasic5Format(Zeile, Bookmarks, Foldings)
                        If Zeile = "'<Header End>".ToLower() Then Exit While
                        If SR.EndOfStream Then
                            Exit While
                        End If
                    End While
                Else
                    ' The first line is an ordinary comment, so the file is reopened to keep that
                    ' line in the editor text.
                    SR.Close()
                    SR = New StreamReader(Dateiname, System.Text.Encoding.GetEncoding("iso8859-1"))
                End If
                If Not NurHeader Then
                    EditorFenster.SyntaxEdit.LoadStream(SR)
                    ' Bookmarks need the loaded lines; foldings follow in Finally, also after
                    ' loading.
                    Setze_Bookmarks(Bookmarks)
                End If

            Else ' Kein bekannter Header davor.
                If Not NurHeader Then EditorFenster.SyntaxEdit.LoadStream(SR)
            End If
        Finally

            ' Geaendert is cleared last because the setters called while parsing the header marked
            ' the file as changed.
            SR.Close()
            SR.Dispose()

            If Not NurHeader Then
                If Foldings.Count > 0 Then Setze_Foldings(Foldings)
            End If
            Geaendert = False
        End Try
    End Sub

    ''' <summary>
    ''' Eine Datei mit neuem Dateinamen und neuem Dateityp speichern
    ''' </summary>
    Public Sub Datei_SpeichernAls(ByVal Dateiname As String, ByVal DateiTyp As eDateityp, Optional ByVal Modified_zuruecksetzen As Boolean = True)
        Dim FS As StreamWriter
        Dim Bakdatei As String

        ' Wenn Dateiname existiert und die alte Datei gesichert werden soll, dann wird die alte datei kopiert auf .bak
        If ModulGlobal.FileExists(Dateiname) Then
            ' File.Delete does not throw for a missing file, so the backup is replaced by a copy
            ' of the previous content before it is overwritten.
            If FSettings.CreateBAKFiles Then
                Bakdatei = System.IO.Path.ChangeExtension(Dateiname, ".BAK")
                File.Delete(Bakdatei)
                File.Copy(Dateiname, Bakdatei)
            End If
        End If

        ' False overwrites the file; the encoding matches the one used when loading.
        FS = New StreamWriter(Dateiname, False, System.Text.Encoding.GetEncoding("iso8859-1"))
        Try
            Einstellungen_Schreiben_ADbasic5Format(FS, DateiTyp)
            EditorFenster.SyntaxEdit.SaveStream(FS)
            If Modified_zuruecksetzen Then
                EditorFenster.DateiInfo.Geaendert = False
            End If
        Finally
            FS.Close()
        End Try
        ' The type is updated only after writing, raising the event if it changed, and the new
        ' write time is stored so Hat_sich_die_Quelldatei_geaendert does not report this save.
        Me.DateiTyp = DateiTyp
        letzteSpeicherZeit_derDatei_ermitteln(Dateiname)
    End Sub

    Public Sub StatusBar_Aktualisieren()
        With EditorFenster
            ' Every item is made visible first, undoing what the LIB case hid before.
            For Each Eintrag As ToolStripItem In EditorFenster.StatusStrip.Items
                Eintrag.Visible = True
            Next
            ' Unbekannt has no case, so all items stay visible and the strip keeps its previous
            ' visibility.
            Select Case DateiTyp
                Case ClassDateiInfo.eDateityp.BAS
                    ' In DateiAnzeigen, da die Events noch nicht verknuepft sind
                    Select Case Eventsource
                        Case eEventsource.Timer
                            .TSLEvent.Text = "Timer"
                        Case eEventsource.External
                            .TSLEvent.Text = "External"
                        Case eEventsource.None
                            .TSLEvent.Text = "None"
                        Case eEventsource.Master
                            .TSLEvent.Text = "Master"
                    End Select
                    .TSLInitialDelay.Text = Delay.ToString()
                    .TSLProcess.Text = Processnumber.ToString()
                    .TSLPrioritaet.Text = IIf(PrioritaetHi, "High", "Low").ToString()
                    If Optimize Then
                        .TSLOptimize.Text = Opt_Level.ToString()
                    Else
                        .TSLOptimize.Text = "Off"
                    End If
                    .StatusStrip.Visible = True
                Case ClassDateiInfo.eDateityp.INC
                    .StatusStrip.Visible = False
                Case ClassDateiInfo.eDateityp.LIB
                    For Each Eintrag As ToolStripItem In EditorFenster.StatusStrip.Items
                        Eintrag.Visible = False
                    Next
                    .TSLOptimize.Visible = True
                    .TSSLOptimize.Visible = True
                    If Optimize Then
                        .TSLOptimize.Text = Opt_Level.ToString()
                    Else
                        .TSLOptimize.Text = "Off"
                    End If
                    .StatusStrip.Visible = True

            End Select
        End With
    End Sub

    ''' <summary>
    ''' Joins path and name with the platform separator, e.g. Pfad "proj" and Dateiname "a.bas" give
    ''' "proj\a.bas" on Windows; an empty Pfad returns the name alone.
    ''' </summary>
    Public Function DateiNameMitPfad() As String
        Dim VollerName As String = ""

        If Me.Pfad <> "" Then
            VollerName = Me.Pfad + Path.DirectorySeparatorChar
        End If

        VollerName += Dateiname

        Return VollerName
    End Function
End Class
