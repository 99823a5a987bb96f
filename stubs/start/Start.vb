' The start of LanveVo on Mono: creates the real Form1, starts the serial event thread on its
' port and runs the form, as LanveVo.exe's own start does on Windows.
Public Module Start
    Public Sub Main()
        Dim form As New Form1
        SerialEventThread.Start(form.SerialPort1)
        Application.Run(form)
    End Sub
End Module
