' Wraps the adwin32.dll native library for one device chosen by DeviceNo, and adds shared helpers
' that list the known device numbers and identify each device's connection. Every instance method
' follows one pattern: it calls a native function with DeviceNo, then calls CheckForErrors, which
' reads the library's error code and turns it into an AdwinException. Native return values are
' otherwise not inspected. An AdwinException passes through unchanged, while any other exception
' is replaced by an AdwinException naming the method. The class keeps no state besides DeviceNo,
' so it enforces no order between Boot, LoadProcess, StartProcess and the data calls.
Imports Microsoft.Win32

Namespace Adwin
<CLSCompliant(True)> _
Public Class AdwinClass

    ''' <summary>
    ''' Device number passed to every native call; it starts at 0, and the setter's range check
    ''' applies only when a value is assigned.
    ''' </summary>
    Private deviceNummer As Short
    ''' <summary>
    ''' DeviceNoMin and DeviceNoMax bound the values the DeviceNo setter accepts; the maximum equals
    ''' Short.MaxValue.
    ''' </summary>
    Public Const DeviceNoMin As Short = 1
    Public Const DeviceNoMax As Short = 32767

#Region "DllImport"

    ''' <summary>
    ''' Type codes passed as the dataType argument of the data and fifo calls so the library knows
    ''' how to read the buffer; only the Long and Float codes are used below.
    ''' </summary>
    Private Enum DataType As Short
        DataTypeLong = 2
        DataTypeFloat = 5
        DataTypeDouble = 6
    End Enum

    Private Declare Function Get_Known_Deviceno Lib "adwin32.dll" (ByRef devices As Short, ByRef count As Integer) As Short
    Private Declare Function ADGetConnectionTyp Lib "adwin32.dll" (ByVal deviceNo As Short) As Integer
    Private Declare Function get_dev_id Lib "adwin32.dll" (ByVal deviceNo As Short, ByRef valA As Integer) As Integer
    Private Declare Function AD_Memory_all_byte Lib "adwin32.dll" (ByVal memorytype As Short, ByVal deviceNo As Short) As Integer

    ' Fehlerdiagnose:
    Private Declare Function ADGetErrorCode Lib "adwin32.dll" () As Integer
    ''' <summary>
    ''' The caller supplies a preallocated string buffer and its length; CheckForErrors uses the
    ''' return value as the text length.
    ''' </summary>
    Private Declare Function ADGetErrorText Lib "adwin32.dll" (ByVal errorCode As Integer, ByVal text As String, ByVal laenge As Integer) As Integer

    ' Bootfunktionen:
    Private Declare Function ADboot Lib "adwin32.dll" (ByVal filename As String, ByVal deviceNo As Short, ByVal memsize As Integer, ByVal msgbox As Short) As Integer

    ' Verwaltungsfunktionen:
    Private Declare Function ADBload Lib "adwin32.dll" (ByVal filename As String, ByVal deviceNo As Short, ByVal msgbox As Short) As Short
    Private Declare Function ADB_Start Lib "adwin32.dll" (ByVal processNo As Short, ByVal deviceNo As Short) As Short
    Private Declare Function ADB_Stop Lib "adwin32.dll" (ByVal processNo As Short, ByVal deviceNo As Short) As Short

    ' Parameterbearbeitung:
    Private Declare Function Set_ADBPar Lib "adwin32.dll" (ByVal index As Short, ByVal value As Integer, ByVal deviceNo As Short) As Short
    Private Declare Function Set_ADBFPar Lib "adwin32.dll" (ByVal index As Short, ByVal value As Single, ByVal deviceNo As Short) As Short
    Private Declare Function Get_ADBPar Lib "adwin32.dll" (ByVal index As Short, ByVal deviceNo As Short) As Integer
    Private Declare Function Get_ADBFPar Lib "adwin32.dll" (ByVal index As Short, ByVal deviceNo As Short) As Single

    ' Datenfunktionen:
    Private Declare Function Set_Data_Long Lib "adwin32.dll" Alias "Set_Data" (ByRef data As Integer, ByVal dataType As Short, _
                            ByVal dataNo As Short, ByVal startIndex As Integer, ByVal count As Integer, ByVal deviceNo As Short) As Short
    ''' <summary>
    ''' Each Long/Float pair binds to one native export through Alias and differs only in the
    ''' element type passed by reference; the matching DataType code must be passed with it.
    ''' </summary>
    Private Declare Function Set_Data_Float Lib "adwin32.dll" Alias "Set_Data" (ByRef data As Single, ByVal dataType As Short, _
                            ByVal dataNo As Short, ByVal startIndex As Integer, ByVal count As Integer, ByVal deviceNo As Short) As Short
    Private Declare Function Get_Data_Long Lib "adwin32.dll" Alias "Get_Data" (ByRef data As Integer, ByVal dataType As Short, _
                            ByVal dataNo As Short, ByVal startIndex As Integer, ByVal count As Integer, ByVal deviceNo As Short) As Short
    Private Declare Function Get_Data_Float Lib "adwin32.dll" Alias "Get_Data" (ByRef data As Single, ByVal dataType As Short, _
                            ByVal dataNo As Short, ByVal startIndex As Integer, ByVal count As Integer, ByVal deviceNo As Short) As Short

    Private Declare Function Get_Data_Length Lib "adwin32.dll" (ByVal dataNo As Short, ByVal deviceNo As Short) As Integer

    ' Fifofunktionen:
    Private Declare Function Set_Fifo_Long Lib "adwin32.dll" Alias "Set_Fifo" (ByRef data As Integer, ByVal dataType As Short, _
                             ByVal fifoNo As Short, ByVal count As Integer, ByVal deviceNo As Short) As Short
    Private Declare Function Set_Fifo_Float Lib "adwin32.dll" Alias "Set_Fifo" (ByRef data As Single, ByVal dataType As Short, _
                             ByVal fifoNo As Short, ByVal count As Integer, ByVal deviceNo As Short) As Short
    Private Declare Function Get_Fifo_Long Lib "adwin32.dll" Alias "Get_Fifo" (ByRef data As Integer, ByVal dataType As Short, _
                             ByVal fifoNo As Short, ByVal count As Integer, ByVal deviceNo As Short) As Short
    Private Declare Function Get_Fifo_Float Lib "adwin32.dll" Alias "Get_Fifo" (ByRef data As Single, ByVal dataType As Short, _
                             ByVal fifoNo As Short, ByVal count As Integer, ByVal deviceNo As Short) As Short
    Private Declare Function Get_Fifo_Count Lib "adwin32.dll" (ByVal fifoNo As Short, ByVal deviceNo As Short) As Integer
    Private Declare Function Get_Fifo_Empty Lib "adwin32.dll" (ByVal fifoNo As Short, ByVal deviceNo As Short) As Integer
    Private Declare Function Clear_Fifo Lib "adwin32.dll" (ByVal fifoNo As Short, ByVal deviceNo As Short) As Short

