''' <summary>
''' Speichert eine Liste reservierter Worte in einer Hashtable
''' </summary>
Friend Class classHTReservierteWorte
    Private Shared _Hashtable As Hashtable

    Public Shared ReadOnly Property Hashtable() As Hashtable
        Get
            ' A read that finds Nothing builds the table; later reads return that same table
            ' without rebuilding it.
            If _Hashtable Is Nothing Then
                ' The new instance is made only for its constructor's side effect of filling the
                ' shared field; the object itself is dropped right away.
                Dim objResWorte As New Global.SoldeVia.AlreVia.classHTReservierteWorte()
            End If
            Return _Hashtable
        End Get
    End Property
    ''' <summary>
    ''' Looks up a word case-insensitively by lowering it, since every key is stored in lower case.
    ''' On a hit, key receives the stored value as an Integer and the result is True. On a miss, key
    ''' keeps whatever the caller passed and the result is False. A Nothing Value fails at ToLower
    ''' with a NullReferenceException.
    ''' </summary>
    Public Shared Function inTable(ByVal Value As String, ByRef key As Integer) As Boolean
        Dim value1 As Object = Hashtable(Value.ToLower())

        ' The Hashtable indexer returns Nothing for an absent key instead of throwing, and that is
        ' what separates a miss from a hit here.
        If value1 Is Nothing Then
            Return False
        Else
            ' returns the index key
            key = CType(value1, Integer)
            Return True
        End If
    End Function

    ''' <summary>
    ''' This instance field is initialized before the constructor body runs, so the loop in New can
    ''' read it. Entries must be lower case and unique, because the loop uses Add, which throws
    ''' ArgumentException on a repeated key.
    ''' </summary>
    Public ResworteStrings() As String = {"globaldelay", "anzahlschleife", "globalschleife", "systemtyp", "nwtime", "prozess1_delay", "prozess2_delay", "prozess3_delay", "prozess4_delay", "prozess5_delay", "prozess6_delay", "prozess7_delay", "prozess8_delay", "prozess9_delay", "prozess10_delay", "prozess11_delay", "prozess12_delay", "prozess13_delay", "prozess14_delay", "prozess15_delay", "prozess16_delay", "process1_delay", "process2_delay", "process3_delay", "process4_delay", "process5_delay", "process6_delay", "process7_delay", "process8_delay", "process9_delay", "process10_delay", "process11_delay", "process12_delay", "process13_delay", "process14_delay", "process15_delay", "process16_delay", "prozess1_fehler", "prozess2_fehler", "prozess3_fehler", "prozess4_fehler", "prozess5_fehler", "prozess6_fehler", "prozess7_fehler", "prozess8_fehler", "prozess9_fehler", "prozess10_fehler", "prozess11_fehler", "prozess12_fehler", "prozess13_fehler", "prozess14_fehler", "prozess15_fehler", "prozess16_fehler", "process1_error", "process2_error", "process3_error", "process4_error", "process5_error", "process6_error", "process7_error", "process8_error", "process9_error", "process10_error", "process11_error", "process12_error", "process13_error", "process14_error", "process15_error", "process16_error", "prozess1_running", "prozess2_running", "prozess3_running", "prozess4_running", "prozess5_running", "prozess6_running", "prozess7_running", "prozess8_running", "prozess9_running", "prozess10_running", "prozess11_running", "prozess12_running", "prozess13_running", "prozess14_running", "prozess15_running", "prozess16_running", "prozessor", "processor", "process1_running", "process2_running", "process3_running", "process4_running", "process5_running", "process6_running", "process7_running", "process8_running", "process9_running", "process10_running", "process11_running", "process12_running", "process13_running", "process14_running", "process15_running", "process16_running", "if", "then", "else", "endif", "import", "precalc", "opt_calc_off", "opt_calc_on", "and", "or", "xor", "reset_link", "readtimer", "timer_low", "asm", "end_asm", "jump_if_false", "peek_offset_float", "peek_offset_int", "begin_critical_section", "begin_critical_section_low", "end_critical_section", "end_critical_section_low", "free_register", "map_register", "markregister", "global_adr_pointer", "activate_pc", "dim", "as", "at", "dram_extern", "dm_local", "em_local", "sram_extern", "pm_local", "register", "float", "long", "integer", "short", "string", "fifo", "do", "until", "end", "for", "to", "step", "next", "selectcase", "case", "ccase", "caseelse", "endselect", "goto", "label", "exit", "nop", "function", "endfunction", "sub", "endsub", "lib_function", "lib_endfunction", "lib_sub", "lib_endsub", "byref", "byval", "linkin", "linkout", "alrevia_system", "alrevia_card", "alrevia_gold", "alrevia_l16", "alrevia_pro", "alrevia_goldii", "alrevia_proii"}

    Sub New()
        Dim tmpInt As Integer

        _Hashtable = New Hashtable()
        Dim s As String
        For Each s In ResworteStrings
            ' The first pass tags every listed word with the generic ReserviertesWort token; the
            ' assignments below then refine some of them.
            _Hashtable.Add(s.ToLower(), SoldeVia.ADLexerToken.ReserviertesWort)
        Next
        ' Indexer assignment replaces the value of an existing key rather than throwing like Add,
        ' so these lines must come after the loop. Their tokens let the lexer tell block-structure
        ' keywords apart from other reserved words.
        _Hashtable("sub") = SoldeVia.ADLexerToken.[Sub]
        _Hashtable("endsub") = SoldeVia.ADLexerToken.Endsub
        _Hashtable("function") = SoldeVia.ADLexerToken.[Function]
        _Hashtable("endfunction") = SoldeVia.ADLexerToken.Endfunction
        _Hashtable("dim") = SoldeVia.ADLexerToken.[Dim] ' zu Defintion
        ' "rem" is not in the word list, so this assignment adds a new key instead of replacing
        ' one.
        _Hashtable("rem") = SoldeVia.ADLexerToken.[Rem]
        _Hashtable("as") = SoldeVia.ADLexerToken.[As]
        _Hashtable("lib_sub") = SoldeVia.ADLexerToken.Lib_Sub
        _Hashtable("lib_endsub") = SoldeVia.ADLexerToken.Lib_Endsub
        _Hashtable("lib_function") = SoldeVia.ADLexerToken.Lib_Function
        _Hashtable("lib_endfunction") = SoldeVia.ADLexerToken.Lib_Endfunction
        _Hashtable("if") = SoldeVia.ADLexerToken.[If]
        _Hashtable("else") = SoldeVia.ADLexerToken.[Else]
        _Hashtable("endif") = SoldeVia.ADLexerToken.Endif
        _Hashtable("selectcase") = SoldeVia.ADLexerToken.Selectcase
        _Hashtable("case") = SoldeVia.ADLexerToken.[Case]
        _Hashtable("ccase") = SoldeVia.ADLexerToken.CCase
        _Hashtable("caseelse") = SoldeVia.ADLexerToken.CaseElse
        _Hashtable("endselect") = SoldeVia.ADLexerToken.Endselect
        _Hashtable("for") = SoldeVia.ADLexerToken.[For]
        _Hashtable("next") = SoldeVia.ADLexerToken.[Next]
        _Hashtable("do") = SoldeVia.ADLexerToken.[Do]
        _Hashtable("until") = SoldeVia.ADLexerToken.[Until]
        _Hashtable("import") = SoldeVia.ADLexerToken.import
        _Hashtable("asm") = SoldeVia.ADLexerToken.asm
        _Hashtable("end_asm") = SoldeVia.ADLexerToken.endasm


        ' Adds par_1 to par_80 and fpar_1 to fpar_80, 160 keys in all, tagged as global variables.
        ' Because Add throws on duplicates, none of these names may also appear in the word list.
        For tmpInt = 1 To 80

            _Hashtable.Add("par_" & CStr(tmpInt), SoldeVia.ADLexerToken.GlobaleVariable)
            _Hashtable.Add("fpar_" & CStr(tmpInt), SoldeVia.ADLexerToken.GlobaleVariable)
        Next

        ' Adds data_1 to data_200, also tagged as global variables.
        For tmpInt = 1 To 200

            _Hashtable.Add("data_" & CStr(tmpInt), SoldeVia.ADLexerToken.GlobaleVariable)
        Next
        ' Section names get their own token, so the lexer can recognise section headers.
        _Hashtable.Add("lowinit", SoldeVia.ADLexerToken.ADbasicAbschnitt)
        _Hashtable.Add("init", SoldeVia.ADLexerToken.ADbasicAbschnitt)
        _Hashtable.Add("event", SoldeVia.ADLexerToken.ADbasicAbschnitt)
        _Hashtable.Add("finish", SoldeVia.ADLexerToken.ADbasicAbschnitt)
    End Sub
