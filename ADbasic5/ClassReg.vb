''' <summary>
''' Holds one open key at a time. Each Open call first closes the previous key.
''' </summary>
Friend Class ClassReg
    Friend Key As Microsoft.Win32.RegistryKey

    Public Sub OpenForRead_LOCAL_MACHINE(ByVal Pfad As String)
        If Key IsNot Nothing Then
            Key.Close()
        End If
        ' OpenSubKey returns Nothing if the key is missing. Getters then return their defaults and
        ' setters do nothing.
        Key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Pfad)
    End Sub
    Public Sub OpenForRead(ByVal Pfad As String)
        If Key IsNot Nothing Then
            Key.Close()
        End If
        ' The key is read-only. Calling SetValue after OpenForRead throws instead of writing.
        Key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Pfad)
    End Sub
    Public Sub OpenForWrite(ByVal Pfad As String)
        If Key IsNot Nothing Then
            Key.Close()
        End If
        ' Creates the key if it is missing, and opens it writable.
        Key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Pfad)
    End Sub

    Public Sub close()
        If Key IsNot Nothing Then
            Key.Close()
            Key = Nothing
        End If
    End Sub

#Region "set"
    Public Sub SetValue(ByVal name As String, ByVal value As Object)
        If Key IsNot Nothing Then
            Key.SetValue(name, value)
        End If
    End Sub
    Public Sub SetValue(ByVal name As String, ByVal value As Integer)
        If Key IsNot Nothing Then
            ' Stored as a DWord. The Integer getter still reads it back, because the value is
            ' converted to text and then parsed.
            Key.SetValue(name, value, Microsoft.Win32.RegistryValueKind.DWord)
        End If
    End Sub
    Public Sub SetValue(ByVal name As String, ByVal value As Rectangle)
        ' Stored as "X Y W H". For example, (10, 20, 300, 200) becomes "10 20 300 200".
        SetValue(name, CObj(String.Format("{0} {1} {2} {3}", value.X, value.Y, value.Width, value.Height)))
    End Sub

#End Region


#Region "get"
    'Get
    Public Function getValue(ByVal name As String, ByVal DefaultValue As String) As String
        If Key Is Nothing Then Return DefaultValue
        Try
            Dim X As String
            X = CType(Key.GetValue(name), String)
            If X Is Nothing Then Return DefaultValue
            Return X
        Catch ex As Exception
            Return DefaultValue
        End Try
    End Function
    Public Function getValue(ByVal name As String, ByVal DefaultValue As Integer) As Integer
        If Key Is Nothing Then Return DefaultValue
        Try
            Dim X As String
            X = CType(Key.GetValue(name), String)
            If X Is Nothing Then Return DefaultValue
            ' Non-numeric text throws here and yields the default.
            Return CInt(X)
        Catch ex As Exception
            Return DefaultValue
        End Try
    End Function

    Public Function getValue(ByVal name As String, ByVal DefaultValue As Boolean) As Boolean
        If Key Is Nothing Then Return DefaultValue
        Try
            If Key.GetValue(name) Is Nothing Then Return DefaultValue
            Return CBool(Key.GetValue(name))
        Catch ex As Exception
            Return DefaultValue
        End Try
    End Function
    Public Function getValue(ByVal name As String, ByVal Defaultvalue As Rectangle) As Rectangle
        Dim s As String = Reg.getValue(name, "")
        Dim A() As String
        ' Splits on single spaces. Doubled spaces or an empty string give a count other than 4,
        ' which returns the default.
        A = s.Split(New Char() {" "c})
        If A.GetLength(0) = 4 Then
            Dim erfolg As Boolean = True
            Dim A2(3) As Integer
            For i As Integer = 0 To 3
                Try
                    A2(i) = Integer.Parse(A(i))
                Catch ex As Exception
                    ' The loop keeps going after a failed part. Any failed part makes the whole
                    ' rectangle fall back to the default.
                    erfolg = False
                End Try
            Next
            If erfolg Then
                Return New Rectangle(A2(0), A2(1), A2(2), A2(3))
            End If
        End If
        Return Defaultvalue
    End Function
#End Region

End Class
