Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>
''' The tests' end of the serial pair (LANVEVO_BOARD; the program's end is LANVEVO_PORT): the
''' window tests play the board on it. One stream a direction, read on a background thread.
''' </summary>
Public Module BoardEnd
    ''' <summary>
    ''' Holds the bytes the program has written. The reader thread appends to it, and ReadFrame and
    ''' Clear take from it, always under a lock on this list.
    ''' </summary>
    Private ReadOnly Received As New List(Of Byte)
    ''' <summary>
    ''' This is the write-only stream of the pair. Reads go through a separate read-only stream
    ''' opened in Sub New.
    ''' </summary>
    Private ReadOnly Output As FileStream = OpenEnd(FileAccess.Write)

    Private Function OpenEnd(access As FileAccess) As FileStream
        Return New FileStream(Environment.GetEnvironmentVariable("LANVEVO_BOARD"), FileMode.Open, access, FileShare.ReadWrite)
    End Function

    Sub New()
        Dim input As FileStream = OpenEnd(FileAccess.Read)
        ' Read blocks until the program writes, and each chunk is appended whole, so a frame split
        ' across reads is joined again in Received.
        Dim reader As New Thread(Sub()
                                     Dim buffer(4095) As Byte
                                     While True
                                         Dim count As Integer = input.Read(buffer, 0, buffer.Length)
                                         SyncLock Received
                                             Received.AddRange(buffer.Take(count))
                                         End SyncLock
                                     End While
                                 End Sub)
        ' A background thread, so its endless blocking read never keeps the test host alive.
        reader.IsBackground = True
        reader.Start()
    End Sub

    Public Sub Clear()
        SyncLock Received
            Received.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' The next whole frame the program sent, as hex; Nothing if none came in time.
    ''' </summary>
    Public Function ReadFrame(Optional timeoutMs As Integer = 3000) As String
        Dim frame As Byte() = Nothing
        WaitUntil(Function()
                      SyncLock Received
                          ' A frame is 7 bytes plus the payload length held in bytes 4 and 5, high
                          ' byte first. Until the header and then the whole frame have arrived,
                          ' keep waiting. For 55 AA 01 0B 00 00 0B the length is 7 + 0 = 7.
                          If Received.Count < 6 OrElse Received.Count < 7 + Received(4) * 256 + Received(5) Then
                              Return False
                          End If
                          frame = Received.Take(7 + Received(4) * 256 + Received(5)).ToArray()
                          ' Only this frame is removed, so a second frame that came in the same
                          ' write stays for the next call.
                          Received.RemoveRange(0, frame.Length)
                          Return True
                      End SyncLock
                  End Function, timeoutMs)
        Return If(frame Is Nothing, Nothing, BitConverter.ToString(frame).Replace("-", " "))
    End Function

    Public Sub Send(hex As String)
        ' Each space-separated piece must be one hex byte. A doubled space gives an empty piece,
        ' which Convert.ToByte rejects.
        Dim bytes As Byte() = hex.Split(" "c).Select(Function(b) Convert.ToByte(b, 16)).ToArray()
        Output.Write(bytes, 0, bytes.Length)
        Output.Flush()
    End Sub
End Module