End Class

''' <summary>
''' Speichert eine Liste der Globalen Variablen
''' </summary>
Friend Class classHTGlobaleVariablen
    ''' <summary>
    ''' This shared table is separate from the reserved-word class. Here names map to plain numbers
    ''' rather than lexer tokens, and the table is built the same lazy way through the Hashtable
    ''' property.
    ''' </summary>
    Private Shared _Hashtable As Hashtable

    Public Shared ReadOnly Property Hashtable() As Hashtable
        Get
            If _Hashtable Is Nothing Then
                Dim objResWorte As New Global.SoldeVia.AlreVia.classHTGlobaleVariablen()
            End If
            Return _Hashtable
        End Get
    End Property
    ''' <summary>
    ''' Same lookup as in the reserved-word table, but on a hit key receives the number assigned in
    ''' New. For example, "FPAR_7" lowers to "fpar_7" and yields 107.
    ''' </summary>
    Public Shared Function inTable(ByVal Value As String, ByRef key As Integer) As Boolean
        Dim value1 As Object = Hashtable(Value.ToLower())

        If value1 Is Nothing Then
            Return False
        Else
            ' returns the index key
            key = CType(value1, Integer)
            Return True
        End If
    End Function

    Sub New()
        Dim tmpInt As Integer

        _Hashtable = New Hashtable()

        For tmpInt = 1 To 80

            ' par_n maps to n (1 to 80) and fpar_n to n + 100 (101 to 180), so the two families
            ' never share a number.
            _Hashtable.Add("par_" & CStr(tmpInt), tmpInt)
            _Hashtable.Add("fpar_" & CStr(tmpInt), tmpInt + 100)
        Next

        For tmpInt = 1 To 200

            ' data_n maps to n + 1000, giving 1001 to 1200; data_15, for example, yields 1015. The
            ' three ranges don't overlap, so a returned number alone tells which family and index
            ' were found.
            _Hashtable.Add("data_" & CStr(tmpInt), tmpInt + 1000)
        Next
    End Sub