#End Region

    Public Enum CPUs
        T11 = 11
        T10 = 10
        T9 = 9
    End Enum

    ''' <summary>
    ''' Immutable pairing of a CPUs value with its name and boot file name; CpuName is the enum
    ''' member name, for example "T10".
    ''' </summary>
    Public Class Cpu
        Private _cpu As CPUs
        Public Sub New(ByVal Cpu As CPUs)
            _cpu = Cpu
        End Sub
        Public ReadOnly Property CpuType() As CPUs
            Get
                Return _cpu
            End Get
        End Property
        Public ReadOnly Property CpuName() As String
            Get
                Return CpuType.ToString
            End Get
        End Property
        Private _NameBetriebssystemdatei As String
        ''' <summary>
        ''' A CPUs value outside the three listed cases leaves s as Nothing.
        ''' </summary>
        Public ReadOnly Property NameBetriebssystemdatei() As String
            Get
                Dim s As String = Nothing
                Select Case CpuType
                    Case CPUs.T9
                        s = "adwin9.btl"
                    Case CPUs.T10
                        s = "adwin10.btl"
                    Case CPUs.T11
                        s = "adwin11.btl"
                End Select
                Return s
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Values returned by ADGetConnectionTyp. The second group are aliases with the same numbers,
    ''' so either name compares equal. A native value not listed here still converts, but it matches
    ''' none of these names.
    ''' </summary>
    Public Enum ConnectionTypes
        Unknown = -1
        Port = 0
        USB = 1
        TcpIp = 2
        USBNotReady = 11
        ConnectionType_Unbekannt = Unknown
        Link_Kartenlink_Carte_PC = Port
        USB_Cp210x = USB
        Ethernet_Tcp = TcpIp
        USB_NoCheck = USBNotReady
    End Enum

    ''' <summary>
    ''' Two-pass query: the first call asks the library only for the count, then a Short buffer of
    ''' that size is allocated and filled by a second call. Returns the numbers widened to Integer
    ''' and sorted ascending, or Nothing when the count is zero or any step fails, so callers must
    ''' check for Nothing rather than an empty array.
    ''' </summary>
    Public Shared Function GetKnownDeviceNumbers() As Integer()
        Dim deviceNumbers() As Integer
        Dim count As Integer
        Dim deviceNumbersArray() As Short

        Try
            count = 0
            ' The first call passes a zero placeholder for the buffer; a result of 0 is treated as
            ' failure and reaches the Catch, which yields Nothing.
            If (Get_Known_Deviceno(0, count) = 0) Then Throw New Exception()

            If count > 0 Then
                ReDim deviceNumbers(count - 1)
                ReDim deviceNumbersArray(count - 1)
                ' Passing the first element by reference hands the native side the start of the
                ' array to fill; on this second call a result of 1 counts as failure.
                If (Get_Known_Deviceno(deviceNumbersArray(0), count) = 1) Then Throw New Exception()

                For i As Integer = 0 To count - 1
                    deviceNumbers(i) = CInt(deviceNumbersArray(i))
                Next

                ' Sorting makes the result independent of the library's order, so {3, 1, 2}
                ' becomes {1, 2, 3}.
                Array.Sort(Of Integer)(deviceNumbers)
            Else
                deviceNumbers = Nothing
            End If
        Catch ex As Exception
            deviceNumbers = Nothing
        End Try

        Return deviceNumbers
    End Function

    ''' <summary>
    ''' Never throws. CShort overflows for device numbers outside the Short range, and any native
    ''' failure also lands in the Catch; both cases give Unknown.
    ''' </summary>
    Public Shared Function GetConnectionType(ByVal DeviceNo As Integer) As ConnectionTypes
        GetConnectionType = ConnectionTypes.Unknown
        Try
            GetConnectionType = CType(ADGetConnectionTyp(CShort(DeviceNo)), ConnectionTypes)
        Catch
            GetConnectionType = ConnectionTypes.Unknown
        End Try
    End Function

    ''' <summary>
    ''' Returns a two-element array whose contents depend on the connection type. Port puts the
    ''' registry port number in slot 0. TcpIp puts the IP address in slot 0 and the MAC address in
    ''' slot 1. USB puts the numeric id in slot 0, and Unknown puts "-" there. Unfilled slots stay
    ''' Nothing, and a connection value not named in the Select leaves both slots Nothing.
    ''' </summary>
    Public Shared Function GetDevId(ByVal DeviceNo As Integer) As String()
        Dim valueArray() As String = New String(1) {}
        Try
            Select Case GetConnectionType(DeviceNo)
                Case ConnectionTypes.Port
                    valueArray(0) = GetLinkAddress(DeviceNo)
                Case ConnectionTypes.TcpIp
                    ' get_dev_id fills three consecutive Integers here; GetIp reads element 2 and
                    ' GetMac reads elements 1 and 0. A return of 0 means success.
                    Dim tmpValues() As Integer = New Integer(2) {}
                    If get_dev_id(CShort(DeviceNo), tmpValues(0)) = 0 Then
                        valueArray(0) = GetIp(tmpValues)
                        valueArray(1) = GetMac(tmpValues)
                    Else
                        Throw New Exception("Device ID could not be determined.")
                    End If
                ' USBNotReady is handled like USB: get_dev_id is still called, and a non-zero
                ' return raises the exception.
                Case ConnectionTypes.USB, ConnectionTypes.USBNotReady
                    Dim tmpValue() As Integer = New Integer(0) {}
                    If get_dev_id(CShort(DeviceNo), tmpValue(0)) = 0 Then
                        valueArray(0) = tmpValue(0).ToString
                    Else
                        Throw New Exception("Device ID could not be determined.")
                    End If
                Case ConnectionTypes.Unknown
                    valueArray(0) = "-"
            End Select
        Catch ex As Exception
            Throw ex
        End Try
        Return valueArray
    End Function
    Public Property DeviceNo() As Short
        Get
            Return deviceNummer
        End Get
        Set(ByVal Value As Short)
            ' A rejected value leaves deviceNummer unchanged.
            If Value < DeviceNoMin Or Value > DeviceNoMax Then
                Throw New AdwinException(String.Format("Die übergebene DeviceNo liegt ausserhalb des zulässigen Wertebereichs ({0}-{1}.", DeviceNoMin, DeviceNoMax))
            End If
            deviceNummer = Value
        End Set
    End Property
    ''' <summary>
    ''' Runs CheckForErrors once and discards whatever it throws, so a library error reported at
    ''' this point does not stop construction.
    ''' </summary>
    Public Sub New()
        Try
            CheckForErrors()
        Catch ex As Exception
        End Try
    End Sub

