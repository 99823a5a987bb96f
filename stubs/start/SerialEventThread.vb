' Stand-in for the serial event thread that Windows' SerialPort runs and Mono's lacks: Mono's
' SerialPort never raises DataReceived. While the port is open and holds bytes to read, this
' thread raises it through SerialPort's internal OnDataReceived, one call at a time, so the
' program's own handler reads and processes them as it would on Windows.
Imports System.IO.Ports
Imports System.Reflection
Imports System.Threading

Public Class SerialEventThread
    Public Shared Sub Start(port As SerialPort)
        Dim raise As MethodInfo = GetType(SerialPort).GetMethod("OnDataReceived", BindingFlags.Instance Or BindingFlags.NonPublic,
                                                               Nothing, {GetType(SerialDataReceivedEventArgs)}, Nothing)
        Dim args As Object = Activator.CreateInstance(GetType(SerialDataReceivedEventArgs), BindingFlags.Instance Or BindingFlags.NonPublic,
                                                      Nothing, New Object() {SerialData.Chars}, Nothing)
        Dim events As New Thread(Sub()
                                     While True
                                         Try
                                             If port.IsOpen AndAlso port.BytesToRead > 0 Then
                                                 raise.Invoke(port, {args})
                                             End If
                                         Catch ex As Exception
                                             ' The port was closed under the check; the next turn sees it.
                                         End Try
                                         Thread.Sleep(5)
                                     End While
                                 End Sub)
        events.IsBackground = True
        events.Start()
    End Sub
End Class
