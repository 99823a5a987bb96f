''' <summary>
''' Abstract base for a communication channel. Subclasses open, close and configure the link and
''' report its status. They send raw bytes or SendNode packets, receive replies and create new
''' instances, and mCommunicationFlow holds a RichTextPrint for logging.
''' </summary>
Public MustInherit Class Transmitter
    Public mCommunicationFlow As RichTextPrint
    Public MustOverride Sub SendData(data As SendNode)
    Public MustOverride Sub SendData(data() As Byte)
    Public MustOverride Function ReceiveData(g_comfig As SendNode) As SendNode
    Public MustOverride Function IsTransmitter() As Boolean
    Public MustOverride Function OpenTransmitter() As Boolean
    Public MustOverride Sub CloseTransmitter()
    Public MustOverride Function GetTransmitterStatus() As Boolean
    Public MustOverride Function SetTransmitterParameter(ParamArray params() As Object) As Boolean
    Public MustOverride Sub ClearSendData()
    Public MustOverride Function CreateTransmitter() As Transmitter
End Class