''' <summary>
''' One test for each thing the tool does, through Form1 as the program's start joins it: the
''' window shown, the serial event thread on its port, the port picked and opened with the
''' window's own controls.
''' </summary>
Public Class FormTests
    Implements IDisposable

    ''' <summary>
    ''' xunit builds a new instance for each test, so each test gets its own window and shares only
    ''' the serial pair.
    ''' </summary>
    Private ReadOnly Form As New Form1

    Public Sub New()
        Form.Show()
        SerialEventThread.Start(Form.SerialPort1)
        Try
            ' Raises the box's drop-down as a user's click would, before the name from
            ' LANVEVO_PORT is expected among its items.
            DropDown(Form.Cbo_Port)
            Dim port As String = Environment.GetEnvironmentVariable("LANVEVO_PORT")
            Assert.Contains(port, Form.Cbo_Port.Items.Cast(Of String))
            Form.Cbo_Port.SelectedItem = port
            Form.Cbo_Baud.SelectedItem = "115200"
            Form.Btn_OpenPort.PerformClick()
            Assert.True(Form.SerialPort1.IsOpen)
            ' Drops anything received while opening, so each ReadFrame sees only frames caused by
            ' the test's own actions.
            BoardEnd.Clear()
        Catch
            ' xunit disposes no test whose constructor failed, and the window's log thread would
            ' keep the test host alive.
            Dispose()
            Throw
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Close()
        Form.Dispose()
    End Sub

    Private Shared Sub DropDown(box As ComboBox)
        ' OnDropDown is protected, so reflection reaches it. It raises the box's DropDown event.
        GetType(ComboBox).GetMethod("OnDropDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(box, {EventArgs.Empty})
    End Sub

    Private Function Logged(text As String, Optional timeoutMs As Integer = 3000) As Boolean
        ' Log lines go through RichTextPrint's queue and appear after the call that logs them, so
        ' this polls the box's text.
        Return WaitUntil(Function() Form.RichTextBox1.Text.Contains(text), timeoutMs)
    End Function

    ''' <summary>
    ''' Checks the frame the window sent, answers it as the board does and waits for the success line.
    ''' </summary>
    Private Sub ExpectAnswered(frame As String, answer As String, name As String)
        Assert.Equal(frame, BoardEnd.ReadFrame())
        ' The answer carries the sent cmd in byte 3. ProcessRecvData compares that byte with the
        ' head node before calling RecvRefresh, and RunFlowNode then logs the node's name with
        ' 通信成功.
        BoardEnd.Send(answer)
        Assert.True(Logged($"{name}:通信成功"))
    End Sub

    <Fact>
    Public Sub PortOpensAndCloses()
        Assert.Equal("关闭", Form.Btn_OpenPort.Text)
        Assert.False(Form.Cbo_Port.Enabled)
        ' Windows also raises DataReceived for an EOF byte (1A) after an earlier call has read it.
        GetType(Form1).GetMethod("SerialPort1_DataReceived", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Form, {Form.SerialPort1, Nothing})
        Form.Btn_OpenPort.PerformClick()
        Assert.False(Form.SerialPort1.IsOpen)
        Assert.Equal("打开", Form.Btn_OpenPort.Text)
        Assert.True(Form.Cbo_Port.Enabled)
        ' Only ClearFlowNode with isLog set writes this line, so closing cleared the flow.
        Assert.True(Logged("已清除未完成的通信命令"))

        Assert.Contains("921600", Form.Cbo_Baud.Items.Cast(Of String))
        Form.Cbo_Baud.SelectedItem = "921600"
        Form.Btn_OpenPort.PerformClick()
        Assert.Equal(921600, Form.SerialPort1.BaudRate)
    End Sub

    <Fact>
    Public Sub OsdText()
        Form.TextBox1.Text = "HELLO"
        Form.Button1.PerformClick()
        ' The payload is 05 followed by the ASCII of HELLO, a length byte ahead of the text. The
        ' checksum is 55+AA+01+A0+00+06+05+48+45+4C+4C+4F = 31F, low byte 1F.
        ExpectAnswered("55 AA 01 A0 00 06 05 48 45 4C 4C 4F 1F", "55 AA 01 A0 00 01 00 A1", "设置OSD内容")
    End Sub

    <Fact>
    Public Sub TimedOsdSendsSerial02Then03()
        Form.TextBox9.Text = "100"
        Form.CheckBox2.Checked = True
        ' The two frames differ only in eight 02 digits (30 32) becoming 03 (30 33). Each of these
        ' adds 1 to the sum, so the checksum goes from E9 to E9 + 8 = F1.
        ExpectAnswered("55 AA 01 A0 00 2C 0E 52 3A 30 32 20 42 3A 30 32 20 44 3A 30 32 0B 54 44 3A 30 32 20 48 44 3A 30 32 10 53 3A 30 32 20 48 43 3A 30 32 20 48 52 3A 30 32 E9",
                       "55 AA 01 A0 00 01 00 A1", "设置OSD内容")
        Assert.Equal("55 AA 01 A0 00 2C 0E 52 3A 30 33 20 42 3A 30 33 20 44 3A 30 33 0B 54 44 3A 30 33 20 48 44 3A 30 33 10 53 3A 30 33 20 48 43 3A 30 33 20 48 52 3A 30 33 F1",
                     BoardEnd.ReadFrame())
        Form.CheckBox2.Checked = False
    End Sub

    <Fact>
    Public Sub AlarmState()
        Form.Button2.PerformClick()
        ' Button2 sends payload 03 under cmd A1; Button5 further down sends 01 under the same cmd.
        ExpectAnswered("55 AA 01 A1 00 01 03 A5", "55 AA 01 A1 00 01 00 A2", "设置报警状态")
    End Sub

    <Fact>
    Public Sub PlayVoice()
        DropDown(Form.ComboBox3)
        DropDown(Form.ComboBox1)
        ' The drop-downs are raised first so the boxes hold items to pick from. The picked 2 and 5
        ' become the first two payload bytes.
        Form.ComboBox3.SelectedItem = 2
        Form.ComboBox1.SelectedItem = 5
        Form.Button8.PerformClick()
        ExpectAnswered("55 AA 01 21 00 04 02 05 00 01 2D", "55 AA 01 21 00 01 00 22", "播放语音")
    End Sub

    <Fact>
    Public Sub ProductId()
        Form.TextBox3.Text = "PID1"
        Form.Button13.PerformClick()
        ExpectAnswered("55 AA 01 09 00 04 50 49 44 31 1B", "55 AA 01 09 00 01 00 0A", "设置产品ID")
    End Sub

    <Fact>
    Public Sub TcpDomainPort()
        Form.TextBox4.Text = "a.cn:8080"
        Form.Button14.PerformClick()
        ExpectAnswered("55 AA 01 17 00 09 61 2E 63 6E 3A 38 30 38 30 8A", "55 AA 01 17 00 01 00 18", "设置产品ID")
    End Sub

    <Fact>
    Public Sub TcpPassthroughUpstream()
        Form.TextBox5.Text = "12 34"
        Form.Button15.PerformClick()
        ' The text is parsed as hex, so 12 34 goes out as two bytes. The checksum is
        ' 55+AA+01+20+00+02+12+34 = 168, low byte 68.
        ExpectAnswered("55 AA 01 20 00 02 12 34 68", "55 AA 01 20 00 01 00 21", "透传命令")
    End Sub

    <Fact>
    Public Sub QueryNetworkStatus()
        Form.Button16.PerformClick()
        ' The answer is two frames in one write: the reply that ends the node, then cmd 18 (24)
        ' with payload 01.
        ExpectAnswered("55 AA 01 0B 00 00 0B", "55 AA 01 0B 00 01 00 0C 55 AA 01 18 00 01 01 1A", "透传命令")
        Assert.Equal("TCP已连接", Form.Label4.Text)
    End Sub

    <Fact>
    Public Sub ReceiveShowsLinkStateDownlinkAndSkipsABadFrame()
        ' Three frames are sent in one write. The second is a downlink frame whose sum
        ' 55+AA+01+19+00+01+11 = 12B gives 2B, not the 2C sent. The third is a good downlink frame
        ' carrying AB CD.
        BoardEnd.Send("55 AA 01 18 00 01 00 19 55 AA 01 19 00 01 11 2C 55 AA 01 19 00 02 AB CD 93")
        Assert.True(WaitUntil(Function() Form.TextBox6.Text = "AB CD"))
        Assert.Equal("TCP未连接", Form.Label4.Text)
        Assert.Equal(Color.Red, Form.Label4.BackColor)
        Assert.True(Logged("RX: 55 AA 01 18 00 01 00 19 55 AA 01 19"))
        ' The bad frame is logged with its bytes and skipped, and the frame after it is still
        ' parsed.
        Assert.True(Logged("数据校验失败: 55 AA 01 19 00 01 11 2C"))
    End Sub

    <Fact>
    Public Sub KeepAliveIsSentOnceAndNotAwaited()
        Form.TextBox7.Text = "1"
        Form.TextBox8.Text = "6B 65"
        ' A count left from an earlier, longer interval.
        Form.Timer1cnt = 5
        Form.CheckBox1.Checked = True
        ' The keep-alive goes out under cmd 20 with 6B 65. Its checksum is 55+AA+01+20+00+02+6B+65
        ' = 1F2, low byte F2.
        Assert.Equal("55 AA 01 20 00 02 6B 65 F2", BoardEnd.ReadFrame())
        Form.CheckBox1.Checked = False
        ' The node awaits no reply, so it is removed right after its write and RunFlow then frees
        ' the flow.
        Assert.True(WaitUntil(Function() Not Form.G_CommunicationProtocol.getIsFlowList()))
        ' Nothing is resent and no result line is logged, because that node was removed without
        ' one.
        Assert.Null(BoardEnd.ReadFrame(1500))
        Assert.DoesNotContain("透传命令:", Form.RichTextBox1.Text)
    End Sub

    <Fact>
    Public Sub FlowEndsOnReplyAndResendsUntilTimeout()
        Form.Button5.PerformClick()
        ExpectAnswered("55 AA 01 A1 00 01 01 A3", "55 AA 01 A1 00 01 00 A2", "设置报警状态")
        ' The reply removed the node, so nothing is resent.
        Assert.Null(BoardEnd.ReadFrame(1500))

        Form.Button5.PerformClick()
        ' Left unanswered, the same frame goes out four times before the timeout is logged.
        For sends As Integer = 1 To 4
            Assert.Equal("55 AA 01 A1 00 01 01 A3", BoardEnd.ReadFrame())
        Next
        Assert.True(Logged("设置报警状态:通信超时"))
        Assert.Null(BoardEnd.ReadFrame(100))
        ' After the timeout the node is gone, and RunFlow has freed the flow.
        Assert.False(Form.G_CommunicationProtocol.getIsFlowList())
    End Sub

    <Fact>
    Public Sub LogShowsTxAndRxAndClears()
        Form.Button16.PerformClick()
        BoardEnd.ReadFrame()
        BoardEnd.Send("55 AA 01 0B 00 01 00 0C")
        Assert.True(Logged("RX: 55 AA 01 0B 00 01 00 0C"))
        Dim log As RichTextBox = Form.RichTextBox1
        Assert.True(Logged("TX: 55 AA 01 0B 00 00 0B"))
        ' Selecting the TX: prefix reads back the colour AddLog gave it.
        log.Select(log.Text.IndexOf("TX:"), 3)
        Assert.Equal(Color.Blue, log.SelectionColor)
        Form.ToolStripButton1.PerformClick()
        Assert.Equal("", log.Text)
    End Sub
End Class
