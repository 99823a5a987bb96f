' A Windows Forms test panel that opens a serial port, logs what it receives, and builds command
' frames from user input for a shared CommunicationProtocol object to send. Most send handlers
' follow one order: refuse while getIsFlowList reports a flow running, call ClearFlowNode, mark
' the flow as running, wrap a payload with ZALVERO.PackData under a command number, and add one
' SendNode with AddFlowNode. Received bytes are read on the port's DataReceived event, queued for
' display through RichTextPrint and passed to ProcessRecvData. Two timers repeat sends: Timer1
' sends a hex pass-through payload, and Timer2 sends an OSD text frame with a cycling two-digit
' number.
Imports System.IO.Ports
Imports System.Text
Imports System.Threading

Public Class Form1
    Public G_RichTextPrint As RichTextPrint
    Public G_CommunicationProtocol As CommunicationProtocol
    ''' <summary>
    ''' When True, the receive handler ignores incoming data entirely; it is passed together with
    ''' isListen to SharedFunction.CloseSerial.
    ''' </summary>
    Public isread As Boolean = False
    ''' <summary>
    ''' Set True while the receive handler is reading and set back to False on every exit path of
    ''' that handler, including the exception path.
    ''' </summary>
    Public isListen As Boolean = False
    Private _recvBuffer(4095) As Byte
    ''' <summary>
    ''' Gathers bytes across the read passes of one DataReceived event; it is emptied before the
    ''' batch is logged and parsed, so each batch is handled once.
    ''' </summary>
    Public recvBufferli As List(Of Byte)
    Public recvBufferliindex As Integer = 0

    ''' <summary>
    ''' The printer and protocol objects are created here, before any button or receive handler can
    ''' use them, and the receive list is created here as well.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = String.Format("{0}_V{1}", Application.ProductName, Application.ProductVersion)
        G_RichTextPrint = New RichTextPrint(Me.RichTextBox1)
        G_CommunicationProtocol = New CommunicationProtocol(G_RichTextPrint, SerialPort1)
        G_CommunicationProtocol.AddControlDic(24, Label4)
        G_CommunicationProtocol.AddControlDic(25, TextBox6)
        recvBufferli = New List(Of Byte)
    End Sub

    ''' <summary>
    ''' The button caption holds the port state: "关闭" (close) means the port is open, so a click
    ''' closes it. On a failed check the handler calls itself with Nothing; because the caption was
    ''' already set to "关闭", that call takes the close branch, restores the caption and combo boxes,
    ''' and closes the port.
    ''' </summary>
    Private Sub Btn_OpenPort_Click(sender As Object, e As EventArgs) Handles Btn_OpenPort.Click
        If Btn_OpenPort.Text = "关闭" Then
            Btn_OpenPort.Text = "打开"
            Btn_OpenPort.BackColor = Color.Transparent

            Cbo_Port.Enabled = True
            Cbo_Baud.Enabled = True
            Call G_CommunicationProtocol.setIsFlowList(False)
            Call G_CommunicationProtocol.ClearFlowNode(True)
            Call SharedFunction.CloseSerial(SerialPort1, isread, isListen)

        Else
            Cbo_Port.Enabled = False
            Cbo_Baud.Enabled = False
            Btn_OpenPort.Text = "关闭"
            Btn_OpenPort.BackColor = Color.OrangeRed
            ' Baud_Rate stays 0 unless TryParse succeeds: "9600" gives 9600, while "abc" fails the
            ' check below and triggers the recursive close.
            Dim Baud_Rate As Integer = 0

            If String.IsNullOrEmpty(Me.Cbo_Port.Text) Then
                MsgBox("请选择端口号！")
                Btn_OpenPort_Click(Nothing, Nothing)
                Exit Sub
            Else
                If String.IsNullOrEmpty(Me.Cbo_Baud.Text) OrElse Integer.TryParse(Me.Cbo_Baud.Text, Baud_Rate) = False Then
                    MsgBox("请选择波特率！")
                    Btn_OpenPort_Click(Nothing, Nothing)
                    Exit Sub
                End If
            End If

            If SharedFunction.OpenSerial(SerialPort1, Me.Cbo_Port.Text, Baud_Rate) = True Then
            Else
                MsgBox("串口打开失败！")
                Btn_OpenPort_Click(Nothing, Nothing)
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each pass of the loop takes every byte waiting, appends it to recvBufferli, sleeps 5 ms so
    ''' that more bytes can arrive, and repeats while bytes remain. A reply that arrives in pieces
    ''' is therefore logged and parsed as one block. If the first pass finds no bytes, the handler
    ''' returns without logging anything.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(sender As Object, e As SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        If isread = False Then
            isListen = True

            ' Static keeps j between events, but each pass overwrites it before use, so no value
            ' carries over in practice.
            Static j As Integer = 0
            Dim port As SerialPort = CType(sender, SerialPort)

            Try
                Do

                    j = port.BytesToRead ''提取字符数
                    If j > 0 Then
                        Dim tmp(j - 1) As Byte ''创建一个接收容器
                        port.Read(tmp, 0, j) ''一次读取j个字节
                        recvBufferli.AddRange(tmp)
                        Thread.Sleep(5)
                    Else
                        isListen = False
                        Exit Sub
                    End If
                Loop While port.BytesToRead > 0


                ' The list is copied to an array and cleared before use, so the same array goes
                ' both to the display queue under "RX:" and to ProcessRecvData.
                If recvBufferli.Count > 0 Then
                    Dim temp As Byte() = recvBufferli.ToArray
                    recvBufferli.Clear()
                    G_RichTextPrint.AddQueue(Me.RichTextBox1, New RichTextNodeConfig(New Object() {"RX:", Color.Green, New Font("宋体", 8), temp}), 1)

                    G_CommunicationProtocol.ProcessRecvData(temp)
                End If
                isListen = False
            Catch ex As Exception
                ' Any exception raised while reading or parsing is shown in red with its message,
                ' and isListen is reset so later events are not skipped.
                isListen = False
                G_RichTextPrint.AddQueue(Me.RichTextBox1, New RichTextNodeConfig(New Object() {$"串口接收数据失败,原因:{ex.Message}", Color.Red}), 1)
            End Try
        End If
    End Sub

    Private Sub Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Timer1 is stopped first so that no repeat send starts while the printer and port are
        ' being shut down.
        Me.Timer1.Enabled = False
        If IsNothing(G_RichTextPrint) = False Then
            Call G_RichTextPrint.Close()
        End If

        If SerialPort1.IsOpen = True Then
            Call SharedFunction.CloseSerial(SerialPort1, isread, isListen)
        End If
    End Sub

    Private Sub Cbo_Port_DropDown(sender As Object, e As EventArgs) Handles Cbo_Port.DropDown
        ' The list is rebuilt from SerialPort.GetPortNames each time the drop-down opens, so ports
        ' plugged in after startup appear.
        Cbo_Port.Items.Clear()

        Cbo_Port.Items.AddRange(SerialPort.GetPortNames)
    End Sub

    ''' <summary>
    ''' The OSD payload is one length byte followed by the ASCII bytes of TextBox1, packed under
    ''' command 160: "AB" gives {2, &amp;H41, &amp;H42}. Text longer than 255 characters makes CByte
    ''' throw.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click '发送OSD内容
        If G_CommunicationProtocol.getIsFlowList() = True Then
            MsgBox("正在通信中！")
            Exit Sub
        End If
        G_CommunicationProtocol.ClearFlowNode(False)
        G_CommunicationProtocol.setIsFlowList(True)
        Dim tmpdatali As New List(Of Byte)
        Dim osd As String = Me.TextBox1.Text
        Dim data As Byte() = Encoding.ASCII.GetBytes(osd)
        If IsNothing(data) OrElse data.Length = 0 Then
            MsgBox("请输入正确的OSD内容！")
        Else
            tmpdatali.Add(CByte(data.Length))
            tmpdatali.AddRange(data)
            data = ZALVERO.PackData(160, tmpdatali.ToArray)
            Dim node As New SendNode(1, 3)
            Call node.SetSendData(data, 1000)
            Call G_CommunicationProtocol.AddFlowNode("设置OSD内容", node)
        End If
    End Sub
    ''' <summary>
    ''' One handler serves six buttons; each button's Tag holds the alarm-state value, which is sent
    ''' as a one-byte payload under command 161. The Tag must be numeric text from 0 to 255, or CInt
    ''' or CByte throws.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click, Button7.Click, Button6.Click, Button4.Click, Button2.Click, Button3.Click
        If G_CommunicationProtocol.getIsFlowList() = True Then
            MsgBox("正在通信中！")
            Exit Sub
        End If
        G_CommunicationProtocol.ClearFlowNode(False)
        G_CommunicationProtocol.setIsFlowList(True)
        Dim btn As Button = CType(sender, Button)
        Dim id As Integer = CInt(btn.Tag)

        Dim senddata As Byte() = {CByte(id)}
        Call G_CommunicationProtocol.ClearFlowNode(False)
        senddata = ZALVERO.PackData(161, senddata)


        Dim node As New SendNode(1, 3)
        Call G_CommunicationProtocol.setIsFlowList(True)
        Call node.SetSendData(senddata, 1000)
        Call G_CommunicationProtocol.AddFlowNode("设置报警状态", node)
    End Sub

    ''' <summary>
    ''' The payload has four bytes: the ComboBox3 value, the ComboBox1 value, then 0 and 1, packed
    ''' under command 33. With ComboBox1 at "5" and ComboBox3 at "2" it is {2, 5, 0, 1}.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click, Button8.Click
        If G_CommunicationProtocol.getIsFlowList() = True Then
            MsgBox("正在通信中！")
            Exit Sub
        End If
        G_CommunicationProtocol.ClearFlowNode(False)
        G_CommunicationProtocol.setIsFlowList(True)
        Dim btn As Button = CType(sender, Button)
        Dim id As Integer = CInt(btn.Tag)
        Dim id1 As Integer = 0
        If Integer.TryParse(Me.ComboBox1.Text.Trim, id1) = False Then
            MsgBox("请输入正确的音乐序号！")
            Exit Sub
        Else

        End If
        Dim id2 As Integer = 0
        If Integer.TryParse(Me.ComboBox3.Text.Trim, id2) = False Then
            MsgBox("请输入正确的音乐序号！")
            Exit Sub
        Else

        End If
        ' The drop-downs offer 1 to 255, but a typed value outside 0 to 255 makes CByte throw.
        Dim senddata As Byte() = {CByte(id2), CByte(id1), 0, 1}

        Call G_CommunicationProtocol.ClearFlowNode(False)
        senddata = ZALVERO.PackData(33, senddata)


        Dim node As New SendNode(1, 3)
        Call G_CommunicationProtocol.setIsFlowList(True)
        Call node.SetSendData(senddata, 1000)
        Call G_CommunicationProtocol.AddFlowNode("播放语音", node)
    End Sub

    ''' <summary>
    ''' The text is normalised by StringToHexString and then converted by HexStringToByte, and the
    ''' bytes are sent under command 23. The KeyPress filter limits what can be typed to hex digits
    ''' and spaces.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim hexstr As String = Me.TextBox2.Text
        If G_CommunicationProtocol.getIsFlowList() = True Then
            MsgBox("正在通信中！")
            Exit Sub
        End If
        G_CommunicationProtocol.ClearFlowNode(False)
        G_CommunicationProtocol.setIsFlowList(True)
        Call G_CommunicationProtocol.ClearFlowNode(False)
        hexstr = SharedFunction.StringToHexString(hexstr)
        If IsNothing(hexstr) OrElse hexstr.Length = 0 Then
            MsgBox("请输入正确的透传数据！")
        Else
            Dim data As Byte() = SharedFunction.HexStringToByte(hexstr)
            data = ZALVERO.PackData(23, data)
            Dim node As New SendNode(1, 3)
            Call node.SetSendData(data, 1000)
            Call G_CommunicationProtocol.setIsFlowList(True)
            Call G_CommunicationProtocol.AddFlowNode("透传命令", node)
        End If
    End Sub
    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress, TextBox5.KeyPress
        ' Setting Handled to True discards the key, so only hex digits, space and backspace reach
        ' the box.
        e.Handled = Not String.Format("0123456789ABCDEFabcdef{0} ", ControlChars.Back).Contains(e.KeyChar)
    End Sub

    ''' <summary>
    ''' The command number is the first byte of the hex text in ComboBox1, and any further bytes are
    ''' ignored. The payload is the button's Tag as a single byte.
    ''' </summary>
    Private Sub SplitContainer2_Panel2_Click(sender As Object, e As EventArgs)
        Dim btn As Button = CType(sender, Button)
        If G_CommunicationProtocol.getIsFlowList() = True Then
            MsgBox("正在通信中！")
            Exit Sub
        End If
        G_CommunicationProtocol.ClearFlowNode(False)
        G_CommunicationProtocol.setIsFlowList(True)
        Dim cmd As Byte() = SharedFunction.HexStringToByte(Me.ComboBox1.Text.Trim)
        If IsNothing(cmd) OrElse cmd.Length = 0 Then
            MsgBox("请输入正确的命令！")
        Else
            Dim id As Integer = CInt(btn.Tag)
            Dim senddata As Byte() = {CByte(id)}
            Call G_CommunicationProtocol.ClearFlowNode(False)
            senddata = ZALVERO.PackData(cmd(0), senddata)
            Dim node As New SendNode(1, 3)
            Call node.SetSendData(senddata, 1000)
            Call G_CommunicationProtocol.setIsFlowList(True)
            Call G_CommunicationProtocol.AddFlowNode("IPC请求回复", node)
        End If
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Me.RichTextBox1.Clear()
    End Sub

    Private Sub ComboBox1_DropDown(sender As Object, e As EventArgs) Handles ComboBox1.DropDown, ComboBox3.DropDown
        ' The list is filled with 1 to 255, which are exactly the values that fit in the one-byte
        ' music numbers.
        Dim box As ComboBox = CType(sender, ComboBox)
        box.Items.Clear()
        For i As Integer = 1 To 255 Step 1
            box.Items.Add(i)
        Next
    End Sub

    ''' <summary>
    ''' The ASCII text of TextBox3 is sent under command 9. The empty check runs before the busy
    ''' check here, so an empty ID leaves the flow state unchanged.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim pidstr As String = Me.TextBox3.Text
        Dim data As Byte() = Encoding.ASCII.GetBytes(pidstr)
        If IsNothing(data) OrElse data.Length = 0 Then
            MsgBox("请输入正确的产品ID！")
            Exit Sub
        End If
        If G_CommunicationProtocol.getIsFlowList() = True Then
            MsgBox("正在通信中！")
            Exit Sub
        End If
        G_CommunicationProtocol.ClearFlowNode(False)
        G_CommunicationProtocol.setIsFlowList(True)
        data = ZALVERO.PackData(9, data)
        Dim node As New SendNode(1, 3)
        G_CommunicationProtocol.setIsFlowList(True)
        Call node.SetSendData(data, 1000)
        Call G_CommunicationProtocol.AddFlowNode("设置产品ID", node)
    End Sub

    ''' <summary>
    ''' Works the same way as the TextBox2 pass-through, but reads TextBox5 and sends under command
    ''' 32.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim hexstr As String = Me.TextBox5.Text
        If G_CommunicationProtocol.getIsFlowList() = True Then
            MsgBox("正在通信中！")
            Exit Sub
        End If
        G_CommunicationProtocol.ClearFlowNode(False)
        G_CommunicationProtocol.setIsFlowList(True)
        Call G_CommunicationProtocol.ClearFlowNode(False)
        hexstr = SharedFunction.StringToHexString(hexstr)
        If IsNothing(hexstr) OrElse hexstr.Length = 0 Then
            MsgBox("请输入正确的透传数据！")
        Else
            Dim data As Byte() = SharedFunction.HexStringToByte(hexstr)
            data = ZALVERO.PackData(32, data)
            Dim node As New SendNode(1, 3)
            Call node.SetSendData(data, 1000)
            Call G_CommunicationProtocol.setIsFlowList(True)
            Call G_CommunicationProtocol.AddFlowNode("透传命令", node)
        End If
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        ' The ASCII text of TextBox4 is sent under command 23, the same command number that the
        ' hex pass-through uses.
        Dim domainstr As String = Me.TextBox4.Text
        Dim data As Byte() = Encoding.ASCII.GetBytes(domainstr)
        If IsNothing(data) OrElse data.Length = 0 Then
            MsgBox("请输入正确的产品ID！")
            Exit Sub
        End If
        If G_CommunicationProtocol.getIsFlowList() = True Then
            MsgBox("正在通信中！")
            Exit Sub
        End If
        G_CommunicationProtocol.ClearFlowNode(False)
        G_CommunicationProtocol.setIsFlowList(True)
        data = ZALVERO.PackData(23, data)
        Dim node As New SendNode(1, 3)
        G_CommunicationProtocol.setIsFlowList(True)
        Call node.SetSendData(data, 1000)
        Call G_CommunicationProtocol.AddFlowNode("设置产品ID", node)
    End Sub

    Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress
        ' The interval box accepts only decimal digits, space and backspace.
        e.Handled = Not String.Format("0123456789{0} ", ControlChars.Back).Contains(e.KeyChar)
    End Sub

    ''' <summary>
    ''' SendingInterval counts Timer1 ticks. After conversion, OSDSendingInterval counts 10 ms ticks
    ''' of Timer2.
    ''' </summary>
    Public SendingInterval As Integer = 0
    Public OSDSendingInterval As Integer = 0
    Public SendingData As String = ""
    Public Timer1cnt As Integer = 0
    Public Timer2cnt As Integer = 0

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        ' The inputs are locked while repeating is on. TryParse writes 0 when it fails, so the
        ' preset 30 never survives bad text, and the check below rejects the 0. Unchecking the box
        ' from inside this handler raises the event again with Checked False, which unlocks the
        ' text boxes.
        If Me.CheckBox1.Checked = True Then
            Me.TextBox7.Enabled = False
            Me.TextBox8.Enabled = False
            SendingInterval = 30
            Integer.TryParse(Me.TextBox7.Text, SendingInterval)
            SendingData = Me.TextBox8.Text
            If SendingInterval < 1 OrElse String.IsNullOrEmpty(SendingData) Then
                MsgBox("请输入正确的发送间隔和发送内容！")
                Me.CheckBox1.Checked = False
                Exit Sub
            End If
            Me.Timer1.Enabled = True
        Else
            Me.Timer1.Enabled = False
            Me.TextBox7.Enabled = True
            Me.TextBox8.Enabled = True
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Timer1 ticks once a second. After a send the count restarts at 1, not 0, so later sends
        ' come every SendingInterval ticks: with 30, the count climbs from 1 to 30 in 29 ticks and
        ' the 30th tick sends. The count is not reset when the check box is ticked, so a count
        ' left past a lowered interval sends on the next tick.
        If Timer1cnt >= SendingInterval Then
            Timer1cnt = 1

            Dim hexstr As String = SendingData
            ' Timer1cnt has already been reset to 1, so a send skipped because a flow is busy is
            ' tried again only after a full interval, not on the next tick.
            If G_CommunicationProtocol.getIsFlowList() = True Then
                MsgBox("正在通信中！")
                Exit Sub
            End If
            G_CommunicationProtocol.ClearFlowNode(False)
            G_CommunicationProtocol.setIsFlowList(True)
            Call G_CommunicationProtocol.ClearFlowNode(False)
            hexstr = SharedFunction.StringToHexString(hexstr)
            If IsNothing(hexstr) OrElse hexstr.Length = 0 Then
                MsgBox("请输入正确的透传数据！")
            Else
                Dim data As Byte() = SharedFunction.HexStringToByte(hexstr)
                data = ZALVERO.PackData(32, data)
                ' Unlike the manual sends, this node is built with (1, 1) and has IsRecvData set
                ' to False.
                Dim node As New SendNode(1, 1)
                Call node.SetSendData(data, 1000)
                node.IsRecvData = False
                G_CommunicationProtocol.setIsFlowList(True)
                Call G_CommunicationProtocol.AddFlowNode("透传命令", node)
            End If
        Else
            Timer1cnt += 1
        End If
    End Sub
    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress
        e.Handled = Not String.Format("0123456789ABCDEFabcdef{0} ", ControlChars.Back).Contains(e.KeyChar)
    End Sub

    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        If G_CommunicationProtocol.getIsFlowList() = True Then
            MsgBox("正在通信中！")
            Exit Sub
        End If
        G_CommunicationProtocol.ClearFlowNode(False)
        G_CommunicationProtocol.setIsFlowList(True)
        Call G_CommunicationProtocol.ClearFlowNode(False)
        ' This fixed frame is sent as it stands, without passing through PackData.
        Dim data As Byte() = {&H55, &HAA, 1, &HB, 0, 0, &HB}
        Dim node As New SendNode(1, 3)
        Call node.SetSendData(data, 1000)
        Call G_CommunicationProtocol.setIsFlowList(True)
        Call G_CommunicationProtocol.AddFlowNode("透传命令", node)
    End Sub

    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
        e.Handled = Not String.Format("0123456789ABCDEFabcdef{0} ", ControlChars.Back).Contains(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Holds the last OSD number used; GetNewSN advances it before each send.
    ''' </summary>
    Public OSDbufSN As Integer = 0
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        ' The interval is read in milliseconds, with failed parsing giving 0 and being rejected.
        ' Timer2 ticks every 10 ms, so the value is divided by 10 to get a tick count: 500 gives
        ' 50. The division yields a Double that is rounded when stored, so 15 gives 2.
        If Me.CheckBox2.Checked = True Then
            Me.TextBox9.Enabled = False
            OSDSendingInterval = 500
            Integer.TryParse(Me.TextBox9.Text, OSDSendingInterval)
            If OSDSendingInterval < 1 Then
                MsgBox("请输入正确的发送间隔！")
                Me.CheckBox2.Checked = False
                Exit Sub
            End If
            OSDbufSN = 1
            Timer2.Interval = 10
            OSDSendingInterval = OSDSendingInterval / 10
            Timer2.Start()
        Else
            OSDbufSN = 1
            Timer2.Stop()
            Me.TextBox9.Enabled = True
        End If
    End Sub
    Public cntOSDSendingInterval As Integer = 0
    ''' <summary>
    ''' The counter rises by one each tick until it reaches the limit. If the protocol still holds a
    ''' flow node at that point, the count is kept at the limit so that the send is retried on the
    ''' next tick instead of waiting a whole interval again.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        If cntOSDSendingInterval < OSDSendingInterval Then
            cntOSDSendingInterval += 1
        Else
            If G_CommunicationProtocol.getHasFlowNode = True Then
                cntOSDSendingInterval = OSDSendingInterval
                Exit Sub
            End If
            G_CommunicationProtocol.ClearFlowNode(False)
            G_CommunicationProtocol.setIsFlowList(True)
            Dim tmpdatali As New List(Of Byte)
            Dim newSN As Integer = GetNewSN(OSDbufSN)

            Dim OSDinput As String = GetSnString(newSN)
            ' All eight labels carry the same two-digit number. Because GetSnString always returns
            ' two characters for 1 to 10, the text is always 43 characters long, for example "R:02
            ' B:02 D:02 TD:02 HD:02 S:02 HC:02 HR:02".
            Dim osd As String = $"R:{OSDinput} B:{OSDinput} D:{OSDinput} TD:{OSDinput} HD:{OSDinput} S:{OSDinput} HC:{OSDinput} HR:{OSDinput}"
            Dim data As Byte() = Encoding.ASCII.GetBytes(osd)
            tmpdatali.Add(CByte(data.Length))
            tmpdatali.AddRange(data)
            data = ZALVERO.PackData(160, tmpdatali.ToArray)
            ' These fixed offsets overwrite bytes of the packed frame and so depend on the frame
            ' layout PackData produces for a 43-byte text. The last byte is zeroed before
            ' GetCheckSumMod2 runs, so the new checksum does not depend on the value PackData
            ' wrote there.
            data(6) = 14 ''坐标长度
            data(21) = 11 ''坐标X
            data(33) = 16 ''写坐标长度
            data(data.Length - 1) = 0 ''校验和
            data(data.Length - 1) = SharedFunction.GetCheckSumMod2(data)
            Dim node As New SendNode(1, 3)
            Call node.SetSendData(data, 800)
            G_CommunicationProtocol.ClearFlowNode(False)
            Call G_CommunicationProtocol.AddFlowNode("设置OSD内容", node)
            Console.WriteLine("发送OSD内容")
            cntOSDSendingInterval = 0
        End If
    End Sub

    ''' <summary>
    ''' Advances sn through the ByRef argument and returns the new value, wrapping to 1 once sn is
    ''' above 9. Starting from 1, successive calls give 2, 3, up to 10, then 1, then 2 again.
    ''' </summary>
    Public Function GetNewSN(ByRef sn As Integer) As Integer
        Dim result As Integer = 1
        If sn > 9 Then
            result = 1
            sn = 1
        Else
            sn += 1
            result = sn
        End If
        Return result
    End Function
    ''' <summary>
    ''' Pads single digits with a leading zero so every number is two characters: 2 gives "02" and
    ''' 10 gives "10".
    ''' </summary>
    Public Function GetSnString(ByVal sn As Integer) As String
        Dim result As String = ""
        If sn < 10 Then
            result = $"0{sn}"
        Else
            result = sn.ToString
        End If
        Return result
    End Function
End Class