#Region "Bootinterface"

    ''' <summary>
    ''' Passes 0 for memsize and msgbox; failure is detected only through CheckForErrors, not
    ''' through ADboot's return value.
    ''' </summary>
    Public Sub Boot(ByVal filename As String)
        Try
            ADboot(filename, DeviceNo, 0, 0)
            CheckForErrors()
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Sub Boot).")
        End Try
    End Sub

#End Region

#Region "Management"

    ''' <summary>
    ''' LoadProcess, StartProcess and StopProcess each forward to one native call on DeviceNo. No
    ''' record of loaded or running processes is kept, so any ordering between these calls is left
    ''' to the caller.
    ''' </summary>
    Public Sub LoadProcess(ByVal filename As String)
        Try
            ADBload(filename, DeviceNo, 0)
            CheckForErrors()
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Sub LoadProcess).")
        End Try
    End Sub

    Public Sub StartProcess(ByVal ProcessNo As Short)
        Try
            ADB_Start(ProcessNo, DeviceNo)
            CheckForErrors()
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Sub StartProcess).")
        End Try

    End Sub

    Public Sub StopProcess(ByVal ProcessNo As Short)

        Try
            Dim result As Short = ADB_Stop(ProcessNo, DeviceNo)
            CheckForErrors()
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Sub StopProcess).")
        End Try

    End Sub

#End Region

#Region "Parameterzugriff"

    ''' <summary>
    ''' GetFreeMemory converts these values to Short and passes them to AD_Memory_all_byte.
    ''' </summary>
    Public Enum MemoryTypes As Short
        PM_LOCAL = 1
        EM_LOCAL = 2
        DM_LOCAL = 3
        DRAM_EXTERN = 4
    End Enum

    ''' <summary>
    ''' Returns whatever AD_Memory_all_byte reports for the chosen memory type on this device.
    ''' </summary>
    Public Function GetFreeMemory(ByVal MemoryType As MemoryTypes) As Integer
        Try
            GetFreeMemory = AD_Memory_all_byte(CShort(MemoryType), DeviceNo)
            CheckForErrors()
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Function GetPar).")
        End Try
    End Function

    Public Sub SetPar(ByVal ParNo As Short, ByVal Value As Integer)
        Try
            Set_ADBPar(ParNo, Value, DeviceNo)
            CheckForErrors()
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Sub SetPar).")
        End Try
    End Sub

    Public Sub SetFPar(ByVal FParNo As Short, ByVal Value As Single)
        Try
            Set_ADBFPar(FParNo, Value, DeviceNo)
            CheckForErrors()
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Sub SetFPar).")
        End Try
    End Sub

    Public Function GetPar(ByVal ParNo As Short) As Integer
        Try
            GetPar = Get_ADBPar(ParNo, DeviceNo)
            CheckForErrors()
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Function GetPar).")
        End Try
    End Function

    Public Function GetFPar(ByVal FParNo As Short) As Single
        Try
            GetFPar = Get_ADBFPar(FParNo, DeviceNo)
            CheckForErrors()
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Function GetFPar).")
        End Try
    End Function

#End Region

#Region "Datenzugriff"

    ''' <summary>
    ''' Reads NumberOfElements Long values from data array DataNo, starting at StartIndex, after
    ''' checking the range against GetDataLength. The check lets StartIndex + NumberOfElements - 1
    ''' equal the length. With a length of 100, start 1 and 100 elements give 100 and pass, while
    ''' start 2 and 100 elements give 101 and raise "Index out of range."
    ''' </summary>
    Public Function GetDataLong(ByVal DataNo As Short, ByVal StartIndex As Integer, ByVal NumberOfElements As Integer) As Integer()
        Try
            Dim length As Integer = GetDataLength(DataNo)
            If StartIndex + NumberOfElements - 1 > length Then
                Throw New AdwinException("Index out of range.")
            End If
            Dim data() As Integer = New Integer(NumberOfElements - 1) {}
            ' The result is assigned before the native fill; because it is the same array object,
            ' the caller receives the values Get_Data_Long writes.
            GetDataLong = data
            ' A NumberOfElements of 0 creates an empty array, so data(0) throws here and the
            ' caller gets the internal-error AdwinException.
            Get_Data_Long(data(0), DataType.DataTypeLong, DataNo, StartIndex, NumberOfElements, DeviceNo)
            CheckForErrors()
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Function GetDataLong).")
        End Try
    End Function

    ''' <summary>
    ''' Writes the whole Data array to data array DataNo from StartIndex, with Data.Length as the
    ''' count. No length check is made, and an empty or Nothing array fails on Data(0) and surfaces
    ''' as the internal-error AdwinException.
    ''' </summary>
    Public Sub SetDataLong(ByVal Data() As Integer, ByVal DataNo As Short, ByVal StartIndex As Integer)
        Try
            Set_Data_Long(Data(0), DataType.DataTypeLong, DataNo, StartIndex, Data.Length, DeviceNo)
            CheckForErrors()
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Sub SetDataLong).")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow and range check as GetDataLong, with Single elements and the Float type code.
    ''' </summary>
    Public Function GetDataFloat(ByVal DataNo As Short, ByVal StartIndex As Integer, ByVal NumberOfElements As Integer) As Single()
        Try
            Dim length As Integer = GetDataLength(DataNo)
            If StartIndex + NumberOfElements - 1 > length Then
                Throw New AdwinException("Index out of range.")
            End If
            Dim data() As Single = New Single(NumberOfElements - 1) {}
            GetDataFloat = data
            Get_Data_Float(data(0), DataType.DataTypeFloat, DataNo, StartIndex, NumberOfElements, DeviceNo)
            CheckForErrors()
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Function GetDataFloat).")
        End Try
    End Function

    ''' <summary>
    ''' Same as SetDataLong, for Single values with the Float type code.
    ''' </summary>
    Public Sub SetDataFloat(ByVal Data() As Single, ByVal DataNo As Short, ByVal StartIndex As Integer)
        Try
            Set_Data_Float(Data(0), DataType.DataTypeFloat, DataNo, StartIndex, Data.Length, DeviceNo)
            CheckForErrors()
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Sub SetDataFloat).")
        End Try
    End Sub

