''' <summary>
''' Builds the "System" include for a chosen target system: built-in routines with parameter names
''' and return types, plus predefined variables added through Dim_eintragen. Callers set the shared
''' System field and then read Struktur. The getter rebuilds whenever the field differs from the
''' system last built, so one cached structure always follows the current choice. TiCo gets its own
''' list. Every other system gets Dec and Inc, then blocks gated by the enum's declared order, then
''' a common list and the process variables.
''' </summary>
Public Class classSystemStruktur
    Private Shared _Struktur As ClassStruktur
    ''' <summary>
    ''' This is the selector callers change. The default T9 applies until it is set.
    ''' </summary>
    Public Shared System As eSystem = eSystem.T9
    ''' <summary>
    ''' This holds the system the cached structure was built for. It starts equal to System's
    ''' default, so the first read builds only because _Struktur is Nothing.
    ''' </summary>
    Private Shared altSystem As eSystem = eSystem.T9
    Public Shared ReadOnly Property Struktur As ClassStruktur
        Get
            ' The structure is rebuilt if it is missing or if System changed since the last build.
            ' Example: after a T9 build, setting System to T5 makes this read build a T5 list.
            If _Struktur Is Nothing Or System <> altSystem Then
                Dim x As New classSystemStruktur(System)
            End If
            Return _Struktur
        End Get
    End Property

    ''' <summary>
    ''' The ordering comparisons in the constructor depend on this declaration order: T2 is lowest
    ''' and TiCo is highest. Inserting or reordering members changes which routines each system
    ''' gets.
    ''' </summary>
    Public Enum eSystem
        T2
        T4
        T5
        T8
        T9
        T10
        T11
        Gold_T11
        Pro_T11
        TiCo
    End Enum

    ''' <summary>
    ''' The parameter shadows the shared System field here. A direct New with a value other than the
    ''' field still leaves altSystem different from System, so the next Struktur read rebuilds for
    ''' the field's value.
    ''' </summary>
    Public Sub New(System As eSystem)
        altSystem = System
        '*************************** System ************************************
        _Struktur = New ClassStruktur
        _Struktur.Filename = "System"

        ClassStruktur.ClassStrukturEintrag.SharedFuerDiesenProzessor = True
        _Struktur.isSystemInclude = True

        ' TiCo's list replaces all of the Else branch. It includes its own Processdelay variable
        ' but none of the ProcessN_Running variables.
        If System = eSystem.TiCo Then
            _Struktur.SubFunktion_eintragen("Dec", New String() {"var"}, "", 0)
            _Struktur.SubFunktion_eintragen("Inc", New String() {"var"}, "", 0)
            _Struktur.SubFunktion_eintragen("Shift_Left", New String() {"value", "no"}, "Long", 0)
            _Struktur.SubFunktion_eintragen("Shift_Right", New String() {"value", "no"}, "Long", 0)
            _Struktur.SubFunktion_eintragen("AbsI", New String() {"value"}, "Long", 0)
            _Struktur.SubFunktion_eintragen("Not", New String() {"value"}, "Long", 0)
            _Struktur.SubFunktion_eintragen("Read_Timer", New String() {""}, "Long", 0)
            _Struktur.SubFunktion_eintragen("Sleep", New String() {"value"}, "", 0)
            _Struktur.SubFunktion_eintragen("NOPs", New String() {"value"}, "", 0)
            _Struktur.SubFunktion_eintragen("RingBuffer_Empty", New String() {"array_no", "par_no"}, "Long", 0)
            _Struktur.SubFunktion_eintragen("RingBuffer_Full", New String() {"array_no", "par_no"}, "Long", 0)
            _Struktur.SubFunktion_eintragen("Refresh_RingBuffer", New String() {"array_no"}, "", 0)
            _Struktur.SubFunktion_eintragen("In", New String() {"addr"}, "Long", 0)
            _Struktur.SubFunktion_eintragen("Out", New String() {"addr", "value"}, "", 0)
            _Struktur.Dim_eintragen("Processdelay", "Long")
            _Struktur.SubFunktion_eintragen("Max_Long", New String() {"value1", "value2"}, "Long", 0)
            _Struktur.SubFunktion_eintragen("Min_Long", New String() {"value1", "value2"}, "Long", 0)
        Else
            _Struktur.SubFunktion_eintragen("Dec", New String() {"value"}, "", 0)
            _Struktur.SubFunktion_eintragen("Inc", New String() {"value"}, "", 0)
            ' T2, T4, T5 and T8 get two Abs entries with the same name, one returning Long and one
            ' returning Float.
            If System <= eSystem.T8 Then
                _Struktur.SubFunktion_eintragen("Abs", New String() {"value"}, "Long", 0)
                _Struktur.SubFunktion_eintragen("Abs", New String() {"value"}, "Float", 0)
                _Struktur.SubFunktion_eintragen("Wait", New String() {"value"}, "Long", 0)
            End If
            ' By enum order this matches T11, Gold_T11, Pro_T11 and TiCo. TiCo was handled above,
            ' so only the three T11 variants reach it.
            If System >= eSystem.T11 Then
                If System = eSystem.Gold_T11 Then
                    _Struktur.SubFunktion_eintragen("IO_Sleep", New String() {"value"}, "", 0)
                End If
                If System = eSystem.Pro_T11 Then
                    _Struktur.SubFunktion_eintragen("P1_Sleep", New String() {"value"}, "", 0)
                    _Struktur.SubFunktion_eintragen("P2_Sleep", New String() {"value"}, "", 0)
                End If
                _Struktur.SubFunktion_eintragen("CPU_Sleep", New String() {"value"}, "", 0)
                _Struktur.SubFunktion_eintragen("MemCpy", New String() {"source[start_index]", "destination[start_index]", "count"}, "", 0)
                _Struktur.SubFunktion_eintragen("Restart_Process", New String() {""}, "", 0)
                _Struktur.SubFunktion_eintragen("Start_Process_Delayed", New String() {"process_no", "delay"}, "", 0)
            End If
            ' This covers T9, T10 and the three T11 variants.
            If System >= eSystem.T9 Then
                _Struktur.SubFunktion_eintragen("AbsF", New String() {"value"}, "Float", 0)
                _Struktur.SubFunktion_eintragen("AbsI", New String() {"value"}, "Long", 0)
                _Struktur.SubFunktion_eintragen("ASC", New String() {"string"}, "Long", 0)
                _Struktur.SubFunktion_eintragen("Cast_FloatToLong", New String() {"var"}, "Long", 0)
                _Struktur.SubFunktion_eintragen("Cast_LongToFloat", New String() {"var"}, "Float", 0)
                _Struktur.SubFunktion_eintragen("LN", New String() {"value"}, "Float", 0)
                ' Only T9 and T10 get Sleep. The T11 variants get CPU_Sleep from the block above
                ' instead.
                If System < eSystem.T11 Then
                    _Struktur.SubFunktion_eintragen("Sleep", New String() {"value"}, "", 0)
                End If
                _Struktur.SubFunktion_eintragen("Reset_Event", New String() {""}, "", 0)
                _Struktur.SubFunktion_eintragen("Max_Long", New String() {"value1", "value2"}, "Long", 0)
                _Struktur.SubFunktion_eintragen("Min_Long", New String() {"value1", "value2"}, "Long", 0)
                _Struktur.SubFunktion_eintragen("Max_Float", New String() {"value1", "value2"}, "Float", 0)
                _Struktur.SubFunktion_eintragen("Min_Float", New String() {"value1", "value2"}, "Float", 0)
            End If
            ' T2 and T4 get no trigonometric or logarithmic entries. Example: a T4 structure holds
            ' Dec, Inc, the Abs and Wait entries, and the common list below.
            If System >= eSystem.T5 Then
                _Struktur.SubFunktion_eintragen("ArcCos", New String() {"value"}, "Float", 0)
                _Struktur.SubFunktion_eintragen("ArcSin", New String() {"value"}, "Float", 0)
                _Struktur.SubFunktion_eintragen("ArcTan", New String() {"value"}, "Float", 0)
                _Struktur.SubFunktion_eintragen("Cos", New String() {"angle"}, "Float", 0)
                _Struktur.SubFunktion_eintragen("Exp", New String() {"value"}, "Float", 0)
                _Struktur.SubFunktion_eintragen("Log", New String() {"value"}, "Float", 0)
                _Struktur.SubFunktion_eintragen("Sin", New String() {"angle"}, "Float", 0)
                _Struktur.SubFunktion_eintragen("Tan", New String() {"angle"}, "Float", 0)
            End If
            ' Every non-TiCo system gets everything from here to the end of the branch.
            _Struktur.SubFunktion_eintragen("Activate_PC", New String() {""}, "", 0)
            _Struktur.SubFunktion_eintragen("FIFO_Clear", New String() {"array_no"}, "", 0)
            _Struktur.SubFunktion_eintragen("FIFO_Empty", New String() {"array_no"}, "Long", 0)
            _Struktur.SubFunktion_eintragen("FIFO_Full", New String() {"array_no"}, "Long", 0)
            _Struktur.SubFunktion_eintragen("Not", New String() {"value"}, "Long", 0)
            _Struktur.SubFunktion_eintragen("Peek", New String() {"address"}, "Long", 0)
            _Struktur.SubFunktion_eintragen("Poke", New String() {"address", "value"}, "", 0)
            _Struktur.SubFunktion_eintragen("Read_Timer", New String() {""}, "Long", 0)
            _Struktur.SubFunktion_eintragen("Start_Process", New String() {"process_no"}, "", 0)
            _Struktur.SubFunktion_eintragen("Stop_Process", New String() {"process_no"}, "", 0)
            _Struktur.SubFunktion_eintragen("Shift_Left", New String() {"value", "no"}, "Long", 0)
            _Struktur.SubFunktion_eintragen("Shift_Right", New String() {"value", "no"}, "Long", 0)
            ' The return type is stored as the literal text "Long/Float", not as one of the single
            ' types used elsewhere.
            _Struktur.SubFunktion_eintragen("Sqrt", New String() {"value"}, "Long/Float", 0)
            _Struktur.SubFunktion_eintragen("Trace_Mode_Pause", New String() {""}, "", 0)
            _Struktur.SubFunktion_eintragen("Trace_Mode_Resume", New String() {""}, "", 0)
            ' Ten read-only process flags are registered as variables, not routines. The text
            ' "Long (readonly)" is passed as the type string exactly as written.
            _Struktur.Dim_eintragen("Process1_Running", "Long (readonly)")
            _Struktur.Dim_eintragen("Process2_Running", "Long (readonly)")
            _Struktur.Dim_eintragen("Process3_Running", "Long (readonly)")
            _Struktur.Dim_eintragen("Process4_Running", "Long (readonly)")
            _Struktur.Dim_eintragen("Process5_Running", "Long (readonly)")
            _Struktur.Dim_eintragen("Process6_Running", "Long (readonly)")
            _Struktur.Dim_eintragen("Process7_Running", "Long (readonly)")
            _Struktur.Dim_eintragen("Process8_Running", "Long (readonly)")
            _Struktur.Dim_eintragen("Process9_Running", "Long (readonly)")
            _Struktur.Dim_eintragen("Process10_Running", "Long (readonly)")
            _Struktur.Dim_eintragen("Processdelay", "Long")
        End If
    End Sub

End Class
