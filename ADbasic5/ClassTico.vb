''' <summary>
''' Drives the TiCo through an ADwin driver process by exchanging integer arrays: commands go to
''' data array 202, replies come from array 201 and binary images go to array 203. Each operation
''' claims the lock with Anforderung, writes the command with SchreibeBefehl, polls Ergebnis_Abholen
''' until the reply carries this instance's ID and command number, and releases the lock with
''' Freigabe in a Finally block. Replies fill the Ergebnis buffer: elements 1 to 3 hold ID, command
''' number and driver version, and the payload starts at element 4. The shared Treibertyp, set by
''' istRichtigerProzess, picks process numbers and EEPROM offsets, and the shared TiCoImReset blocks
''' start and stop.
''' </summary>
Public Class ClassTiCo

    ''' <summary>
    ''' Indexes into Ergebnis after a read from array 201; FehlerCode falls on the first payload
    ''' word at element 4.
    ''' </summary>
    Public Enum eData201 As Integer
        ErgebnisID = 1
        ErgebnisBefehlsNr
        ErgebnisTreiberVersion
        FehlerCode
    End Enum

    ''' <summary>
    ''' Slot numbers in array 202; slots 1 to 9 form the command block written by SchreibeBefehl,
    ''' and slots 10 to 15 are single handshake and identification slots.
    ''' </summary>
    Public Enum eData202 As Integer
        ModuleNr = 1
        TiCoNr = 2
        Befehl = 9
        Zusatz1 = 4
        Zusatz2 = 5
        Anforderung = 10
        Freigabe
        Sperre
        TimeoutCount
        Version
        Treiber
    End Enum


    Public Enum retTyp As Integer
        OK = 0
        ADwinError
        TiCoKommunikationsError
        TiCoFehlercode
        Fehler
        FalscherTreiber
    End Enum

    Private cADWin As ClassADwin
    ''' <summary>
    ''' Reply buffer used by all commands; each read overwrites it from element 1, so callers copy
    ''' the payload out before issuing the next command.
    ''' </summary>
    Private Ergebnis(1000) As Integer
    ''' <summary>
    ''' Timeout in milliseconds; the polling loops turn it into 10 tries spaced 100 ms apart.
    ''' </summary>
    Private Const cTimeout As Integer = 1000

    Public Enum eBefehle As Integer
        Load = 1
        Flash
        Set_Par
        Get_Par_all
        Get_Auslastung
        Start_Process
        Stop_Process
        Get_Enable_Bootloader
        Enable_Bootloader
        Get_All_registers
        TiCo_Info
    End Enum

    Public Enum eTreibertyp As Integer
        Pro
        Gold
    End Enum


    Class TiCoException
        Inherits Exception
        Sub New(ByVal Message As String)
            MyBase.New(Message)
        End Sub
    End Class


    Public ModulNr As Integer = 1

    ''' <summary>
    ''' Seeded from the lower 31 bits of the current ticks, which keeps the seed a non-negative
    ''' Integer.
    ''' </summary>
    Private R As New Random(CInt((Now.Ticks And 2147483647)))

    ''' <summary>
    ''' Identifies this instance in the lock slots and in replies, so that the lock owner and a
    ''' reply's sender can be told apart from other instances.
    ''' </summary>
    Private ID As Integer = R.Next()


    ''' <summary>
    ''' Must match the version the driver process reports: the low 16 bits of each reply header and
    ''' the low 8 bits of the Version slot.
    ''' </summary>
    Const AktuelleTreiberVersion As Integer = 3
    ''' <summary>
    ''' Shared across instances; overwritten by istRichtigerProzess and read to choose the
    ''' bootloader process number and the EEPROM start address.
    ''' </summary>
    Shared Treibertyp As eTreibertyp = eTreibertyp.Pro
    ''' <summary>
    ''' Shared; set from each Get_Par_All_and_Processstatus_TiCo reply and checked by
    ''' Start_Process_TiCo and Stop_Process_TiCo.
    ''' </summary>
    Shared TiCoImReset As Boolean = False

    Sub New(ByVal cADwin As ClassADwin)
        Me.cADWin = cADwin
    End Sub

    ''' <summary>
    ''' Writes a single value to one slot of array 202 through a one-element buffer.
    ''' </summary>
    Private Sub Data202Wert_schreiben(ByVal Pos As eData202, ByVal Wert As Integer)
        Dim temp(0) As Integer
        temp(0) = Wert
        cADWin.SetData_Integer(202, Pos, 1, temp, 0)
    End Sub

    Private Function Data202Wert_lesen(ByVal Pos As eData202) As Integer
        Dim temp(0) As Integer
        cADWin.GetData_Integer(202, Pos, 1, temp, 0)
        Return temp(0)
    End Function

    ''' <summary>
    ''' Polls array 201 every 100 ms, reading Laenge payload words plus the three header words into
    ''' Ergebnis from element 1. A nonzero ID means a reply is present. It is accepted only if the
    ''' ID and command number match and the low 16 bits of the version equal AktuelleTreiberVersion.
    ''' With a Timeout of 1000, tick starts at 10, so there are at most 10 reads and about 900 ms of
    ''' sleep before the timeout.
    ''' </summary>
    Private Function Ergebnis_Abholen(ByVal Befehl As eBefehle, ByVal Laenge As Integer, ByVal Timeout As Integer, Optional ByVal FehlerCode_Pruefen As Boolean = False) As retTyp
        Dim tick As Integer = CInt(Timeout / 100)

        While True

            ' Makes sure the error-code word at element 4 is read when it is checked for a command
            ' that has no payload.
            If FehlerCode_Pruefen And Laenge = 0 Then Laenge = 1
            cADWin.GetData_Integer(201, 1, Laenge + 3, Ergebnis, 1)
            If Ergebnis(eData201.ErgebnisID) > 0 Then
                If Ergebnis(eData201.ErgebnisID) <> ID Then Return retTyp.TiCoKommunikationsError
                If Ergebnis(eData201.ErgebnisBefehlsNr) <> Befehl Then Return retTyp.TiCoKommunikationsError
                If FehlerCode_Pruefen AndAlso Ergebnis(eData201.FehlerCode) <> 0 Then Return retTyp.TiCoFehlercode
                If (Ergebnis(eData201.ErgebnisTreiberVersion) And 65535) <> AktuelleTreiberVersion Then Return retTyp.FalscherTreiber
                Return retTyp.OK
            End If

            tick -= 1
            If tick <= 0 Then
                Debug.WriteLine("Timeout")
                Return retTyp.TiCoKommunikationsError
            End If
            Threading.Thread.Sleep(100)

        End While

    End Function

    ''' <summary>
    ''' Claims the lock by writing ID to the request slot and succeeds once the lock slot reads back
    ''' the same ID; the write is repeated on each of at most Timeout/100 tries.
    ''' </summary>
    Private Function Anforderung(ByVal Timeout As Integer) As retTyp
        Dim tick As Integer = CInt(Timeout / 100)

        While True

            Data202Wert_schreiben(eData202.Anforderung, ID)
            If Data202Wert_lesen(eData202.Sperre) = ID Then Return retTyp.OK

            tick -= 1
            If tick <= 0 Then
                Return retTyp.TiCoKommunikationsError
            End If

            Threading.Thread.Sleep(100)
        End While
    End Function


    ''' <summary>
    ''' Releases the lock by writing ID to the release slot; it must follow every successful
    ''' Anforderung, which is why callers run it in Finally.
    ''' </summary>
    Private Function Freigabe() As Boolean
        Data202Wert_schreiben(eData202.Freigabe, ID)
    End Function

    ''' <summary>
    ''' Fills elements 1 to 9 of a local buffer by slot number and writes them as one block. Slots
    ''' 3, 6, 7 and 8 go out as zero, and the TiCo number is always 1. Any exception from the write
    ''' becomes ADwinError.
    ''' </summary>
    Private Function SchreibeBefehl(ByVal Befehl As eBefehle, Optional ByVal Zusatz1 As Integer = 0, Optional ByVal Zusatz2 As Integer = 0) As retTyp
        Dim temp(20) As Integer

        temp(eData202.ModuleNr) = ModulNr
        temp(eData202.TiCoNr) = 1
        temp(eData202.Befehl) = Befehl
        temp(eData202.Zusatz1) = Zusatz1
        temp(eData202.Zusatz2) = Zusatz2
        Try
            cADWin.SetData_Integer(202, 1, 9, temp, 1)
            Return retTyp.OK
        Catch ex As Exception

        End Try
        Return retTyp.ADwinError
    End Function

    ''' <summary>
    ''' Requests 160 payload words, so Ergebnis holds 163 values. Parameters 1 to 80 are payload
    ''' words 1 to 80, global delays are words 129 to 132, process status is words 137 to 140 and
    ''' load flags are words 145 to 148. A zero in word 157 (element 160) means the TiCo is in
    ''' reset.
    ''' </summary>
    Public Function Get_Par_All_and_Processstatus_TiCo(ByVal AdwinDaten As ClassADwinTimer.ClassADwinDaten) As retTyp
        Dim ret As retTyp
        Try
            ret = Anforderung(cTimeout)
            If ret <> retTyp.OK Then Return ret
            Try
                ret = SchreibeBefehl(eBefehle.Get_Par_all)
                If ret = retTyp.OK Then ret = Ergebnis_Abholen(eBefehle.Get_Par_all, 160, cTimeout)
            Finally
                Freigabe()
            End Try
            If ret <> retTyp.OK Then Return ret

            For i As Integer = 1 To 80
                AdwinDaten.Parameter(i) = Ergebnis(i + 3)
            Next

            AdwinDaten.TiCoImReset = (Ergebnis(160) = 0)
            ' Copied to the shared flag so that later start and stop calls refuse to run while the
            ' TiCo is in reset.
            TiCoImReset = AdwinDaten.TiCoImReset

            For i As Integer = 1 To 4
                With AdwinDaten
                    .Globaldelay(i) = Ergebnis(131 + i)
                    .ProcessStatus(i) = Ergebnis(131 + i + 8)
                    If .TiCoImReset = True Then
                        .ProcessLoaded(i) = False
                        .ProcessHigh(i) = False
                    Else
                        ' The low two bits of the flag word decide: 0 or 2 mean loaded and high, 1
                        ' means not loaded, and 3 means loaded but not high; for example, a flag
                        ' word of 7 gives 3.
                        Select Case Ergebnis(131 + 16 + i) And 3
                            Case 0, 2
                                .ProcessLoaded(i) = True
                                .ProcessHigh(i) = True
                            Case 1
                                .ProcessLoaded(i) = False
                                .ProcessHigh(i) = False
                            Case 3
                                .ProcessLoaded(i) = True
                                .ProcessHigh(i) = False
                        End Select
                    End If
                End With
            Next
            Return ret
        Catch ex As Exception
            ' Any exception, including one raised while filling AdwinDaten, is reported as
            ' ADwinError.
            Return retTyp.ADwinError
        End Try
    End Function


    ''' <summary>
    ''' Reads 14 payload words and copies them into Registers(1) to Registers(14).
    ''' </summary>
    Public Function Get_All_Register_TiCo(ByVal AdwinDaten As ClassADwinTimer.ClassADwinDaten) As retTyp
        Try
            Dim ret As retTyp
            ret = Anforderung(cTimeout)
            If ret <> retTyp.OK Then Return ret
            Try
                ret = SchreibeBefehl(eBefehle.Get_All_registers)
                If ret = retTyp.OK Then ret = Ergebnis_Abholen(eBefehle.Get_All_registers, 14, cTimeout)
            Finally
                Freigabe()
            End Try
            If ret <> retTyp.OK Then Return ret

            For i As Integer = 1 To 14
                AdwinDaten.Registers(i) = Ergebnis(i + 3)
            Next

            Return ret
        Catch ex As Exception
            Return retTyp.ADwinError
        End Try
    End Function


    ''' <summary>
    ''' Fetches one payload word and stores it in AdwinDaten.Auslastung.
    ''' </summary>
    Public Function Get_Auslastung_TiCo(ByVal AdwinDaten As ClassADwinTimer.ClassADwinDaten) As retTyp
        Try
            Dim ret As retTyp

            ret = Anforderung(cTimeout)
            If ret <> retTyp.OK Then Return ret
            Try
                ret = SchreibeBefehl(eBefehle.Get_Auslastung)
                If ret = retTyp.OK Then ret = Ergebnis_Abholen(eBefehle.Get_Auslastung, 1, cTimeout)
            Finally
                Freigabe()
            End Try
            If ret <> retTyp.OK Then Return ret
            AdwinDaten.Auslastung = Ergebnis(4)
            Return ret
        Catch ex As Exception
            Return retTyp.ADwinError
        End Try
    End Function

    ''' <summary>
    ''' Refused with an info dialog while the last status read reported a reset; Nr goes out as the
    ''' first extra word, and no payload is expected.
    ''' </summary>
    Public Function Start_Process_TiCo(ByVal Nr As Integer) As retTyp
        If TiCoImReset Then
            InfoDialog(eInfo.TiCo_Im_Reset)
            Return retTyp.Fehler
        End If
        Try
            Dim ret As retTyp
            ret = Anforderung(cTimeout)
            If ret = retTyp.OK Then
                Try
                    ret = SchreibeBefehl(eBefehle.Start_Process, Nr)
                    If ret = retTyp.OK Then ret = Ergebnis_Abholen(eBefehle.Start_Process, 0, cTimeout)
                Finally
                    Freigabe()
                End Try
            End If
            Return ret
        Catch ex As Exception
            Return retTyp.ADwinError
        End Try
    End Function

    Public Function Stop_Process_TiCo(ByVal Nr As Integer) As retTyp
        ' Same reset check as Start_Process_TiCo, but without a dialog.
        If TiCoImReset Then Return retTyp.Fehler
        Try
            Dim ret As retTyp
            ret = Anforderung(cTimeout)
            If ret = retTyp.OK Then
                Try
                    ret = SchreibeBefehl(eBefehle.Stop_Process, Nr)
                    If ret = retTyp.OK Then ret = Ergebnis_Abholen(eBefehle.Stop_Process, 0, cTimeout)
                Finally
                    Freigabe()
                End Try
            End If
            Return ret
        Catch ex As Exception
            Return retTyp.ADwinError
        End Try
    End Function


    Public Function Set_Delay_TiCo(ByVal Nr As Integer, ByVal Delay As Integer) As retTyp
        Try
            Dim ret As retTyp
            ret = Anforderung(cTimeout)
            If ret = retTyp.OK Then
                Try
                    ' A delay is sent as parameter 128 + Nr, which is where
                    ' Get_Par_All_and_Processstatus_TiCo reads it back; for example, Nr 2 writes
                    ' parameter 130.
                    ret = SchreibeBefehl(eBefehle.Set_Par, 128 + Nr, Delay)
                    If ret = retTyp.OK Then ret = Ergebnis_Abholen(eBefehle.Set_Par, 0, cTimeout)
                Finally
                    Freigabe()
                End Try
            End If
            Return ret
        Catch ex As Exception

        End Try
        Return retTyp.ADwinError
    End Function


    Public Function Set_Par_TiCo(ByVal par_nr As Integer, ByVal new_value As Integer) As retTyp
        Try
            Dim ret As retTyp
            ret = Anforderung(cTimeout)
            If ret = retTyp.OK Then
                Try
                    ' par_nr is sent less one, so parameter 1 goes out as 0.
                    ret = SchreibeBefehl(eBefehle.Set_Par, par_nr - 1, new_value)
                    If ret = retTyp.OK Then ret = Ergebnis_Abholen(eBefehle.Set_Par, 0, cTimeout)
                Finally
                    Freigabe()
                End Try
            End If
            Return ret
        Catch ex As Exception
        End Try
        Return retTyp.ADwinError
    End Function

    ''' <summary>
    ''' Reads five payload words and scales the first three to bytes; for example, 2 in Ergebnis(4)
    ''' gives 2097152 for Mem_DX, and 64 in Ergebnis(5) gives 65536 for Mem_PM.
    ''' </summary>
    Public Function Tico_Info(ByVal AdwinDaten As ClassADwinTimer.ClassADwinDaten) As retTyp
        Try
            Dim ret As retTyp
            ret = Anforderung(cTimeout)
            If ret = retTyp.OK Then
                Try
                    ret = SchreibeBefehl(eBefehle.TiCo_Info)
                    If ret = retTyp.OK Then ret = Ergebnis_Abholen(eBefehle.TiCo_Info, 5, cTimeout)
                Finally
                    Freigabe()
                End Try

                If ret = retTyp.OK Then
                    ' A value of 2048 or more overflows Integer here, and the exception ends in
                    ' ADwinError.
                    AdwinDaten.Mem_DX = Ergebnis(4) * 1024 * 1024
                    AdwinDaten.Mem_PM = Ergebnis(5) * 1024
                    AdwinDaten.Mem_DM = Ergebnis(6) * 1024
                End If

            End If
            Return ret
        Catch ex As Exception
        End Try
        Return retTyp.ADwinError
    End Function


    ''' <summary>
    ''' The target process number depends on the shared driver type: 55 for Pro and 127 for Gold.
    ''' Any other value returns Fehler before the lock is taken. enable goes out as 1 or 0 in the
    ''' second extra word.
    ''' </summary>
    Public Function Enable_Bootloader_TiCo(ByVal enable As Boolean) As retTyp
        Dim Prozessnr As Integer = 0
        If Treibertyp = eTreibertyp.Pro Then Prozessnr = 55
        If Treibertyp = eTreibertyp.Gold Then Prozessnr = 127
        If Prozessnr = 0 Then Return retTyp.Fehler
        Try
            Dim ret As retTyp
            ret = Anforderung(cTimeout)
            If ret = retTyp.OK Then
                Try
                    ret = SchreibeBefehl(eBefehle.Enable_Bootloader, Prozessnr, IIf(enable, 1, 0))
                    If ret = retTyp.OK Then ret = Ergebnis_Abholen(eBefehle.Enable_Bootloader, 0, cTimeout)
                Finally
                    Freigabe()
                End Try
            End If
            Return ret
        Catch ex As Exception
        End Try
        Return retTyp.ADwinError
    End Function

    ''' <summary>
    ''' Queries the same process with extra word 1 and reads one payload word; only a value of 1
    ''' sets enabled to True, and on failure enabled is left unchanged.
    ''' </summary>
    Public Function Get_Enable_Bootloader_TiCo(ByRef enabled As Boolean) As retTyp
        Dim Prozessnr As Integer = 0
        If Treibertyp = eTreibertyp.Pro Then Prozessnr = 55
        If Treibertyp = eTreibertyp.Gold Then Prozessnr = 127
        If Prozessnr = 0 Then Return retTyp.Fehler
        Try
            Dim ret As retTyp
            ret = Anforderung(cTimeout)
            If ret = retTyp.OK Then
                Try
                    ret = SchreibeBefehl(eBefehle.Get_Enable_Bootloader, Prozessnr, 1)
                    If ret = retTyp.OK Then ret = Ergebnis_Abholen(eBefehle.Get_Enable_Bootloader, 1, cTimeout)
                    If ret = retTyp.OK Then enabled = (Ergebnis(4) = 1)
                Finally
                    Freigabe()
                End Try
            End If
            Return ret
        Catch ex As Exception
        End Try
        Return retTyp.ADwinError
    End Function

    ''' <summary>
    ''' Sends Adresse and Anzahl as extra words and waits for Anzahl payload words, which stay in
    ''' Ergebnis from element 4 for the caller.
    ''' </summary>
    Public Function Get_EEProm_Werte(ByVal Adresse As Integer, ByVal Anzahl As Integer) As retTyp
        Try
            Dim ret As retTyp
            ret = Anforderung(cTimeout)
            If ret = retTyp.OK Then
                Try
                    ret = SchreibeBefehl(eBefehle.Get_Enable_Bootloader, Adresse, Anzahl)
                    If ret = retTyp.OK Then ret = Ergebnis_Abholen(eBefehle.Get_Enable_Bootloader, Anzahl, cTimeout)
                Finally
                    Freigabe()
                End Try
            End If
            Return ret
        Catch ex As Exception
        End Try
        Return retTyp.ADwinError
    End Function

    Public Function GetFileNameAndDate() As String
        'siehe TicoDef.h   EEPROM_Header_TiCo

        'TiCoHeader
        '00 Header-Id (1)            4
        '04 Header-Groesse           4
        '08 Dateneintraege (10)      4*100
        '12 Daten-CRC                4
        '16 Header-CRC               4

        'Jeder Dateneintrag besteht aus:
        '00 DataID                   4
        '04 Daten-Groesse            4
        '08 Dateiname                64
        '12 Prozessnr                4
        '16 Adresse                  4
        '20 Programmgroesse          4
        '24 DataCheckSum             4
        '28 Datum                    4
        '32 Zeit                     4

        Dim s As String = ""
        Try
            Dim StartAdr = 0
            ' The EEPROM start address depends on the shared driver type; with an unknown type,
            ' the result is an empty string.
            If Treibertyp = eTreibertyp.Pro Then StartAdr = 100
            If Treibertyp = eTreibertyp.Gold Then StartAdr = 484

            If StartAdr = 0 Then Return s
            ' Reads 28 words from StartAdr; they land in Ergebnis from element 4.
            If Get_EEProm_Werte(StartAdr, 28) <> retTyp.OK Then
                Return s
            End If

            Dim i As Integer
            Dim j As Integer

            ' Takes 20 characters from the low bytes of payload words i+j+1, reversing each group
            ' of four, so words 12, 11, 10 and 9 give the first four characters. A byte of 255
            ' ends the whole call with an empty string.
            For i = 8 To 24 Step 4
                For j = 3 To 0 Step -1
                    Dim Asci = Ergebnis(4 + i + j) And 255
                    If Asci = 255 Then Return ""
                    s = s & Chr(Asci)
                Next
            Next
            Dim ZeitCode As Integer = 0
            ' Builds seconds after 1970 UTC from the low bytes of payload words 1 to 4, most
            ' significant first; for example, bytes 0, 0, 1, 44 give 300. A first byte of 128 or
            ' more overflows Integer, and the Catch returns ???.
            For i = 0 To 3
                ZeitCode = ZeitCode * 256
                Dim Code = Ergebnis(4 + i) And 255
                ZeitCode = ZeitCode + Code
            Next
            Dim epoch As DateTime = New DateTime(1970, 1, 1)
            Dim Zeit As DateTime = epoch.AddSeconds(ZeitCode)
            Zeit = DateTime.SpecifyKind(Zeit, DateTimeKind.Utc)
            s = s & "   " & Zeit.ToLocalTime.ToString
        Catch
            s = "???"
        End Try

        Return s
    End Function

    ''' <summary>
    ''' Reads the file as little-endian 32-bit words into puffer from element 1. A file above 32768
    ''' words returns Fehler, and trailing bytes short of a full word are dropped by the integer
    ''' division.
    ''' </summary>
    Private Function Load_Bin(ByVal Dateiname As String, Optional ByVal Befehl As eBefehle = eBefehle.Load) As retTyp
        Dim puffer(32768) As Integer
        Dim txt As String = ""
        Dim laenge As Integer
        Try
            If Not FileExists(Dateiname) Then Return retTyp.Fehler
            Using Fs As New System.IO.FileStream(Dateiname, IO.FileMode.Open, IO.FileAccess.Read), Br As New IO.BinaryReader(Fs)
                If Fs.Length / 4 > 32768 Then Return retTyp.Fehler
                laenge = CInt(Fs.Length \ 4)
                Dim i As Integer
                For i = 1 To laenge
                    puffer(i) = Br.ReadInt32
                Next
            End Using
        Catch ex As Exception
            Return retTyp.Fehler
        End Try


        Try
            Dim ret As retTyp
            ret = Anforderung(cTimeout)
            If ret = retTyp.OK Then
                Try
                    ' The image is written to array 203 before the command is issued; the reply
                    ' wait of 5000 ms allows up to 50 reads.
                    cADWin.SetData_Integer(203, 1, laenge, puffer, 1)
                    ret = SchreibeBefehl(Befehl)
                    If ret = retTyp.OK Then ret = Ergebnis_Abholen(Befehl, 1, 5000)
                    If ret = retTyp.OK Then
                        ' Maps the status word to a message; any nonzero code turns the result
                        ' into TiCoFehlercode.
                        Select Case Ergebnis(4)
                            Case 0 : txt = ""
                            Case 1 : txt = "Invalid processor number !"
                            Case 2 : txt = "Program memory too small !"
                            Case 3 : txt = "Data memory too small !"
                            Case 4 : txt = "Programm and data memory to small !"
                            Case 5 : txt = "Password wrong !"
                            Case 6 : txt = "DRAM memory too small !"
                            Case 7 : txt = "EEPROM to small !"
                            Case -2 : txt = "No TiCo found at this module address !"
                            Case Else : txt = "unknown No.:" & Ergebnis(4).ToString
                        End Select
                        If Ergebnis(4) <> 0 Then ret = retTyp.TiCoFehlercode
                    End If
                Finally
                    Freigabe()
                End Try
                ' Runs after the release whenever the lock was obtained, with empty text when no
                ' status was mapped.
                Fehlermeldung(eFehlermelung.TiCo_Fehler, txt)
            End If
            Return ret
        Catch ex As Exception
            ' Exceptions during the transfer are reported and end in ADwinError.
            Fehlermeldung(ex)
        End Try
        Return retTyp.ADwinError
    End Function

    ''' <summary>
    ''' Clears the identification slot, waits 10 ms and expects the driver process to have put its
    ''' fixed marker back. The Version slot carries the driver type in its upper 16 bits and the
    ''' version in its low 8 bits; for example, &amp;H00010003 is Gold version 3. The shared
    ''' Treibertyp is updated even when the check then fails.
    ''' </summary>
    Public Function istRichtigerProzess(ByVal Treibertyp As eTreibertyp) As Boolean
        Try
            Data202Wert_schreiben(eData202.Treiber, 0)
            Threading.Thread.Sleep(10)
            If Data202Wert_lesen(eData202.Treiber) <> 30061972 Then Return (False)
            Dim i As Integer = Data202Wert_lesen(eData202.Version)
            ClassTiCo.Treibertyp = CType(i >> 16, ClassTiCo.eTreibertyp)
            If i >> 16 <> Treibertyp Then Return (False)
            If (i And 255) <> AktuelleTreiberVersion Then Return (False)
        Catch
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Load and Flash both use Load_Bin and differ only in the command sent.
    ''' </summary>
    Public Function LoadProcess_TiCo(ByVal Dateiname As String) As retTyp
        Return Load_Bin(Dateiname, eBefehle.Load)
    End Function

    Public Function FlashProcess_TiCo(ByVal Dateiname As String) As retTyp
        Return Load_Bin(Dateiname, eBefehle.Flash)
    End Function
End Class

''' <summary>
''' Groups an editor window, a file name and a project entry; the constructor only stores them.
''' </summary>
Public Class ClassTiCoScan
    Public EditorForm As FEditorFenster = Nothing
    Public Dateiname As String
    Public Projekteintrag As FProject.ClassProjektEintrag
    Sub New(ByVal EditorForm As FEditorFenster, ByVal Dateiname As String, ByVal Projekteintrag As FProject.ClassProjektEintrag)
        Me.EditorForm = EditorForm
        Me.Dateiname = Dateiname
        Me.Projekteintrag = Projekteintrag
    End Sub
End Class
