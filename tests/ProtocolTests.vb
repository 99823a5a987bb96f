Imports System.IO.Ports

Public Class FrameRuleTests
    <Fact>
    Public Sub PackedFrameIsValidAndAnyChangeOrShortFrameIsNot()
        Dim frame As Byte() = ZALVERO.PackData(&HA1, {3})
        ' 55+AA+01+A1+00+01+03 = 1A5, so the checksum byte is A5.
        Assert.Equal(New Byte() {&H55, &HAA, 1, &HA1, 0, 1, 3, &HA5}, frame)
        Assert.True(ZALVERO.IsDataValid(frame))
        ' Changing only the payload leaves the checksum stale, so the frame fails.
        frame(6) = 4
        Assert.False(ZALVERO.IsDataValid(frame))
        ' Six bytes of header, cmd and length with no checksum, one short of the 7-byte minimum.
        Assert.False(ZALVERO.IsDataValid(New Byte() {&H55, &HAA, 1, &HB, 0, &HB}))
    End Sub

    <Fact>
    Public Sub HexInputAcceptsSeparatorsAndPadsAnOddDigitCount()
        ' Spaces, hyphens, commas and the outer blanks are all skipped between the digit pairs.
        Assert.Equal(New Byte() {&H11, &H22, &H33, &H44}, SharedFunction.HexStringToByte(" 11 22-33,44 "))
        ' With an odd count, the last digit stands alone and becomes 03.
        Assert.Equal(New Byte() {&H12, &H3}, SharedFunction.HexStringToByte("123"))
    End Sub
End Class

Public Class SendNodeTests
    Private Function SentNode() As SendNode
        Dim node As New SendNode(1, 3)
        node.SetSendData({1}, 1000)
        node.SendRefresh()
        Return node
    End Function

    <Fact>
    Public Sub NeedResendFollowsSendReplyCountAndTimeout()
        Dim node As New SendNode(1, 3)
        node.SetSendData({1}, 1000)
        Assert.True(node.NeedResend())

        node = SentNode()
        Assert.False(node.NeedResend())
        ' 1500 ms back is past the 1000 given to SetSendData, so the unanswered node is due again.
        node.SendTime = Now.AddMilliseconds(-1500)
        Assert.True(node.NeedResend())

        node.RecvRefresh({1})
        Assert.False(node.NeedResend())

        node = SentNode()
        ' At a count of 3, the same 3 the constructor got, an overdue node is no longer resent.
        node.SendCount = 3
        node.SendTime = Now.AddMilliseconds(-1500)
        Assert.False(node.NeedResend())
    End Sub
End Class

Public Class CommunicationProtocolTests
    Implements IDisposable

    Private ReadOnly Log As New RichTextBox
    Private ReadOnly Print As New RichTextPrint(Log)
    ''' <summary>
    ''' The port is never opened, so every Write in RunFlowNode throws.
    ''' </summary>
    Private ReadOnly Protocol As New CommunicationProtocol(Print, New SerialPort)

    Public Sub Dispose() Implements IDisposable.Dispose
        Print.Close()
    End Sub

    <Fact>
    Public Sub FlowOnAClosedPortLogsTheFailureAndIsFreedAgain()
        Dim node As New SendNode(1, 3)
        node.SetSendData({&H55, &HAA, 1, &HB, 0, 0, &HB})
        Protocol.setIsFlowList(True)
        Protocol.AddFlowNode("查询网络状态", node)
        ' RunFlowNode catches the throw, logs it with the node's name and removes the node.
        Assert.True(WaitUntil(Function() Log.Text.Contains("查询网络状态:串口发送数据失败")))
        Assert.True(WaitUntil(Function() Not Protocol.getIsFlowList() AndAlso Not Protocol.getHasFlowNode()))

        ' With no node added, RunFlow frees the flow again on its next turn, within about 10 ms.
        Protocol.setIsFlowList(True)
        Assert.True(WaitUntil(Function() Not Protocol.getIsFlowList()))
    End Sub

    <Fact>
    Public Sub ReceivedFramesUpdateTheirRegisteredControlsUnlessInvalid()
        Dim state As New Label With {.Text = "TCP连接状态"}
        Dim downlink As New TextBox
        Protocol.AddControlDic(24, state)
        Protocol.AddControlDic(25, downlink)

        ' Two good frames in one read. 55+AA+01+18+00+01+01 = 11A gives 1A, and
        ' 55+AA+01+19+00+02+AB+CD = 293 gives 93.
        Protocol.ProcessRecvData({&H55, &HAA, 1, &H18, 0, 1, 1, &H1A, &H55, &HAA, 1, &H19, 0, 2, &HAB, &HCD, &H93})
        Assert.Equal("TCP已连接", state.Text)
        Assert.Equal(Color.Green, state.BackColor)
        Assert.Equal("AB CD", downlink.Text)

        ' These sums give 19 and 2B, not the 1A and 2C sent, so neither frame changes its control.
        Protocol.ProcessRecvData({&H55, &HAA, 1, &H18, 0, 1, 0, &H1A, &H55, &HAA, 1, &H19, 0, 1, &H11, &H2C})
        Assert.Equal("TCP已连接", state.Text)
        Assert.Equal("AB CD", downlink.Text)
    End Sub

    <Fact>
    Public Sub LinesLoggedFromSeveralThreadsAtOnceAreAllPrinted()
        ' With a handle, the lines are appended on this thread while WaitUntil pumps.
        Log.CreateControl()
        ' Four threads add 100 lines each, so all 400 must appear if no concurrent add is lost.
        Dim writers As List(Of Threading.Thread) = Enumerable.Range(0, 4).Select(
            Function(n) New Threading.Thread(Sub()
                                                 For i As Integer = 1 To 100
                                                     Print.AddQueue(New RichTextNodeConfig("line", Color.Black), 1)
                                                 Next
                                             End Sub)).ToList()
        writers.ForEach(Sub(writer) writer.Start())
        writers.ForEach(Sub(writer) writer.Join())
        ' The limit is 10 s because the lines are appended on this thread only while WaitUntil
        ' pumps.
        Assert.True(WaitUntil(Function() Log.Lines.Count(Function(line) line.EndsWith("line")) = 400, 10000))
    End Sub
End Class
