' Lists the devices, boots one, runs a process, writes and reads back a Par and a Data array, and parses an escaped text.
Module Example

    Sub Main()
        ' The boot and process files are looked up in the folder of the running assembly, so they
        ' must sit beside the executable.
        Dim folder As String = IO.Path.GetDirectoryName(GetType(Example).Assembly.Location)
        Using form As New Form(), box As New DeviceNoBox()
            form.Controls.Add(box)
            box.UpdateDevices()
            For Each device As DeviceNumber In box.Items
                Console.WriteLine("Device {0}: {1}", device.DeviceNo, device.ConnectionType)
            Next
            box.DeviceNo = 336

            Dim adwin As New AdwinClass()
            ' CShort throws an OverflowException if the box's device number lies outside the Short
            ' range.
            adwin.DeviceNo = CShort(box.DeviceNo)
            adwin.Boot(IO.Path.Combine(folder, "adwin11.btl"))
            adwin.LoadProcess(IO.Path.Combine(folder, "Example.TB1"))
            adwin.StartProcess(1)
            Console.WriteLine("Device {0} booted, process 1 started", adwin.DeviceNo)

            adwin.SetPar(1, 4711)
            Console.WriteLine("Par_1 = {0}", adwin.GetPar(1))
            adwin.SetDataLong(New Integer() {1, 2, 3}, 1, 1)
            Console.WriteLine("Data_1[1..3] = {0}", String.Join(", ", adwin.GetDataLong(1, 1, 3)))
            ' Process 1 is stopped before the Using block disposes the form and the box.
            adwin.StopProcess(1)
        End Using

        Using text As New RichTextBoxAscii()
            text.Text = "OK/x0D//"
            ' The doubled quotes print the text inside literal quotation marks, and String.Join
            ' lists the bytes separated by spaces.
            Console.WriteLine("""{0}"" valid: {1}, bytes: {2}", text.Text, text.TextValid, String.Join(" ", text.Data.All))
        End Using
    End Sub

End Module
