' Stand-in for the device's driver class ClassADwin (outside code): the members the IDE calls, working on the adwin32
' stand-in's device through its exports. Every call holds one lock, so the poller's pool thread and the UI thread do
' not interleave. An error of the device raises an exception with the driver's error text (RaiseException) and shows
' it first (ShowMessages).
'
' It also plays the TiCo co-processor's driver process, the file TicoBasicDrvP.TBC / TicoBasicDrvG.TBC loaded as
' process 13 (the adwin32 stand-in reads its line "Process 13"; the line "Driver Pro" or "Driver Gold" gives the driver
' type). While process 13 runs, its second process 14 runs too, and every write to Data_202 is answered at once:
' - Data_202[10] request: the lock Data_202[12] takes the value if it is free; [11] release: frees it if it holds the value.
' - Data_202[15] is set back to 30061972, Data_202[14] holds (driver type << 16) Or 3 (type 0 Pro, 1 Gold).
' - A write that covers Data_202[9] (command, with [1] module address, [4]/[5] extra values) writes the reply to
'   Data_201[1..163]: [1] the lock holder, [2] the command, [3] the driver identity, payload from [4].
'   The co-processor sits at module address 1 (the IDE's default); any other address answers [4] = -2.
' The co-processor's state (Par_1..80, processes 1..4, EEPROM, reset flag) lasts for the life of the process.
'
' Program format in Data_203 (a .TI1 file, as the compiler stand-in writes it and ClassTiCo copies it word for word;
' its length is the number of words the IDE wrote there): one or more blocks, each of
'   word 1 process number 1..4, word 2 priority (0 high, 1 low), word 3 initial delay, word 4 n = number of code words,
'   words 5..9 the source file name (20 ASCII bytes, first character in the lowest byte of word 5, padded with spaces),
'   then the n code words.
' Load marks each block's process loaded (stopped, with its priority and delay); Flash writes the first block's name
' and the time into the bootloader's EEPROM header. Both answer status 1 for a program that is not whole blocks of
' processes 1..4.
Public Class ClassADwin

    Public Enum eT11System
        Pro = 0
        Gold = 1
    End Enum

    Public Property DeviceNo As Short = 336
    Public Property RaiseException As Boolean = True
    Public Property ShowMessages As Boolean = True

    Private Declare Ansi Function ADboot Lib "adwin32.dll" (ByVal File As String, ByVal DeviceNo As Short, ByVal MemSize As Integer, ByVal MsgBox As Short) As Integer
    Private Declare Ansi Function ADBload Lib "adwin32.dll" (ByVal File As String, ByVal DeviceNo As Short, ByVal MsgBox As Short) As Short
    Private Declare Function AD_Test_Version Lib "adwin32.dll" Alias "Test_Version" (ByVal DeviceNo As Short) As Integer
    Private Declare Function ADGetT11System Lib "adwin32.dll" (ByVal DeviceNo As Short) As Integer
    Private Declare Function AD_Process_Status Lib "adwin32.dll" Alias "Process_Status" (ByVal ProcessNo As Short, ByVal DeviceNo As Short) As Integer
    Private Declare Function ADB_Start Lib "adwin32.dll" (ByVal ProcessNo As Short, ByVal DeviceNo As Short) As Short
    Private Declare Function ADB_Stop Lib "adwin32.dll" (ByVal ProcessNo As Short, ByVal DeviceNo As Short) As Short
    Private Declare Function Set_Data Lib "adwin32.dll" (ByRef Buffer As Integer, ByVal Typ As Short, ByVal DataNo As Short, ByVal Start As Integer, ByVal Count As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Get_Data Lib "adwin32.dll" (ByRef Buffer As Integer, ByVal Typ As Short, ByVal DataNo As Short, ByVal Start As Integer, ByVal Count As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function ADGetErrorCode Lib "adwin32.dll" () As Integer
    Private Declare Ansi Function ADGetErrorText Lib "adwin32.dll" (ByVal Code As Integer, ByVal Text As System.Text.StringBuilder, ByVal Length As Integer) As Integer

    Private Shared ReadOnly Sperre As New Object
    Private Shared ReadOnly TiCoModule As New Dictionary(Of Short, TiCoModul)

    Private Const TiCoModulAdresse As Integer = 1
    Private Const TreiberKennung As Integer = 30061972

    ' The co-processor of one device.
    Private Class TiCoModul
        Public Treiber As Integer = -1 ' type of the driver loaded as process 13: 0 Pro, 1 Gold, -1 none
        Public Par(80) As Integer
        Public Delay(4) As Integer
        Public Status(4) As Integer
        Public Flags() As Integer = {1, 1, 1, 1, 1} ' 1 not loaded, 0 loaded high, 3 loaded low
        Public CodeStart(4) As Integer
        Public CodeLaenge(4) As Integer
        Public EEPROM(1023) As Integer
        Public Reset As Integer = 1 ' 0 would mean the co-processor is held in reset
        Public Laenge203 As Integer
        Public Uhr As Stopwatch = Stopwatch.StartNew()
        Sub New()
            For i As Integer = 0 To EEPROM.Length - 1
                EEPROM(i) = 255
            Next
        End Sub
    End Class

    Private Function Modul() As TiCoModul
        If Not TiCoModule.ContainsKey(DeviceNo) Then TiCoModule(DeviceNo) = New TiCoModul
        Return TiCoModule(DeviceNo)
    End Function

    Private Function Pruefen(ByVal Ergebnis As Integer) As Integer
        Dim Code As Integer = ADGetErrorCode()
        If Code <> 0 Then
            Dim Text As New System.Text.StringBuilder(256)
            ADGetErrorText(Code, Text, 256)
            If ShowMessages Then MsgBox(Text.ToString, MsgBoxStyle.Exclamation)
            If RaiseException Then Throw New Exception(Text.ToString)
        End If
        Return Ergebnis
    End Function

    Public Function Test_Version() As Integer
        SyncLock Sperre
            Return Pruefen(AD_Test_Version(DeviceNo))
        End SyncLock
    End Function

    Public Sub Boot(ByVal File As String, ByVal MemSize As Integer)
        SyncLock Sperre
            Pruefen(ADboot(File, DeviceNo, MemSize, 0))
            Modul().Treiber = -1
        End SyncLock
    End Sub

    Public Function getT11System() As eT11System
        SyncLock Sperre
            Return CType(Pruefen(ADGetT11System(DeviceNo)), eT11System)
        End SyncLock
    End Function

    ' Process 14 is the driver's second process: it runs while the driver's process 13 runs.
    Public Function Process_Status(ByVal ProcessNo As Integer) As Integer
        SyncLock Sperre
            If ProcessNo = 14 Then
                Dim Status As Integer = Pruefen(AD_Process_Status(13, DeviceNo))
                Return If(Modul().Treiber >= 0, Status, 0)
            End If
            Return Pruefen(AD_Process_Status(CShort(ProcessNo), DeviceNo))
        End SyncLock
    End Function

    Public Function Load_Process(ByVal File As String) As Integer
        SyncLock Sperre
            Dim Ergebnis As Integer = Pruefen(ADBload(File, DeviceNo, 0))
            If Ergebnis = 1 Then
                For Each Zeile As String In IO.File.ReadAllLines(File)
                    If Zeile.Trim = "Driver Pro" Then Modul().Treiber = 0
                    If Zeile.Trim = "Driver Gold" Then Modul().Treiber = 1
                Next
            End If
            Return Ergebnis
        End SyncLock
    End Function

    Public Sub Start_Process(ByVal ProcessNo As Integer)
        SyncLock Sperre
            Pruefen(ADB_Start(CShort(ProcessNo), DeviceNo))
            If ProcessNo = 13 AndAlso Treiber_laeuft() Then
                ' A fresh driver: free lock, no reply, its identity.
                Schreiben(202, 10, {0, 0, 0, 0, Kennung(), TreiberKennung})
                Schreiben(201, 1, {0})
            End If
        End SyncLock
    End Sub

    Public Sub Stop_Process(ByVal ProcessNo As Integer)
        SyncLock Sperre
            Pruefen(ADB_Stop(CShort(ProcessNo), DeviceNo))
        End SyncLock
    End Sub

    Public Sub SetData_Integer(ByVal DataNo As Integer, ByVal Start As Integer, ByVal Count As Integer, ByVal Values() As Integer, ByVal Offset As Integer)
        SyncLock Sperre
            If Count > 0 Then
                Dim Puffer(Count - 1) As Integer
                Array.Copy(Values, Offset, Puffer, 0, Count)
                Pruefen(Set_Data(Puffer(0), 2, CShort(DataNo), Start, Count, DeviceNo))
            End If
            If DataNo = 203 Then Modul().Laenge203 = Start + Count - 1
            If DataNo = 202 AndAlso Treiber_laeuft() Then Treiber_antwortet(Start, Start + Count - 1)
        End SyncLock
    End Sub

    Public Sub GetData_Integer(ByVal DataNo As Integer, ByVal Start As Integer, ByVal Count As Integer, ByVal Values() As Integer, ByVal Offset As Integer)
        SyncLock Sperre
            If Count <= 0 Then Return
            Dim Puffer(Count - 1) As Integer
            Pruefen(Get_Data(Puffer(0), 2, CShort(DataNo), Start, Count, DeviceNo))
            Array.Copy(Puffer, 0, Values, Offset, Count)
        End SyncLock
    End Sub

#Region "The TiCo driver process"

    Private Function Treiber_laeuft() As Boolean
        Return Modul().Treiber >= 0 AndAlso AD_Process_Status(13, DeviceNo) = 1
    End Function

    Private Function Kennung() As Integer
        Return (Modul().Treiber << 16) Or 3
    End Function

    Private Function Lesen(ByVal DataNo As Short, ByVal Start As Integer, ByVal Count As Integer) As Integer()
        Dim Werte(Count) As Integer ' from index 1
        Get_Data(Werte(1), 2, DataNo, Start, Count, DeviceNo)
        Return Werte
    End Function

    Private Sub Schreiben(ByVal DataNo As Short, ByVal Start As Integer, ByVal Werte() As Integer)
        Set_Data(Werte(0), 2, DataNo, Start, Werte.Length, DeviceNo)
    End Sub

    ' Answers the write of Data_202[Von..Bis].
    Private Sub Treiber_antwortet(ByVal Von As Integer, ByVal Bis As Integer)
        Dim D() As Integer = Lesen(202, 1, 15)
        If Von <= 10 AndAlso Bis >= 10 AndAlso D(12) = 0 Then D(12) = D(10)
        If Von <= 11 AndAlso Bis >= 11 AndAlso D(11) = D(12) Then D(12) = 0
        Schreiben(202, 12, {D(12), 0, Kennung(), TreiberKennung})
        If Von > 9 OrElse Bis < 9 OrElse D(9) = 0 Then Return

        Dim Antwort(163) As Integer
        Antwort(1) = D(12)
        Antwort(2) = D(9)
        Antwort(3) = Kennung()
        If D(1) <> TiCoModulAdresse Then
            Antwort(4) = -2
        Else
            Befehl_ausfuehren(D(9), D(4), D(5), Antwort)
        End If
        Dim Reply(162) As Integer
        Array.Copy(Antwort, 1, Reply, 0, 163)
        Schreiben(201, 1, Reply)
        Schreiben(202, 9, {0})
    End Sub

    ' The commands of ClassTiCo.eBefehle; the payload goes to Antwort(4..).
    Private Sub Befehl_ausfuehren(ByVal Befehl As Integer, ByVal Zusatz1 As Integer, ByVal Zusatz2 As Integer, ByVal Antwort() As Integer)
        Dim M As TiCoModul = Modul()
        Select Case Befehl
            Case 1, 2 ' Load, Flash
                Dim Programm() As Integer = Lesen(203, 1, Math.Max(M.Laenge203, 1))
                Antwort(4) = Programm_pruefen(Programm, M.Laenge203)
                If Antwort(4) <> 0 Then Return
                If Befehl = 1 Then
                    Dim Pos As Integer = 1
                    While Pos <= M.Laenge203
                        Dim Nr As Integer = Programm(Pos)
                        M.Flags(Nr) = If(Programm(Pos + 1) = 0, 0, 3)
                        M.Delay(Nr) = Programm(Pos + 2)
                        M.CodeLaenge(Nr) = Programm(Pos + 3)
                        M.CodeStart(Nr) = Pos + 9
                        M.Status(Nr) = 0
                        Pos += 9 + Programm(Pos + 3)
                    End While
                Else
                    ' The bootloader's header: bytes 0..3 the time (seconds since 1970, most significant first),
                    ' 4..7 the header size, 8..27 the name, each group of 4 stored last character first.
                    Dim Kopf As Integer = If(M.Treiber = 1, 484, 100)
                    Dim Zeit As Integer = CInt((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalSeconds)
                    For i As Integer = 0 To 3
                        M.EEPROM(Kopf + i) = (Zeit >> (8 * (3 - i))) And 255
                        M.EEPROM(Kopf + 4 + i) = If(i = 3, 28, 0)
                    Next
                    For g As Integer = 0 To 4
                        For k As Integer = 0 To 3
                            M.EEPROM(Kopf + 8 + g * 4 + 3 - k) = (Programm(5 + g) >> (8 * k)) And 255
                        Next
                    Next
                End If
            Case 3 ' Set_Par: Par_1..80 are sent as 0..79, the delay of process Nr as 128+Nr
                If Zusatz1 >= 0 AndAlso Zusatz1 < 80 Then M.Par(Zusatz1 + 1) = Zusatz2
                If Zusatz1 >= 129 AndAlso Zusatz1 <= 132 Then M.Delay(Zusatz1 - 128) = Zusatz2
            Case 4 ' Get_Par_all
                For i As Integer = 1 To 80
                    Antwort(3 + i) = M.Par(i)
                Next
                For Nr As Integer = 1 To 4
                    Antwort(131 + Nr) = M.Delay(Nr)
                    Antwort(139 + Nr) = M.Status(Nr)
                    Antwort(147 + Nr) = M.Flags(Nr)
                Next
                Antwort(160) = M.Reset
            Case 5 ' Get_Auslastung: each running process takes its code plus 10 cycles in every period of its delay
                Dim Last As Integer = 0
                For Nr As Integer = 1 To 4
                    If M.Status(Nr) = 1 Then Last += CInt(Math.Min(100L, (10L + M.CodeLaenge(Nr)) * 100 \ Math.Max(M.Delay(Nr), 1)))
                Next
                Antwort(4) = Math.Min(Last, 100)
            Case 6, 7 ' Start_Process, Stop_Process
                If Zusatz1 >= 1 AndAlso Zusatz1 <= 4 AndAlso M.Flags(Zusatz1) <> 1 Then M.Status(Zusatz1) = If(Befehl = 6, 1, 0)
            Case 8 ' EEPROM read: address, count
                For i As Integer = 0 To Math.Min(Zusatz2, 160) - 1
                    Antwort(4 + i) = If(Zusatz1 + i >= 0 AndAlso Zusatz1 + i < M.EEPROM.Length, M.EEPROM(Zusatz1 + i), 255)
                Next
            Case 9 ' EEPROM write: address, value
                If Zusatz1 >= 0 AndAlso Zusatz1 < M.EEPROM.Length Then M.EEPROM(Zusatz1) = Zusatz2 And 255
            Case 10 ' Get_All_registers: the timer in microseconds, the program counter in the running process's code
                Dim Takt As Long = M.Uhr.ElapsedTicks * 1000000L \ Stopwatch.Frequency
                Antwort(4) = CInt(Takt And Integer.MaxValue)
                For Nr As Integer = 1 To 4
                    If M.Status(Nr) = 1 AndAlso M.CodeLaenge(Nr) > 0 Then
                        Antwort(5) = M.CodeStart(Nr) + CInt((Takt \ Math.Max(M.Delay(Nr), 1)) Mod M.CodeLaenge(Nr))
                        Exit For
                    End If
                Next
            Case 11 ' TiCo_Info: DX in MB, PM and DM in KB free
                Dim Code As Integer = 0
                For Nr As Integer = 1 To 4
                    If M.Flags(Nr) <> 1 Then Code += M.CodeLaenge(Nr)
                Next
                Antwort(4) = 16
                Antwort(5) = 128 - (Code * 4 + 1023) \ 1024
                Antwort(6) = 64
        End Select
    End Sub

    ' 0 for whole blocks of processes 1..4, else 1 (invalid processor number).
    Private Function Programm_pruefen(ByVal Programm() As Integer, ByVal Laenge As Integer) As Integer
        If Laenge < 9 Then Return 1
        Dim Pos As Integer = 1
        While Pos <= Laenge
            If Pos + 8 > Laenge OrElse Programm(Pos) < 1 OrElse Programm(Pos) > 4 Then Return 1
            If Programm(Pos + 3) < 0 OrElse Pos + 8 + Programm(Pos + 3) > Laenge Then Return 1
            Pos += 9 + Programm(Pos + 3)
        End While
        Return 0
    End Function

#End Region

End Class
