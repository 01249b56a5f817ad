' Stand-in for the device's driver class ClassADwin (outside code): the members the IDE calls, on the adwin32 stand-in.
Public Class ClassADwin

    Public Enum eT11System
        Pro = 0
        Gold = 1
    End Enum

    Public Property DeviceNo As Short = 336
    Public Property RaiseException As Boolean = True
    Public Property ShowMessages As Boolean = True

    Public Function Test_Version() As Integer
        Return 1
    End Function

    Public Sub Boot(ByVal File As String, ByVal MemSize As Integer)
    End Sub

    Public Function getT11System() As eT11System
        Return eT11System.Pro
    End Function

    Public Function Process_Status(ByVal ProcessNo As Integer) As Integer
        Return 0
    End Function

    Public Function Load_Process(ByVal File As String) As Integer
        Return 0
    End Function

    Public Sub Start_Process(ByVal ProcessNo As Integer)
    End Sub

    Public Sub Stop_Process(ByVal ProcessNo As Integer)
    End Sub

    Public Sub SetData_Integer(ByVal DataNo As Integer, ByVal Start As Integer, ByVal Count As Integer, ByVal Values() As Integer, ByVal Offset As Integer)
    End Sub

    Public Sub GetData_Integer(ByVal DataNo As Integer, ByVal Start As Integer, ByVal Count As Integer, ByVal Values() As Integer, ByVal Offset As Integer)
    End Sub

End Class
