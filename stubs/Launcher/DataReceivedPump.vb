' Stand-in for the serial driver's DataReceived event, which Mono's SerialPort never raises:
' a background thread finds each open SerialPort held by a field of an open form and, when it
' has bytes to read, calls SerialPort's internal OnDataReceived on a thread of its own, as the
' driver's thread does on Windows. The launcher and the tests both use it.
Public Class DataReceivedPump
    Private Shared ReadOnly OnDataReceived As MethodInfo = GetType(SerialPort).GetMethod("OnDataReceived",
        BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {GetType(SerialDataReceivedEventArgs)}, Nothing)
    Private Shared ReadOnly Serving As New HashSet(Of SerialPort)
    Private Shared Watcher As Thread

    Public Shared Sub Start()
        If Watcher IsNot Nothing Then Return
        Watcher = New Thread(AddressOf Watch) With {.IsBackground = True}
        Watcher.Start()
    End Sub

    Private Shared Sub Watch()
        Do
            Thread.Sleep(20)
            Try
                For Each port In OpenPorts()
                    SyncLock Serving
                        If port.BytesToRead = 0 OrElse Not Serving.Add(port) Then Continue For
                    End SyncLock
                    Dim raiser As New Thread(Sub() Raise(port)) With {.IsBackground = True}
                    raiser.Start()
                Next
            Catch ex As InvalidOperationException
                ' A form or port opened or closed meanwhile: the next round looks again.
            End Try
        Loop
    End Sub

    Private Shared Function OpenPorts() As List(Of SerialPort)
        Dim ports As New List(Of SerialPort)
        For Each form As Form In Application.OpenForms
            For Each field In form.GetType().GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                Dim port = TryCast(field.GetValue(form), SerialPort)
                If port IsNot Nothing AndAlso port.IsOpen Then ports.Add(port)
            Next
        Next
        Return ports
    End Function

    Friend Shared Sub Raise(port As SerialPort)
        Dim args = Activator.CreateInstance(GetType(SerialDataReceivedEventArgs),
            BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {SerialData.Chars}, Nothing)
        Try
            OnDataReceived.Invoke(port, {args})
        Catch ex As TargetInvocationException
            Console.Error.WriteLine("DataReceived handler ended: " & ex.InnerException.Message)
        Finally
            SyncLock Serving
                Serving.Remove(port)
            End SyncLock
        End Try
    End Sub
End Class
