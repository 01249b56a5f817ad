' Polls an ADwin device in the background every 200 ms while switched on and hands the values to
' the owning form as events on its UI thread. Each tick starts ADwinDaten_lesen through a
' delegate's BeginInvoke unless a read is still running. On completion, the callback marshals
' ADwinDatenLesen_istBeendet onto the form, which raises Neue_Daten or stops the timer. ADwinDaten
' is a single shared buffer that the worker fills and the events pass out, so handlers should read
' it before the next tick overwrites it. ADwin_DatenLesenTaskAktiv is what keeps reads from
' overlapping.
Option Strict On
Public Class ClassADwinTimer
    'Timer for reading ADwin_Data
    Private BesitzerForm As Form
    Private Timer As System.Windows.Forms.Timer
    Public TimingInformation As Boolean = False 'wenn true, wird Timing der Information auch mitgelesen. 
    'bedarf viel Rechenzeit, deswegen vorsichtshalber vorerst nur auf True bei der Laborzelleninformation gesetzt.

    Public ADwin As New ClassADwin
    Public ADwinDaten As New ClassADwinDaten
    Private Durchgangszaehler As Integer
    ''' <summary>
    ''' Container for one reading; the arrays are sized by inclusive upper bounds, so Parameter and
    ''' FParameter hold 81 entries and the process arrays hold 16.
    ''' </summary>
    Public Class ClassADwinDaten
        Public Parameter(0 To 80) As Integer
        Public FParameter(0 To 80) As Single
        Public FPar_Stellen(0 To 80) As Integer  'floating point accuracy (in case of single precision it is about eight)
        'the number of displayed decimal digits is limited to this value
        Public Auslastung As Integer
        Public Mem_DM As Integer
        Public Mem_DX As Integer
        Public Mem_EM As Integer
        Public Mem_PM As Integer
        Public Mem_Transputer As Integer
        Public Sub New()
            For i As Integer = 0 To 80
                ' -40 is only the starting entry; FPar_Darstellung replaces it with the value's
                ' own magnitude on its first call.
                FPar_Stellen(i) = -40
            Next
        End Sub
        ''' <summary>
        ''' Picks a fixed or exponential format from the rounded decimal logarithm of the value,
        ''' e.g. 123.456 gives Log10 about 2.09, CInt 2, format f5, "123.45600"; 0.00123 gives about
        ''' -2.91, CInt -3, format f10; 5000000 gives about 6.7, CInt 7, format E6.
        ''' </summary>
        Public Function FPar_Darstellung(ByVal index As Integer) As String
            'the string which is used for presentation,
            Dim val As Single = FParameter(index)
            ' Infinity and NaN return before the Try block, so FPar_Stellen keeps its old entry
            ' for them.
            If Single.IsInfinity(val) Then Return "#INF"
            If Single.IsNaN(val) Then Return "#NAN"
            Dim accuracy As Integer = FPar_Stellen(index)
            Try
                ' Log10 of zero would be negative infinity, so zero is treated as magnitude 0 and
                ' shown as "0.0000000".
                If val = 0 Then
                    accuracy = 0
                Else
                    accuracy = CInt(Math.Log10(Math.Abs(val)))
                End If
                If accuracy >= 7 Or accuracy < -4 Then Return val.ToString("E6")
                If accuracy >= 0 Then
                    If accuracy < 7 Then
                        Return val.ToString("f" & (7 - (accuracy)).ToString)
                    Else
                        Return val.ToString("f0")
                    End If
                Else
                    Return val.ToString("f" & (7 + Math.Abs(accuracy)).ToString)
                End If
            Finally
                ' Runs on every return path inside Try, so FPar_Stellen always holds the last
                ' magnitude computed for that index.
                FPar_Stellen(index) = accuracy
            End Try
        End Function
        Public Globaldelay(0 To 15) As Integer
        Public ProcessStatus(0 To 15) As Integer
        Public ProcessLoaded(0 To 15) As Boolean
        Public ProcessHigh(0 To 15) As Boolean
        Public Processor_Type As Short
        Public DebugInfo(0 To 15) As Integer
        Public DebugFehlerVorhanden As Boolean
        Public TimingDaten(0 To 200) As Integer
        Public Registers(0 To 14) As Integer
        Public TiCoImReset As Boolean

    End Class
    Public Event Timer_hat_sich_abgeschaltet(ByVal Sender As ClassADwinTimer)
    Public Event Neue_Daten(ByVal Sender As ClassADwinTimer, ByVal Daten As ClassADwinDaten)
    Private IntTransferArr(0 To 32) As Integer
    ''' <summary>
    ''' Field initializers run in declaration order, so ADwin above already exists when it is handed
    ''' to ClassTiCo here.
    ''' </summary>
    Public cTiCo As New ClassTiCo(ADwin)
    Public Sub New(ByVal F As Form)
        BesitzerForm = F
        Timer = New System.Windows.Forms.Timer()
        Timer.Interval = 200
        AddHandler Timer.Tick, AddressOf Timer_Tick
        ADwin.RaiseException = True
    End Sub
    Public Sub AllesLesen()
        Durchgangszaehler = 10
    End Sub
    ''' <summary>
    ''' Setting the property always resets Durchgangszaehler to 10. Switching the timer on clears
    ''' the TiCo error counter, and only a change from on to off raises Timer_hat_sich_abgeschaltet.
    ''' </summary>
    Public Property Timer_ist_an As Boolean
        Get
            Return Timer.Enabled
        End Get
        Set(ByVal value As Boolean)
            Dim timer_war_vorher_an As Boolean = Timer.Enabled
            Durchgangszaehler = 10
            If value Then TiCoFehlerzaehler = 0
            Timer.Enabled = value
            If timer_war_vorher_an <> value And value = False Then
                RaiseEvent Timer_hat_sich_abgeschaltet(Me)
            End If
        End Set
    End Property
    Private TiCoFehlerzaehler As Integer = 0
    Public Enum eDatenErgebnis
        DatenGelesen
        DatenNichtGelesen
        Fehler
        FalscherTreiber
    End Enum

    Private ErgebnisADwinDaten_lesen As eDatenErgebnis
    Private ADwin_DatenLesenTaskAktiv As Boolean = False
    ''' <summary>
    ''' Runs on the form's thread via Invoke. The Finally block releases the busy flag whatever the
    ''' result, so the next tick can start a new read.
    ''' </summary>
    Private Sub ADwinDatenLesen_istBeendet()
        Try
            If Not Timer.Enabled Then Return 'Reading was finished with timer off (at the moment this can only happen if a new file was loaded into buffer
            If ErgebnisADwinDaten_lesen = eDatenErgebnis.DatenGelesen Then
                RaiseEvent Neue_Daten(Me, ADwinDaten)
            End If
            ' Fehler and FalscherTreiber both switch the timer off directly instead of through the
            ' property, so the error counter is left as it is; only FalscherTreiber also reports a
            ' message.
            If ErgebnisADwinDaten_lesen = eDatenErgebnis.Fehler Then
                Timer.Enabled = False
                RaiseEvent Timer_hat_sich_abgeschaltet(Me)
            End If
            If ErgebnisADwinDaten_lesen = eDatenErgebnis.FalscherTreiber Then
                Timer.Enabled = False
                Fehlermeldung(eFehlermelung.Falscher_TiCoTreiber, "")
                RaiseEvent Timer_hat_sich_abgeschaltet(Me)
            End If
        Finally
            ADwin_DatenLesenTaskAktiv = False
        End Try
    End Sub

    ''' <summary>
    ''' EndInvoke must be called on the same delegate that started the read, which is why Timer_Tick
    ''' passes the delegate itself as AsyncState.
    ''' </summary>
    Private Sub AdwinDaten_gelesen_Callback(ByVal ar As System.IAsyncResult)
        Try
            CType(ar.AsyncState, ADwinDaten_lesen_Task).EndInvoke(ar)
            BesitzerForm.Invoke(New MethodInvoker(AddressOf ADwinDatenLesen_istBeendet))
        Catch ex As Exception
        End Try
    End Sub
    Private Delegate Sub ADwinDaten_lesen_Task(ByVal DeviceNo As Short, ByVal ModulNr As Integer)
    ''' <summary>
    ''' Runs on a thread-pool thread. The three TiCo reads are chained so that each runs only if the
    ''' previous one returned OK, and the first non-OK code decides the result.
    ''' </summary>
    Private Sub ADwinDaten_lesen(ByVal DeviceNo As Short, ByVal ModulNr As Integer)
        Dim tmpADwin As New ClassADwin
        tmpADwin.DeviceNo = DeviceNo
        cTiCo.ModulNr = ModulNr
        Try
            Dim ret As ClassTiCo.retTyp = cTiCo.Get_Par_All_and_Processstatus_TiCo(ADwinDaten)
            If ret = ClassTiCo.retTyp.OK Then ret = cTiCo.Get_All_Register_TiCo(ADwinDaten)
            If ret = ClassTiCo.retTyp.OK Then ret = cTiCo.Get_Auslastung_TiCo(ADwinDaten)
            Select Case ret
                Case ClassTiCo.retTyp.ADwinError
                    ErgebnisADwinDaten_lesen = eDatenErgebnis.Fehler
                    Return
                Case ClassTiCo.retTyp.OK
                    TiCoFehlerzaehler = 0
                    ErgebnisADwinDaten_lesen = eDatenErgebnis.DatenGelesen
                    Return
                Case ClassTiCo.retTyp.FalscherTreiber
                    ErgebnisADwinDaten_lesen = eDatenErgebnis.FalscherTreiber
                    Return
                Case Else
                    TiCoFehlerzaehler += 1
                    ErgebnisADwinDaten_lesen = eDatenErgebnis.DatenNichtGelesen
                    ' Only OK and switching the timer on reset the counter, so this takes three
                    ' failing reads in a row; ADwinError and FalscherTreiber stop the timer at once
                    ' without touching it.
                    If TiCoFehlerzaehler >= 3 Then ErgebnisADwinDaten_lesen = eDatenErgebnis.Fehler
                    Return
            End Select
        Catch ex As Exception
            ErgebnisADwinDaten_lesen = eDatenErgebnis.Fehler
        End Try
    End Sub
    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As EventArgs)
        If ADwin_DatenLesenTaskAktiv Then Return 'wenn noch Asynchron gelesen wird, dann nicht nochmal
        Dim mt As New ADwinDaten_lesen_Task(AddressOf ADwinDaten_lesen)
        mt.BeginInvoke(ADwin.DeviceNo, FCompilerOptions.intModulAddress, AddressOf AdwinDaten_gelesen_Callback, mt)
        ' The flag is set on the UI thread right after BeginInvoke, and the completion handler can
        ' only clear it later through Invoke on that same thread.
        ADwin_DatenLesenTaskAktiv = True
    End Sub
    ''' <summary>
    ''' Polls Process_Status up to eleven times at 100 ms intervals, about 1.1 s at most, and stops
    ''' as soon as it reports a nonzero status.
    ''' </summary>
    Public Sub Clear_Process(ByVal Processno As Short)
        Dim zaehler As Integer
        For zaehler = 0 To 10
            If ADwin.Process_Status(Processno) <> 0 Then Exit For
            System.Threading.Thread.Sleep(100)
            If zaehler = 10 Then Return
        Next
    End Sub
End Class
