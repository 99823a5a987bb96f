' Static helpers for the communication code: opening, reconfiguring and closing a SerialPort,
' converting between byte arrays and spaced hex text, computing 8-bit additive checksums, and
' setting a control's text and colours from any thread. StringToHexString parses like
' HexStringToByte and then formats with ByteToHexString, which RichTextPrint also uses for
' payloads.
Imports System.IO.Ports

Public Class SharedFunction


    ''' <summary>
    ''' Returns False for a missing or already open port, and when Open throws; parity is always set
    ''' to even.
    ''' </summary>
    Public Shared Function OpenSerial(m_Serial As SerialPort, portName As String, baudRate As Integer) As Boolean
        If IsNothing(m_Serial) OrElse m_Serial.IsOpen Then
            Return False
        End If

        Try
            m_Serial.PortName = portName
            m_Serial.BaudRate = baudRate
            m_Serial.Parity = Parity.Even
            m_Serial.Open()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    Public Shared Function SetSerialBaudRate(m_Serial As SerialPort, baudRate As Integer) As Boolean
        If IsNothing(m_Serial) OrElse Not m_Serial.IsOpen Then
            Return False
        End If
        m_Serial.BaudRate = baudRate
        Return True
    End Function
    ''' <summary>
    ''' Sets isread to True as a stop signal, then waits in 10 ms steps while isListen stays True,
    ''' pumping window messages meanwhile. Only after a further pause is the port closed and isread
    ''' cleared.
    ''' </summary>
    Public Shared Sub CloseSerial(m_Serial As SerialPort, ByRef isread As Boolean, ByRef isListen As Boolean)
        If IsNothing(m_Serial) OrElse Not m_Serial.IsOpen Then
            Return
        End If
        isread = True

        While isListen
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While

        Threading.Thread.Sleep(10)
        m_Serial.Close()
        isread = False
    End Sub

    ''' <summary>
    ''' Each byte becomes a space plus two uppercase hex digits, e.g. {&amp;H1, &amp;HAB} gives " 01
    ''' AB"; an empty array gives an empty string.
    ''' </summary>
    Public Shared Function ByteToHexString(databuff() As Byte) As String
        Dim str As String = String.Empty

        For i As Integer = 0 To databuff.Length - 1
            str += $" {Hex(databuff(i)).PadLeft(2, "0"c)}"
        Next

        Return str
    End Function

    Public Shared Function StringToHexString(hexstr As String) As String
        '将字符串转换为16进制字符串
        '输入："112233";"11-22-33";"11,22,33"
        '输出："11 22 33"
        If String.IsNullOrEmpty(hexstr) Then
            Return Nothing
        End If

        ' After the separators are removed, any non-hex character makes Convert.ToByte throw.
        hexstr = hexstr.Trim().Replace(" ", "").Replace("-", "").Replace(",", "").Replace(":", "").Replace(";", "").Replace(".", "")
        ' An odd count gets a 0 before the last digit: "123" becomes "1203", giving " 12 03".
        If hexstr.Length Mod 2 <> 0 Then
            hexstr = hexstr.Insert(hexstr.Length - 1, "0")
        End If
        Dim stringToHex() As Byte = Enumerable.Range(0, hexstr.Length) _
                     .Where(Function(x) x Mod 2 = 0) _
                     .Select(Function(x) Convert.ToByte(hexstr.Substring(x, 2), 16)) _
                     .ToArray()

        Return SharedFunction.ByteToHexString(stringToHex)
    End Function
    Public Shared Function HexStringToByte(hexstr As String) As Byte()
        '将16进制字符串转换为16进制数组
        '输入："112233";"11-22-33";"11 22 33";"11,22,33"
        '输出：[0X11 0X22 0X33]
        If String.IsNullOrEmpty(hexstr) Then
            Return Nothing
        End If
        hexstr = hexstr.Trim().Replace(" ", "").Replace("-", "").Replace(",", "").Replace(":", "").Replace(";", "").Replace(".", "")
        ' "ABC" becomes "AB0C", giving {&HAB, &H0C}.
        If hexstr.Length Mod 2 <> 0 Then
            hexstr = hexstr.Insert(hexstr.Length - 1, "0")
        End If
        Return Enumerable.Range(0, hexstr.Length) _
                     .Where(Function(x) x Mod 2 = 0) _
                     .Select(Function(x) Convert.ToByte(hexstr.Substring(x, 2), 16)) _
                     .ToArray()
    End Function

    ''' <summary>
    ''' Keeps the two lowest bytes in BitConverter order, which follows the host. On little-endian
    ''' hosts &amp;H1234 gives {&amp;H34, &amp;H12}, and IntToByteLB gives {&amp;H12, &amp;H34}.
    ''' </summary>
    Public Shared Function IntToByteHB(i As Integer) As Byte()
        Dim data(1) As Byte
        Dim data0() As Byte = BitConverter.GetBytes(i)
        data(0) = data0(0)
        data(1) = data0(1)
        Return data
    End Function
    Public Shared Function IntToByteLB(i As Integer) As Byte()
        Dim data(1) As Byte
        Dim data0() As Byte = BitConverter.GetBytes(i)
        data(0) = data0(1)
        data(1) = data0(0)
        Return data
    End Function


    ''获取数据的校验和
    Public Shared Function GetCheckSum(data As Byte()) As Byte
        ' Returns the low byte of the plain sum on little-endian hosts: {&HFF, &H02} sums to &H101
        ' and gives &H01.
        Dim checkSum As Integer = 0
        For i As Integer = 0 To data.Length - 1
            checkSum += data(i)
        Next
        Return BitConverter.GetBytes(checkSum)(0)
    End Function
    ''获取数据的校验和（取模）
    Public Shared Function GetCheckSumMod(data As Byte()) As Byte
        Dim checkSum As Integer = 0
        ' The last byte is excluded: {&H10, &H20, &HAA} gives &H30, and arrays of length 0 or 1
        ' give 0.
        For i As Integer = 0 To data.Length - 2
            checkSum += data(i)
        Next
        checkSum = checkSum And &HFF

        Return BitConverter.GetBytes(checkSum)(0)
    End Function
    ''获取数据的校验和（取模）
    Public Shared Function GetCheckSumMod2(data As Byte()) As Byte
        Dim checkSum As Integer = 0
        For i As Integer = 0 To data.Length - 1
            checkSum += data(i)
        Next
        checkSum = checkSum And &HFF

        Return BitConverter.GetBytes(checkSum)(0)
    End Function

    ''' <summary>
    ''' Unlike its neighbours, this is an instance method. Masking on every step keeps the sum in
    ''' 0-255, and the result is 255 minus it: {&amp;H10, &amp;H20} gives &amp;HCF, an empty array
    ''' &amp;HFF.
    ''' </summary>
    Public Function GetSumCheckMod(dataPacket As Byte()) As Byte
        Dim sumCheck As Integer

        For i As Integer = 0 To dataPacket.Length - 1
            sumCheck += dataPacket(i)
            sumCheck = sumCheck And &HFF
        Next

        Dim checkCode As Byte = &HFF - sumCheck

        Return checkCode
    End Function

    ''' <summary>
    ''' A Nothing control is ignored; off the UI thread the method re-enters itself through a
    ''' blocking Invoke.
    ''' </summary>
    Public Shared Sub SetFromUI(control As Control, mText As String, textcolor As Color, backcolor As Color)
        If IsNothing(control) Then
            Return
        End If
        If control.InvokeRequired Then
            Dim SetUI As New delSetFromUI(AddressOf SetFromUI)
            control.Invoke(SetUI, control, mText, textcolor, backcolor)
        Else
            control.Text = mText
            control.ForeColor = textcolor
            control.BackColor = backcolor
        End If
    End Sub

    Public Delegate Sub delSetFromUI(control As Control, mText As String, textcolor As Color, backcolor As Color)

End Class
