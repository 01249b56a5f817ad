' Stand-in for the TiCo compiler program that the IDE starts (FCompiler.vb: TiCoBasic_Comiler_aufrufen, _Projekt,
' _Projektscan, Version_Auslesen). It takes FCompiler's options, on the command line or in a /MAKE file, reads each
' /PROCESS source and writes what the IDE reads back:
'   <out>.ERR, one "Error: <text> line: <source line> file: <file> line no.: <n>" per block opened and never closed
'   or closed without being opened (If/EndIf, Sub/EndSub, Function/EndFunction, For/Next, Do/Until,
'   SelectCase/EndSelect, Lib_Sub/Lib_EndSub, Lib_Function/Lib_EndFunction), else <out>.WRN;
'   with no errors the program <out>.TI1 (<out>.TL1 with /L): per process one block of Int32 words, little-endian:
'   process number, priority (0 high, 1 low), delay, n, 5 words of the file name (20 bytes, space-padded), then
'   n code words, one per character of the source after its header;
'   for a scan (/OP) no program but <source>.POR per process, listing the Par_n/FPar_n the source uses.
' /VER prints the version. Without /OPT1 (Make Bin, Make Lib) it refuses: its own licence check is never met.
Module TiCoCompiler

    Private Class Prozess
        Public Datei As String
        Public Nummer As Integer
        Public Prioritaet As Integer = 1
        Public Delay As Integer = 1000
    End Class

    Private Const Version As String = "1.00"
    Private ReadOnly Latin1 As Encoding = Encoding.GetEncoding("iso-8859-1")
    Private Deutsch As Boolean = False

    Function Main(ByVal Args() As String) As Integer
        Dim Worte As New List(Of String)
        For Each A As String In Args
            If A.ToUpper().StartsWith("/MAKE") Then
                For Each Zeile As String In File.ReadAllLines(A.Substring(5), Latin1)
                    Worte.AddRange(Zerlegen(Zeile))
                Next
            Else
                Worte.Add(A)
            End If
        Next

        Dim Bibliothek As Boolean = False, Scan As Boolean = False, Lizenz As Boolean = False
        Dim Aus As String = Nothing
        Dim Prozesse As New List(Of Prozess)
        Dim i As Integer = 0
        While i < Worte.Count
            Dim W As String = Worte(i)
            Dim P As Prozess = If(Prozesse.Count > 0, Prozesse(Prozesse.Count - 1), Nothing)
            Dim O As String = W.ToUpper()
            If O = "/VER" Then
                Console.WriteLine(Version)
                Return 0
            ElseIf O = "/L" Then
                Bibliothek = True
            ElseIf O = "/OP" Then
                Scan = True
            ElseIf O = "/OPT1" Then
                Lizenz = True
            ElseIf O = "/LG" Then
                Deutsch = True
            ElseIf O.StartsWith("/A") Then
                Aus = W.Substring(2)
            ElseIf O = "/PROCESS" AndAlso i + 1 < Worte.Count Then
                i += 1
                Prozesse.Add(New Prozess With {.Datei = Worte(i)})
            ElseIf P IsNot Nothing AndAlso O.StartsWith("/PN") Then
                P.Nummer = CInt(W.Substring(3))
            ElseIf P IsNot Nothing AndAlso O = "/PH" Then
                P.Prioritaet = 0
            ElseIf P IsNot Nothing AndAlso O = "/PL" Then
                P.Prioritaet = 1
            ElseIf P IsNot Nothing AndAlso O.StartsWith("/PD") Then
                P.Delay = CInt(W.Substring(3))
            End If
            ' /M, /LE, /P1, /SGII, /SPII, /EO, the event options, /O0-2 and /Vn change nothing here.
            i += 1
        End While
        If Prozesse.Count = 0 Then
            Console.WriteLine(If(Deutsch, "Keine Datei angegeben", "No file given"))
            Return 1
        End If
        ' Without /A the results go beside the first source; a project scan's /A"\Scan" names no folder, so no .ERR/.WRN.
        If Aus Is Nothing Then Aus = Ohne_Endung(Prozesse(0).Datei)
        If Aus.StartsWith("\") Then Aus = Nothing

        Console.WriteLine("0 %")
        Dim Fehler As New List(Of String)
        If Not Lizenz Then
            Fehler.Add(If(Deutsch, "Fehler: Keine Lizenz für Make Bin File / Make Lib File Datei: ", "Error: No licence for Make Bin File / Make Lib File file: ") & Prozesse(0).Datei)
        Else
            Dim Programm As New List(Of Integer)
            For n As Integer = 0 To Prozesse.Count - 1
                Dim P As Prozess = Prozesse(n)
                Console.WriteLine(If(Deutsch, "Übersetze ", "Compiling ") & P.Datei)
                Dim Quelle As List(Of String) = Quelltext(P.Datei)
                Pruefen(Quelle, P.Datei, Fehler)
                If Scan Then File.WriteAllLines(Ohne_Endung(P.Datei) & ".POR", Parameter(Quelle), Latin1)
                Dim Code As String = String.Join(vbCrLf, Quelle)
                Programm.AddRange(New Integer() {P.Nummer, P.Prioritaet, P.Delay, Code.Length})
                Dim Name As String = IO.Path.GetFileName(P.Datei.Replace("\", "/")).PadRight(20).Substring(0, 20)
                For k As Integer = 0 To 19 Step 4
                    Programm.Add(BitConverter.ToInt32(Latin1.GetBytes(Name.Substring(k, 4)), 0))
                Next
                For Each C As Char In Code
                    Programm.Add(AscW(C))
                Next
                Console.WriteLine(((n + 1) * 100 \ Prozesse.Count).ToString() & " %")
            Next
            If Fehler.Count = 0 AndAlso Not Scan AndAlso Aus IsNot Nothing Then
                Using Bw As New BinaryWriter(File.Create(Aus & If(Bibliothek, ".TL1", ".TI1")))
                    For Each Wort As Integer In Programm
                        Bw.Write(Wort)
                    Next
                End Using
            End If
        End If

        If Aus IsNot Nothing Then File.WriteAllLines(Aus & If(Fehler.Count > 0, ".ERR", ".WRN"), Fehler, Latin1)
        Console.WriteLine(Fehler.Count.ToString() & If(Deutsch, " Fehler, 0 Warnungen", " Errors, 0 Warnings"))
        Return If(Fehler.Count > 0, 1, 0)
    End Function

    ''' <summary>Splits a make file line as a shell does: blanks part the words, quotes group and are dropped.</summary>
    Private Function Zerlegen(ByVal Zeile As String) As List(Of String)
        Dim Worte As New List(Of String)
        Dim W As New StringBuilder
        Dim InQuotes As Boolean = False, Hat As Boolean = False
        For Each C As Char In Zeile
            If C = """"c Then
                InQuotes = Not InQuotes : Hat = True
            ElseIf C = " "c AndAlso Not InQuotes Then
                If Hat Then Worte.Add(W.ToString())
                W.Clear() : Hat = False
            Else
                W.Append(C) : Hat = True
            End If
        Next
        If Hat Then Worte.Add(W.ToString())
        Return Worte
    End Function

    Private Function Ohne_Endung(ByVal Datei As String) As String
        Dim Punkt As Integer = Datei.LastIndexOf("."c)
        Return If(Punkt > Math.Max(Datei.LastIndexOf("/"c), Datei.LastIndexOf("\"c)), Datei.Substring(0, Punkt), Datei)
    End Function

    ''' <summary>The source lines after its header, as the editor shows them (ClassDateiInfo.Datei_Laden).</summary>
    Private Function Quelltext(ByVal Datei As String) As List(Of String)
        Dim Zeilen As New List(Of String)(File.ReadAllLines(Datei, Latin1))
        If Zeilen.Count > 0 AndAlso Zeilen(0).StartsWith("'") AndAlso Zeilen(0).ToLower().Contains("<ticobasic header") Then
            Dim Ende As Integer = 1
            While Ende < Zeilen.Count AndAlso Zeilen(Ende).StartsWith("'")
                Ende += 1
                If Zeilen(Ende - 1).ToLower() = "'<header end>" Then Exit While
            End While
            Zeilen.RemoveRange(0, Ende)
        ElseIf Zeilen.Count > 0 AndAlso Zeilen(0).StartsWith("*") Then
            Dim Ende As Integer = 1
            While Ende < Zeilen.Count AndAlso Zeilen(Ende).StartsWith("*")
                Ende += 1
                If Zeilen(Ende - 1) = New String("*"c, 40) Then Exit While
            End While
            Zeilen.RemoveRange(0, Ende)
        End If
        Return Zeilen
    End Function

    ''' <summary>The words of a line outside comments and strings; lines of the preprocessor (#) have none.</summary>
    Private Function Woerter(ByVal Zeile As String) As List(Of String)
        Dim Liste As New List(Of String)
        If Zeile.TrimStart().StartsWith("#") Then Return Liste
        Dim Rest As String = Zeile
        Dim Anf As Integer = Rest.IndexOf(""""c)
        While Anf >= 0
            Dim Ende As Integer = Rest.IndexOf(""""c, Anf + 1)
            Rest = Rest.Substring(0, Anf) & " " & If(Ende < 0, "", Rest.Substring(Ende + 1))
            Anf = Rest.IndexOf(""""c)
        End While
        If Rest.IndexOf("'"c) >= 0 Then Rest = Rest.Substring(0, Rest.IndexOf("'"c))
        For Each M As Match In Regex.Matches(Rest, "[A-Za-z_][A-Za-z0-9_]*")
            If M.Value.ToLower() = "rem" Then Exit For
            Liste.Add(M.Value)
        Next
        Return Liste
    End Function

    ''' <summary>Blocks opened and never closed, or closed without being opened, as error lines.</summary>
    Private Sub Pruefen(ByVal Quelle As List(Of String), ByVal Datei As String, ByVal Fehler As List(Of String))
        Dim Paare As New Dictionary(Of String, String) From {
            {"if", "EndIf"}, {"sub", "EndSub"}, {"function", "EndFunction"}, {"for", "Next"}, {"do", "Until"},
            {"selectcase", "EndSelect"}, {"lib_sub", "Lib_EndSub"}, {"lib_function", "Lib_EndFunction"}}
        Dim Offen As New Stack(Of Tuple(Of String, Integer))
        For Nr As Integer = 1 To Quelle.Count
            Dim Vorher As String = ""
            For Each W As String In Woerter(Quelle(Nr - 1))
                Dim K As String = W.ToLower()
                If Vorher = "exit" Then
                ElseIf Paare.ContainsKey(K) Then
                    Offen.Push(Tuple.Create(W, Nr))
                ElseIf Paare.Values.Any(Function(V) V.ToLower() = K) Then
                    If Offen.Any(Function(O) Paare(O.Item1.ToLower()).ToLower() = K) Then
                        While Paare(Offen.Peek().Item1.ToLower()).ToLower() <> K
                            Dim O = Offen.Pop()
                            Fehler.Add(Meldung(O.Item1 & If(Deutsch, " ohne ", " without ") & Paare(O.Item1.ToLower()), Quelle, O.Item2, Datei))
                        End While
                        Offen.Pop()
                    Else
                        Dim Oeffner As String = Paare.First(Function(P) P.Value.ToLower() = K).Key
                        Fehler.Add(Meldung(W & If(Deutsch, " ohne ", " without ") & Oeffner, Quelle, Nr, Datei))
                    End If
                End If
                Vorher = K
            Next
        Next
        For Each O In Offen.Reverse()
            Fehler.Add(Meldung(O.Item1 & If(Deutsch, " ohne ", " without ") & Paare(O.Item1.ToLower()), Quelle, O.Item2, Datei))
        Next
    End Sub

    Private Function Meldung(ByVal Text As String, ByVal Quelle As List(Of String), ByVal Nr As Integer, ByVal Datei As String) As String
        If Deutsch Then Return "Fehler: " & Text & " Zeile: " & Quelle(Nr - 1).Trim() & " Datei: " & Datei & " Zeilennr.: " & Nr
        Return "Error: " & Text & " line: " & Quelle(Nr - 1).Trim() & " file: " & Datei & " line no.: " & Nr
    End Function

    ''' <summary>The Par_n and FPar_n the source uses, each once, in the order of first use.</summary>
    Private Function Parameter(ByVal Quelle As List(Of String)) As List(Of String)
        Dim Liste As New List(Of String)
        For Each Zeile As String In Quelle
            For Each W As String In Woerter(Zeile)
                If Regex.IsMatch(W, "^F?Par_[0-9]+$", RegexOptions.IgnoreCase) AndAlso
                   Not Liste.Contains(W, StringComparer.OrdinalIgnoreCase) Then Liste.Add(W)
            Next
        Next
        Return Liste
    End Function

End Module
