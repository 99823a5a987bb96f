''' <summary>
''' Tracks one outgoing command: the bytes to send, when and how often they were sent, and any
''' replies collected. A caller marks the first send with SendRefresh, each retry with ResendRefresh
''' and each reply with RecvRefresh, and polls NeedResend in between to decide whether to transmit
''' again. SendStatus and RecvStatus are plain integers holding the enum values.
''' </summary>
Public Class SendNode
#Region "发送 接收节点"
    Public Enum RecvStatusEnum
        None = 0
        Recv = 1
        Timeout = 2
    End Enum
    Public Enum SendStatusEnum
        None = 0
        Send = 1
        Timeout = 2
    End Enum

    Public Property CommandType As Integer

    Public Property SendTime As Date
    Public Property SendData As Byte() '发送的数据
    Public Property SendCount As Integer '发送次数
    Public Property SendInterval As Integer '发送间隔
    Public Property SendTimeout As Integer
    Public Property SendStatus As Integer

    Public Property RecvStatus As Integer

    Public Property RecvDataList As List(Of Byte())
    Public Property TipInfo As String

    Public Property MaxResendCount As Integer

    Public Property IsRecvData As Boolean '是否需要接收
    Public Property Control As System.Windows.Forms.Control

    Public Sub New(mCommandType As Integer, Optional mMaxResendCount As Integer = 3)
        CommandType = mCommandType
        RecvDataList = New List(Of Byte())
        MaxResendCount = mMaxResendCount
        IsRecvData = True
    End Sub
    Public Sub SetControl(mControl As System.Windows.Forms.Control)
        Control = mControl
    End Sub
    ''' <summary>
    ''' Unlike the command-type constructor, this one leaves MaxResendCount at 0, so after the first
    ''' send NeedResend returns False. The other constructor leaves SendTimeout at 0 until
    ''' SetSendData is called.
    ''' </summary>
    Public Sub New(Mysenddata As Byte())
        SendData = Mysenddata
        SendInterval = 0
        SendTimeout = 1000
        RecvStatus = RecvStatusEnum.None
        SendStatus = SendStatusEnum.None
        RecvDataList = New List(Of Byte())
    End Sub
    ''' <summary>
    ''' Clears both statuses so the node can carry new data, but keeps SendCount; SendRefresh is
    ''' what resets it.
    ''' </summary>
    Public Sub SetSendData(Mysenddata As Byte(), Optional gSendTimeout As Integer = 1000)
        SendData = Mysenddata
        SendInterval = 0
        SendTimeout = gSendTimeout
        RecvStatus = RecvStatusEnum.None
        SendStatus = SendStatusEnum.None
    End Sub
    Public Sub AddRecvData(RecvData As Byte())
        If RecvDataList Is Nothing Then
            RecvDataList = New List(Of Byte())
        End If
        RecvDataList.Add(RecvData)
    End Sub
    ''' <summary>
    ''' Returns True if the data has not been sent yet, and False once it has been sent and
    ''' answered. Otherwise it returns True only while SendCount is below MaxResendCount and
    ''' SendTimeout has passed since SendTime. With timeout 1000 and maximum 3, that gives one True
    ''' per second until three ResendRefresh calls raise SendCount to 3.
    ''' </summary>
    Public Function NeedResend() As Boolean
        If SendStatus = SendStatusEnum.Send AndAlso RecvStatus = RecvStatusEnum.Recv Then
            Return False
        End If
        If SendStatus = SendStatusEnum.Send Then
            If SendCount < MaxResendCount Then
                If SendTime.AddMilliseconds(SendTimeout) < Now Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            Return True
        End If
    End Function
    Public Sub ResendRefresh()
        SendStatus = SendStatusEnum.Send
        SendCount += 1
        SendTime = Now
    End Sub
    Public Sub SendRefresh()
        SendStatus = SendStatusEnum.Send
        SendTime = Now
        SendCount = 0
    End Sub
    Public Sub RecvRefresh(Myrecvdata As Byte())
        AddRecvData(Myrecvdata)
        RecvStatus = RecvStatusEnum.Recv
    End Sub

    Public Sub SetTipInfo(mTipInfo As String)
        TipInfo = mTipInfo
    End Sub



#End Region

End Class