#End Region

#Region "Fifozugriff"

    ''' <summary>
    ''' Reads NumberOfElements values from fifo FifoNo into a new array. The count is not compared
    ''' with GetFifoFull here, and a count of 0 makes data(0) throw, which becomes the
    ''' internal-error AdwinException.
    ''' </summary>
    Public Function GetFifoLong(ByVal FifoNo As Short, ByVal NumberOfElements As Integer) As Integer()
        Try
            Dim data(NumberOfElements - 1) As Integer
            Get_Fifo_Long(data(0), DataType.DataTypeLong, FifoNo, NumberOfElements, DeviceNo)
            CheckForErrors()
            Return data
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Function GetFifoLong).")
        End Try
    End Function

    ''' <summary>
    ''' Same as GetFifoLong, for Single values with the Float type code.
    ''' </summary>
    Public Function GetFifoFloat(ByVal FifoNo As Short, ByVal NumberOfElements As Integer) As Single()
        Try
            Dim data(NumberOfElements - 1) As Single
            Get_Fifo_Float(data(0), DataType.DataTypeFloat, FifoNo, NumberOfElements, DeviceNo)
            CheckForErrors()
            Return data
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Function GetFifoFloat).")
        End Try
    End Function

    ''' <summary>
    ''' Writes all of Data into fifo FifoNo with Data.Length as the count; an empty array fails on
    ''' Data(0).
    ''' </summary>
    Public Sub SetFifoLong(ByVal Data() As Integer, ByVal FifoNo As Short)
        Try
            Set_Fifo_Long(Data(0), DataType.DataTypeLong, FifoNo, Data.Length, DeviceNo)
            CheckForErrors()
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Sub SetFifoLong).")
        End Try
    End Sub

    Public Sub SetFifoFloat(ByVal Data() As Single, ByVal FifoNo As Short)
        Try
            Set_Fifo_Float(Data(0), DataType.DataTypeFloat, FifoNo, Data.Length, DeviceNo)
            CheckForErrors()
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Sub SetFifoFloat).")
        End Try
    End Sub