End Class

''' <summary>
''' Speichert eine Liste reservierter Worte in einer Hashtable
''' </summary>
Friend Class classHTReservierteWorteTiCo
    ''' <summary>
    ''' This shared table belongs to this class alone, independent of the one in
    ''' classHTReservierteWorte, and this class's constructor fills it in the same way.
    ''' </summary>
    Private Shared _Hashtable As Hashtable

    Public Shared ReadOnly Property Hashtable() As Hashtable
        Get
            If _Hashtable Is Nothing Then
                Dim objResWorte As New Global.SoldeVia.AlreVia.classHTReservierteWorteTiCo()
            End If
            Return _Hashtable
        End Get
    End Property
    ''' <summary>
    ''' Same lookup and key behaviour as classHTReservierteWorte.inTable, but it reads this class's
    ''' own table.
    ''' </summary>
    Public Shared Function inTable(ByVal Value As String, ByRef key As Integer) As Boolean
        Dim value1 As Object = Hashtable(Value.ToLower())

        If value1 Is Nothing Then
            Return False
        Else
            ' returns the index key
            key = CType(value1, Integer)
            Return True
        End If
    End Function

    ''' <summary>
    ''' A smaller word list than in classHTReservierteWorte: it has only four process entries per
    ''' kind and adds words such as "not", "read", "write" and the ringbuffer names. The same
    ''' lower-case, no-duplicates rule applies because of Add.
    ''' </summary>
    Public ResworteStrings() As String = {"globaldelay", "systemtyp", "nwtime", "prozess1_delay", "prozess2_delay", "prozess3_delay", "prozess4_delay", "process1_delay", "process2_delay", "process3_delay", "process4_delay", "prozess1_fehler", "prozess2_fehler", "prozess3_fehler", "prozess4_fehler", "process1_error", "process2_error", "process3_error", "process4_error", "prozess1_running", "prozess2_running", "prozess3_running", "prozess4_running", "process1_running", "process2_running", "process3_running", "process4_running", "prozessor", "processor", "if", "then", "else", "endif", "import", "and", "or", "xor", "not", "readtimer", "asm", "end_asm", "jump_if_false", "begin_critical_section", "end_critical_section", "global_adr_pointer", "dim", "as", "at", "dram_extern", "dm_local", "long", "integer", "do", "until", "end", "for", "to", "step", "next", "selectcase", "case", "ccase", "caseelse", "endselect", "goto", "label", "exit", "nop", "function", "endfunction", "sub", "endsub", "lib_function", "lib_endfunction", "lib_sub", "lib_endsub", "byref", "byval", "alrevia_system", "alrevia_goldii", "alrevia_proii", "write", "read", "ringbuffer", "alrevia_cpu_value", "ringbuffer_for_read", "ringbuffer_for_write"}


    Sub New()
        Dim tmpInt As Integer

        _Hashtable = New Hashtable()
        Dim s As String
        For Each s In ResworteStrings
            _Hashtable.Add(s.ToLower(), SoldeVia.ADLexerToken.ReserviertesWort)
        Next
        ' As in the other reserved-word table, these lines must follow the loop so that they
        ' overwrite the generic token. "rem" is again added here because the list lacks it.
        _Hashtable("sub") = SoldeVia.ADLexerToken.[Sub]
        _Hashtable("endsub") = SoldeVia.ADLexerToken.Endsub
        _Hashtable("function") = SoldeVia.ADLexerToken.[Function]
        _Hashtable("endfunction") = SoldeVia.ADLexerToken.Endfunction
        _Hashtable("dim") = SoldeVia.ADLexerToken.[Dim] ' zu Defintion
        _Hashtable("rem") = SoldeVia.ADLexerToken.[Rem]
        _Hashtable("as") = SoldeVia.ADLexerToken.[As]
        _Hashtable("lib_sub") = SoldeVia.ADLexerToken.Lib_Sub
        _Hashtable("lib_endsub") = SoldeVia.ADLexerToken.Lib_Endsub
        _Hashtable("lib_function") = SoldeVia.ADLexerToken.Lib_Function
        _Hashtable("lib_endfunction") = SoldeVia.ADLexerToken.Lib_Endfunction
        _Hashtable("if") = SoldeVia.ADLexerToken.[If]
        _Hashtable("else") = SoldeVia.ADLexerToken.[Else]
        _Hashtable("endif") = SoldeVia.ADLexerToken.Endif
        _Hashtable("selectcase") = SoldeVia.ADLexerToken.Selectcase
        _Hashtable("case") = SoldeVia.ADLexerToken.[Case]
        _Hashtable("ccase") = SoldeVia.ADLexerToken.CCase
        _Hashtable("caseelse") = SoldeVia.ADLexerToken.CaseElse
        _Hashtable("endselect") = SoldeVia.ADLexerToken.Endselect
        _Hashtable("for") = SoldeVia.ADLexerToken.[For]
        _Hashtable("next") = SoldeVia.ADLexerToken.[Next]
        _Hashtable("do") = SoldeVia.ADLexerToken.[Do]
        _Hashtable("until") = SoldeVia.ADLexerToken.[Until]
        _Hashtable("import") = SoldeVia.ADLexerToken.import
        _Hashtable("asm") = SoldeVia.ADLexerToken.asm
        _Hashtable("end_asm") = SoldeVia.ADLexerToken.endasm


        ' Only par_1 to par_80 are added here. There are no fpar_ names, so looking one up in this
        ' table returns False.
        For tmpInt = 1 To 80

            _Hashtable.Add("par_" & CStr(tmpInt), SoldeVia.ADLexerToken.GlobaleVariable)

        Next

        ' Only data_1 to data_16 are registered here, so data_17 and above are misses in this
        ' table.
        For tmpInt = 1 To 16

            _Hashtable.Add("data_" & CStr(tmpInt), SoldeVia.ADLexerToken.GlobaleVariable)
        Next
        ' "lowinit" is not registered here, so this table does not recognise it as a section.
        _Hashtable.Add("init", SoldeVia.ADLexerToken.ADbasicAbschnitt)
        _Hashtable.Add("event", SoldeVia.ADLexerToken.ADbasicAbschnitt)
        _Hashtable.Add("finish", SoldeVia.ADLexerToken.ADbasicAbschnitt)
    End Sub
