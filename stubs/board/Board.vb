' Stand-in board: plays the embedded board on the far end of the pseudo-terminal pair, with its
' own frame code. It reads frames (55 AA, version, cmd, length high/low, payload, checksum =
' low byte of the sum of every byte before it), prints a line for each, and answers each valid
' one with the same cmd and payload {0}. After 0B (query network status) it reports its TCP
' link up (18, {1}); after 20 (TCP passthrough upstream) its TCP peer echoes the payload back
' down (19). A frame that fails its checks gets no answer.
Imports System.IO

Public Module Board
    Public Sub Main(args As String())
        ' One stream a direction: Mono's FileStream, read and written on one buffer, writes what it
        ' read back out on a terminal.
        Using input As New FileStream(args(0), FileMode.Open, FileAccess.Read, FileShare.ReadWrite),
              port As New FileStream(args(0), FileMode.Open, FileAccess.Write, FileShare.ReadWrite)
            Dim received As New List(Of Byte)
            Dim buffer(4095) As Byte
            Console.WriteLine($"board ready on {args(0)}")
            While True
                Dim count As Integer = input.Read(buffer, 0, buffer.Length)
                If count = 0 Then
                    Exit While
                End If
                received.AddRange(buffer.Take(count))
                Dim frame As Byte() = TakeFrame(received)
                While frame IsNot Nothing
                    Answer(port, frame)
                    frame = TakeFrame(received)
                End While
            End While
        End Using
    End Sub

    ''' <summary>
    ''' Takes the first whole frame off the bytes received, dropping what comes before its 55 AA;
    ''' Nothing while no whole frame is there.
    ''' </summary>
    Private Function TakeFrame(received As List(Of Byte)) As Byte()
        While received.Count >= 2 AndAlso (received(0) <> &H55 OrElse received(1) <> &HAA)
            received.RemoveAt(0)
        End While
        If received.Count < 7 Then
            Return Nothing
        End If
        Dim length As Integer = 7 + received(4) * 256 + received(5)
        If received.Count < length Then
            Return Nothing
        End If
        Dim frame As Byte() = received.Take(length).ToArray()
        received.RemoveRange(0, length)
        Return frame
    End Function

    Private Function Checksum(bytes As IEnumerable(Of Byte)) As Byte
        Return CByte(bytes.Sum(Function(b) CInt(b)) And &HFF)
    End Function

    Private Function Frame(cmd As Byte, payload As Byte()) As Byte()
        Dim bytes As New List(Of Byte) From {&H55, &HAA, 1, cmd, CByte(payload.Length >> 8), CByte(payload.Length And &HFF)}
        bytes.AddRange(payload)
        bytes.Add(Checksum(bytes))
        Return bytes.ToArray()
    End Function

    Private Sub Answer(port As FileStream, received As Byte())
        Dim cmd As Byte = received(3)
        Dim payload As Byte() = received.Skip(6).Take(received.Length - 7).ToArray()
        Dim valid As Boolean = received(2) = 1 AndAlso received.Last() = Checksum(received.Take(received.Length - 1))
        Console.WriteLine($"cmd {cmd:X2} payload [{BitConverter.ToString(payload)}] {If(valid, "answered", "bad frame, no answer")}")
        If Not valid Then
            Return
        End If
        Dim answers As New List(Of Byte())
        answers.Add(Frame(cmd, {0}))
        If cmd = &HB Then
            answers.Add(Frame(&H18, {1}))
        ElseIf cmd = &H20 Then
            answers.Add(Frame(&H19, payload))
        End If
        For Each bytes As Byte() In answers
            port.Write(bytes, 0, bytes.Length)
            port.Flush()
        Next
    End Sub
End Module