#End Region

#Region "Speicherzugriff"

    ''' <summary>
    ''' Length of data array DataNo as the library reports it; GetDataLong and GetDataFloat use it
    ''' for their range check.
    ''' </summary>
    Public Function GetDataLength(ByVal DataNo As Short) As Integer
        Try
            GetDataLength = Get_Data_Length(DataNo, DeviceNo)
            CheckForErrors()
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Function GetDataLength).")
        End Try
    End Function

#End Region

#Region "FifoSteuerung"

    Public Sub ClearFifo(ByVal FifoNo As Short)
        Try
            Clear_Fifo(FifoNo, DeviceNo)
            CheckForErrors()
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Sub ClearFifo).")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the raw Integer from Get_Fifo_Empty without converting it to a Boolean.
    ''' </summary>
    Public Function GetFifoEmpty(ByVal FifoNo As Short) As Integer
        Try
            GetFifoEmpty = Get_Fifo_Empty(FifoNo, DeviceNo)
            CheckForErrors()
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Function GetFifoEmpty).")
        End Try
    End Function

    ''' <summary>
    ''' Returns the raw count from Get_Fifo_Count rather than a Boolean.
    ''' </summary>
    Public Function GetFifoFull(ByVal FifoNo As Short) As Integer
        Try
            GetFifoFull = Get_Fifo_Count(FifoNo, DeviceNo)
            CheckForErrors()
        Catch ex As AdwinException
            Throw ex
        Catch ex As Exception
            Throw New AdwinException("Interner Fehler (Function GetFifoFull).")

        End Try
    End Function