End Class

''' <summary>
''' Speichert eine Liste der Globalen Variablen
''' </summary>
Friend Class classHTGlobaleVariablenTiCo
    ''' <summary>
    ''' An independent shared table that maps names to numbers with the same scheme as
    ''' classHTGlobaleVariablen, but over fewer names.
    ''' </summary>
    Private Shared _Hashtable As Hashtable

    Public Shared ReadOnly Property Hashtable() As Hashtable
        Get
            If _Hashtable Is Nothing Then
                Dim objResWorte As New Global.SoldeVia.AlreVia.classHTGlobaleVariablenTiCo()
            End If
            Return _Hashtable
        End Get
    End Property
    ''' <summary>
    ''' On a hit, key receives the number from New below. For example, "Par_3" yields 3 and "DATA_2"
    ''' yields 1002.
    ''' </summary>
    Public Shared Function inTable(ByVal Value As String, ByRef key As Integer) As Boolean
        Dim value1 As Object = Hashtable(Value.ToLower())

        If value1 Is Nothing Then
            Return False
        Else
            ' returns the index key
            key = CType(value1, Integer)
            Return True
        End If
    End Function

    Sub New()
        Dim tmpInt As Integer

        _Hashtable = New Hashtable()

        For tmpInt = 1 To 80

            ' par_n maps to n, so values run from 1 to 80.
            _Hashtable.Add("par_" & CStr(tmpInt), tmpInt)
        Next

        For tmpInt = 1 To 16

            ' data_n maps to n + 1000, so values run from 1001 to 1016; data_16 yields 1016, and
            ' data_17 is a miss.
            _Hashtable.Add("data_" & CStr(tmpInt), tmpInt + 1000)
        Next
    End Sub
End Class

''' <summary>
''' Speichert eine Liste der Compilerdirektiven
''' </summary>
Friend Class classHTCompilerDirektiven
    ''' <summary>
    ''' A shared table of preprocessor-style directives, built lazily on first access like the other
    ''' tables here.
    ''' </summary>
    Private Shared _Hashtable As Hashtable

    Public Shared ReadOnly Property Hashtable() As Hashtable
        Get
            If _Hashtable Is Nothing Then
                Dim objResWorte As New Global.SoldeVia.AlreVia.classHTCompilerDirektiven()
            End If
            Return _Hashtable
        End Get
    End Property
    ''' <summary>
    ''' Keys include the leading "#", so the caller must pass the word with it. Case is ignored, so
    ''' "#Define" finds "#define". On a hit, key receives the directive's token value.
    ''' </summary>
    Public Shared Function inTable(ByVal Value As String, ByRef key As Integer) As Boolean
        Dim value1 As Object = Hashtable(Value.ToLower())

        If value1 Is Nothing Then
            Return False
        Else
            ' returns the index key
            key = CType(value1, Integer)
            Return True
        End If
    End Function

    Sub New()
        _Hashtable = New Hashtable()

        ' Only #define and #include get dedicated tokens. The remaining directives share the
        ' generic CompilerDirektive token, so a caller can't tell them apart by key alone.
        _Hashtable.Add("#define", SoldeVia.ADLexerToken.define)
        _Hashtable.Add("#if", SoldeVia.ADLexerToken.CompilerDirektive)
        _Hashtable.Add("#else", SoldeVia.ADLexerToken.CompilerDirektive)
        _Hashtable.Add("#endif", SoldeVia.ADLexerToken.CompilerDirektive)
        _Hashtable.Add("#include", SoldeVia.ADLexerToken.include)
        _Hashtable.Add("#c_define", SoldeVia.ADLexerToken.CompilerDirektive)


    End Sub
End Class
