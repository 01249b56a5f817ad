' Valdavio through its own code on the adwin32 stand-in.
Public Class ValdavioTests

    ''' <summary>
    ''' The boot file and process files are looked up in a data folder next to the test assembly.
    ''' </summary>
    Private Shared ReadOnly DataDir As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(ValdavioTests).Assembly.Location), "data")

    Private Shared Function BootedDevice(ByVal no As Short) As AdwinClass
        Dim adwin As New AdwinClass()
        ' The device number is set before Boot, which boots the device with that number.
        adwin.DeviceNo = no
        adwin.Boot(IO.Path.Combine(DataDir, "adwin11.btl"))
        Return adwin
    End Function

    <Fact>
    Public Sub KnownDevicesAndConnectionTypes()
        ' The three known numbers each map to a connection type. An unknown number gives Unknown
        ' instead of throwing.
        Assert.Equal(New Integer() {1, 2, 336}, AdwinClass.GetKnownDeviceNumbers())
        Assert.Equal(AdwinClass.ConnectionTypes.Link_Kartenlink_Carte_PC, AdwinClass.GetConnectionType(1))
        Assert.Equal(AdwinClass.ConnectionTypes.USB_Cp210x, AdwinClass.GetConnectionType(2))
        Assert.Equal(AdwinClass.ConnectionTypes.Ethernet_Tcp, AdwinClass.GetConnectionType(336))
        Assert.Equal(AdwinClass.ConnectionTypes.Unknown, AdwinClass.GetConnectionType(77))
        ' The first entry of GetDevId is the address for the Ethernet device and an id string for
        ' the USB one.
        Assert.Equal("127.0.0.1", AdwinClass.GetDevId(336)(0))
        Assert.Equal("100002", AdwinClass.GetDevId(2)(0))
    End Sub

    <Fact>
    Public Sub BootLoadStartStop()
        Dim adwin As New AdwinClass()
        adwin.DeviceNo = 1
        Assert.Equal("Device not booted.", Assert.Throws(Of AdwinException)(Sub() adwin.SetPar(1, 1)).Message)
        ' Booting with a process file instead of the boot file fails.
        Assert.Throws(Of AdwinException)(Sub() adwin.Boot(IO.Path.Combine(DataDir, "Test.TB3")))
        adwin = BootedDevice(2)
        Assert.Equal("Process not loaded.", Assert.Throws(Of AdwinException)(Sub() adwin.StartProcess(3)).Message)
        ' Loading Test.TB3 takes local program memory, so the free amount afterwards must be
        ' smaller. That file is what makes process 3 startable.
        Dim free As Integer = adwin.GetFreeMemory(AdwinClass.MemoryTypes.PM_LOCAL)
        adwin.LoadProcess(IO.Path.Combine(DataDir, "Test.TB3"))
        Assert.True(adwin.GetFreeMemory(AdwinClass.MemoryTypes.PM_LOCAL) < free)
        adwin.StartProcess(3)
        adwin.StopProcess(3)
        Assert.Equal("File not found.", Assert.Throws(Of AdwinException)(Sub() adwin.LoadProcess(IO.Path.Combine(DataDir, "None.TB4"))).Message)
    End Sub

    <Fact>
    Public Sub ParAndFPar()
        Dim adwin As AdwinClass = BootedDevice(336)
        adwin.SetPar(80, -12345)
        adwin.SetFPar(7, 2.5F)
        Assert.Equal(-12345, adwin.GetPar(80))
        Assert.Equal(2.5F, adwin.GetFPar(7))
        ' Index 80 is accepted and 81 is refused, so Par indices end at 80.
        Assert.Equal("Index out of range.", Assert.Throws(Of AdwinException)(Sub() adwin.SetPar(81, 1)).Message)
    End Sub

    <Fact>
    Public Sub DataArrays()
        Dim adwin As AdwinClass = BootedDevice(336)
        ' The arguments are the values, the array number and the start index. Three values from
        ' 998 end at 1000, the array's length, while two from 1000 would pass it and are refused.
        adwin.SetDataLong(New Integer() {10, 20, 30}, 5, 998)
        Assert.Equal(New Integer() {10, 20, 30}, adwin.GetDataLong(5, 998, 3))
        adwin.SetDataFloat(New Single() {1.5F, -0.25F}, 6, 1)
        Assert.Equal(New Single() {1.5F, -0.25F}, adwin.GetDataFloat(6, 1, 2))
        Assert.Equal(1000, adwin.GetDataLength(5))
        Assert.Equal("Index out of range.", Assert.Throws(Of AdwinException)(Sub() adwin.SetDataLong(New Integer() {1, 2}, 5, 1000)).Message)
    End Sub

    <Fact>
    Public Sub Fifo()
        Dim adwin As AdwinClass = BootedDevice(336)
        adwin.ClearFifo(3)
        adwin.SetFifoLong(New Integer() {4, 5, 6}, 3)
        ' After three writes, reading two leaves one, and 999 free slots mean a capacity of 1000.
        ' A second read of two, with one left, throws.
        Assert.Equal(3, adwin.GetFifoFull(3))
        Assert.Equal(New Integer() {4, 5}, adwin.GetFifoLong(3, 2))
        Assert.Equal(999, adwin.GetFifoEmpty(3))
        Assert.Throws(Of AdwinException)(Function() adwin.GetFifoLong(3, 2))
        adwin.ClearFifo(3)
        Assert.Equal(0, adwin.GetFifoFull(3))
    End Sub

    <Fact>
    Public Sub DriverErrorBecomesAdwinException()
        Dim adwin As New AdwinClass()
        adwin.DeviceNo = 99
        ' Number 99 is accepted when set and only fails at Boot, while 0 is refused at once by the
        ' setter.
        Assert.Equal("Device number not known.", Assert.Throws(Of AdwinException)(Sub() adwin.Boot(IO.Path.Combine(DataDir, "adwin11.btl"))).Message)
        Assert.Throws(Of AdwinException)(Sub() adwin.DeviceNo = 0)
    End Sub

    <Fact>
    Public Sub DeviceNoBoxRules()
        Using form As New Form(), box As New DeviceNoBox()
            ' The box sits on a form, and UpdateDevices selects the first known number, 1.
            form.Controls.Add(box)
            Try
                box.UpdateDevices()
                Assert.Equal(1, box.DeviceNo)
                box.DeviceNo = 336
                Assert.Equal(AdwinClass.ConnectionTypes.Ethernet_Tcp, box.ConnectionType)
                ' A number not in the list throws and leaves the previous selection, 336, in
                ' place.
                Assert.Throws(Of DeviceNumberUnknownException)(Sub() box.DeviceNo = 5)
                Assert.Equal(336, box.DeviceNo)
                ' ADWIN_DEVICES replaces the known list with one lacking 336, so UpdateDevices
                ' reports the selection as expired and falls back to 1.
                Environment.SetEnvironmentVariable("ADWIN_DEVICES", "1:0,2:1")
                Assert.Throws(Of DeviceNumberExpiredException)(Sub() box.UpdateDevices())
                Assert.Equal(1, box.DeviceNo)
                box.SelectedIndex = -1
                ' With nothing selected, reading DeviceNo throws.
                Assert.Throws(Of NoDeviceNumberSelectedException)(Function() box.DeviceNo)
            Finally
                ' The variable is cleared so later tests see the default device list.
                Environment.SetEnvironmentVariable("ADWIN_DEVICES", Nothing)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub RichTextBoxAsciiParsesEscapes()
        Using box As New RichTextBoxAscii()
            ' "/x" with two hex digits gives one byte and "//" gives one slash. Braces and
            ' backslash are plain characters.
            box.Text = "A/x42//c"
            Assert.True(box.TextValid)
            Assert.Equal(New Byte() {65, 66, 47, 99}, box.Data.All)
            box.Text = "{a\b}"
            Assert.Equal("{a\b}", box.Text)
            Assert.Equal(New Byte() {123, 97, 92, 98, 125}, box.Data.All)
            ' A bad hex escape makes the text invalid, and Data.All is then Nothing.
            box.Text = "A/xZZ"
            Assert.False(box.TextValid)
            Assert.Null(box.Data.All)
            box.Text = ""
            box.Data.AddRange(New Byte() {47, 1})
            ' The other direction: byte 47 is written as "//" and byte 1 as "/x01".
            Assert.Equal("///x01", box.Text)
        End Using
    End Sub

End Class