#End Region

    ''' <summary>
    ''' Error check called after each native call: a non-zero ADGetErrorCode becomes an
    ''' AdwinException carrying the library's text, and zero returns silently.
    ''' </summary>
    Private Sub CheckForErrors()
        Try
            Dim errorno As Integer = ADGetErrorCode()
            If errorno <> 0 Then
                ' This 255-space buffer is overwritten by ADGetErrorText; Declare marshals the
                ' ByVal String so the native writes come back into text.
                Dim text As String = New String(" "c, 255)
                Dim i As Integer = ADGetErrorText(errorno, text, text.Length)
                ' The returned count is treated as including one trailing character, so i - 1
                ' characters are kept: if i is 20, the message is the first 19 characters. A
                ' return below 1 makes Substring throw, and callers then replace that exception
                ' with their internal-error AdwinException.
                Throw New AdwinException(text.Substring(0, i - 1))
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the port number of a link-connected device in the registry by opening each subkey
    ''' of the ADwin Config key and comparing its DeviceNo value. The last matching subkey wins, and
    ''' a match without PortNo yields "-1". If nothing matches, the result is Nothing. A missing
    ''' Config key or an unconvertible value raises the generic "Link Address could not be
    ''' determined." exception.
    ''' </summary>
    Private Shared Function GetLinkAddress(ByVal DeviceNo As Integer) As String
        Dim value As String = Nothing
        Dim adwinConfigKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\ADwin\Config", False)
        Try
            Dim subKeys() As String = adwinConfigKey.GetSubKeyNames()
            Dim i As Integer
            Dim controllerKey As RegistryKey
            For i = 0 To subKeys.Length - 1
                controllerKey = adwinConfigKey.OpenSubKey(subKeys(i), False)
                If Convert.ToInt32(controllerKey.GetValue("DeviceNo", -1)) = DeviceNo Then
                    value = (controllerKey.GetValue("PortNo", -1)).ToString
                End If
                controllerKey.Close()
            Next
        Catch ex As Exception
            Throw New Exception("Link Address could not be determined.")
        Finally
            ' Closes the Config key even when the scan fails; each controller key is closed inside
            ' the loop.
            If adwinConfigKey IsNot Nothing Then
                adwinConfigKey.Close()
            End If
        End Try
        Return value
    End Function

    Private Shared Function GetIp(ByVal valueArray() As Integer) As String
        Dim value As String = Nothing
        Try
            Dim tmpValue() As Byte = BitConverter.GetBytes(valueArray(2))
            For i As Integer = 0 To 3
                value &= tmpValue(i).ToString
                If i < 3 Then
                    value &= "."
                End If
            Next
        Catch
            Throw New Exception("IP Address could not be determined.")
        End Try
        Return value
    End Function

    ''' <summary>
    ''' Builds an uppercase, hyphen-separated hex MAC address from six bytes, highest byte first.
    ''' The low four bytes come from element 1 and the next two from element 0. With element 0 =
    ''' &amp;HAABB and element 1 = &amp;HCCDDEEFF on a little-endian machine, tmp is FF EE DD CC BB
    ''' AA 00 00 and the result is "AA-BB-CC-DD-EE-FF".
    ''' </summary>
    Private Shared Function GetMac(ByVal valueArray() As Integer) As String
        Dim value As String = Nothing
        Try
            Dim tmpValue As String
            ' Eight bytes hold both Integers; bytes 6 and 7, the upper half of element 0, are
            ' never printed.
            Dim tmp() As Byte = New Byte(7) {}
            BitConverter.GetBytes(valueArray(1)).CopyTo(tmp, 0)
            BitConverter.GetBytes(valueArray(0)).CopyTo(tmp, 4)
            For i As Integer = 5 To 0 Step -1
                tmpValue = Hex(Convert.ToInt32(tmp(i))).ToUpper
                ' Hex drops leading zeros, so a single digit such as "A" is padded to "0A" to keep
                ' two digits per byte.
                If tmpValue.Length = 1 Then
                    tmpValue = "0" & tmpValue
                End If
                value &= tmpValue
                If i > 0 Then
                    value &= "-"
                End If
            Next
        Catch ex As Exception
            Throw New Exception("MAC Address could not be determined.")
        End Try
        Return value
    End Function

End Class
End Namespace
