Imports System.IO.Ports
Imports System.Threading

''' <summary>
''' The send/await flow: an ordered list of named SendNodes worked off one at a time by a
''' background thread, and the parser that hands each received frame to its node and to the
''' control registered under its cmd.
''' </summary>
Public Class CommunicationProtocol
    Public G_RichTextPrint As RichTextPrint
    Public G_SerialPort As SerialPort
    Public FlowThread As Thread
    ''' <summary>
    ''' The UI thread, the flow thread and the serial port's thread all touch the flow, so every
    ''' access to FlowList and IsFlowList holds this lock.
    ''' </summary>
    Private ReadOnly FlowLock As New Object
    Private ReadOnly FlowList As New List(Of SendNode)
    Private IsFlowList As Boolean = False
    Private ReadOnly ControlDic As New Dictionary(Of Integer, Control)

    Public Sub New(mRichTextPrint As RichTextPrint, mSerialPort As SerialPort)
        G_RichTextPrint = mRichTextPrint
        G_SerialPort = mSerialPort
        ' A background thread, so closing the window ends the process.
        FlowThread = New Thread(AddressOf RunFlow)
        FlowThread.IsBackground = True
        FlowThread.Start()
    End Sub

    Public Sub AddControlDic(cmd As Integer, mControl As Control)
        ControlDic(cmd) = mControl
    End Sub

    Public Function getIsFlowList() As Boolean
        SyncLock FlowLock
            Return IsFlowList
        End SyncLock
    End Function

    Public Sub setIsFlowList(value As Boolean)
        SyncLock FlowLock
            IsFlowList = value
        End SyncLock
    End Sub

    ''' <summary>
    ''' True while the flow still holds a node.
    ''' </summary>
    Public Function getHasFlowNode() As Boolean
        SyncLock FlowLock
            Return FlowList.Count > 0
        End SyncLock
    End Function

    Public Sub AddFlowNode(name As String, node As SendNode)
        node.SetTipInfo(name)
        SyncLock FlowLock
            FlowList.Add(node)
            IsFlowList = True
        End SyncLock
    End Sub

    Public Sub ClearFlowNode(isLog As Boolean)
        SyncLock FlowLock
            FlowList.Clear()
        End SyncLock
        If isLog Then
            AddLog("已清除未完成的通信命令", Color.Black)
        End If
    End Sub

    Private Sub RunFlow()
        While True
            Dim node As SendNode = Nothing
            SyncLock FlowLock
                If FlowList.Count = 0 Then
                    ' A sender marks the flow busy before it checks its input; with no node
                    ' added the flow is free again.
                    IsFlowList = False
                Else
                    node = FlowList(0)
                End If
            End SyncLock
            If IsNothing(node) = False Then
                RunFlowNode(node)
            End If
            Thread.Sleep(10)
        End While
    End Sub

    Private Sub RunFlowNode(node As SendNode)
        Dim result As String = Nothing
        Dim resultColor As Color = Color.Green
        Try
            If node.NeedResend() Then
                If node.SendStatus = SendNode.SendStatusEnum.Send Then
                    node.ResendRefresh()
                Else
                    node.SendRefresh()
                End If
                G_SerialPort.Write(node.SendData, 0, node.SendData.Length)
                AddLog("TX:", Color.Blue, node.SendData)
                If node.IsRecvData = False Then
                    RemoveFlowNode(node)
                End If
            ElseIf node.RecvStatus = SendNode.RecvStatusEnum.Recv Then
                result = "通信成功"
            ElseIf node.SendCount >= node.MaxResendCount AndAlso node.SendTime.AddMilliseconds(node.SendTimeout) < Now Then
                result = "通信超时"
                resultColor = Color.Red
            End If
        Catch ex As Exception
            result = $"串口发送数据失败,原因:{ex.Message}"
            resultColor = Color.Red
        End Try
        If IsNothing(result) = False Then
            RemoveFlowNode(node)
            AddLog($"{node.TipInfo}:{result}", resultColor)
        End If
    End Sub

    Private Sub RemoveFlowNode(node As SendNode)
        SyncLock FlowLock
            FlowList.Remove(node)
        End SyncLock
    End Sub

    Private Sub AddLog(text As String, textColor As Color, Optional data As Byte() = Nothing)
        G_RichTextPrint.AddQueue(New RichTextNodeConfig(New Object() {text, textColor, New Font("宋体", 8), data}), 1)
    End Sub

    ''' <summary>
    ''' Finds each frame in one read's bytes: 55 AA, version, cmd, payload length high byte
    ''' first, payload, checksum.
    ''' </summary>
    Public Sub ProcessRecvData(data As Byte())
        Dim i As Integer = 0
        While i + 6 < data.Length
            If data(i) <> ZALVERO.HeadData(0) OrElse data(i + 1) <> ZALVERO.HeadData(1) Then
                i += 1
                Continue While
            End If
            Dim frameLength As Integer = Math.Min(data(i + 4) * 256 + data(i + 5) + 7, data.Length - i)
            Dim frame(frameLength - 1) As Byte
            Array.Copy(data, i, frame, 0, frameLength)
            i += frameLength
            If ZALVERO.IsDataValid(frame) = False Then
                AddLog("数据校验失败:", Color.Red, frame)
                Continue While
            End If

            Dim cmd As Integer = frame(3)
            SyncLock FlowLock
                If FlowList.Count > 0 AndAlso FlowList(0).SendData(3) = cmd Then
                    FlowList(0).RecvRefresh(frame)
                End If
            End SyncLock

            Dim payload(frameLength - 8) As Byte
            Array.Copy(frame, 6, payload, 0, payload.Length)
            Dim mControl As Control = Nothing
            If ControlDic.TryGetValue(cmd, mControl) = False Then
                Continue While
            End If
            Select Case cmd
                Case 24
                    If payload.Length > 0 AndAlso payload(0) = 1 Then
                        SharedFunction.SetFromUI(mControl, "TCP已连接", Color.White, Color.Green)
                    Else
                        SharedFunction.SetFromUI(mControl, "TCP未连接", Color.White, Color.Red)
                    End If
                Case 25
                    SharedFunction.SetFromUI(mControl, SharedFunction.ByteToHexString(payload).Trim(), mControl.ForeColor, mControl.BackColor)
            End Select
        End While
    End Sub
End Class
