Imports System.Threading

' The window tests share one serial pair and the class-wide RichTextPrint.level, so tests run
' one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module TestHelpers
    ''' <summary>
    ''' Pumps the message loop until the condition holds or the time is up; returns the
    ''' condition's last value.
    ''' </summary>
    Public Function WaitUntil(condition As Func(Of Boolean), Optional timeoutMs As Integer = 5000) As Boolean
        Dim deadline As Date = Now.AddMilliseconds(timeoutMs)
        While Not condition()
            If Now > deadline Then
                Return False
            End If
            Application.DoEvents()
            Thread.Sleep(5)
        End While
        Return True
    End Function
End Module
