' Renders timestamped, coloured log lines into a RichTextBox from any thread. AddQueue stores a
' target control, a RichTextNodeConfig and a level in a locked queue. A worker thread started in
' the constructor drains that queue and passes each entry to OutputLogsToTheControl, which moves
' onto the control's UI thread before appending. The shared level is one threshold for every
' instance.
Imports System.Threading

Public Class RichTextPrint
    Public OutputThread As Thread
    Public UpdateUIqueue As Queue(Of (Control, RichTextNodeConfig, Integer)) '渐进式打印log
    Public G_DefaultControl As Control
    Public Sub New(DefaultControl As Control)
        G_DefaultControl = DefaultControl
        ' The thread starts before the queue is assigned; RunUpdateUI treats a Nothing queue as
        ' empty, so it idles until then.
        OutputThread = New Thread(AddressOf RunUpdateUI)
        OutputThread.Start()
        UpdateUIqueue = New Queue(Of (Control, RichTextNodeConfig, Integer))
    End Sub


    ''' <summary>
    ''' Entries whose lev is below this are discarded, so with the default of 1 anything queued with
    ''' the default lev of 0 never appears.
    ''' </summary>
    Public Shared level As Integer = 1
    Public Sub Close()
        OutputThread.Abort()
    End Sub
    ''' <summary>
    ''' A missing queue, control or config is silently ignored; otherwise the entry is drawn later
    ''' by the worker, so the call returns at once.
    ''' </summary>
    Public Sub AddQueue(c As Control, rl As RichTextNodeConfig, Optional lev As Integer = 0)
        If IsNothing(UpdateUIqueue) OrElse IsNothing(c) OrElse IsNothing(rl) Then
            Return
        End If
        SyncLock UpdateUIqueue
            UpdateUIqueue.Enqueue((c, rl, lev))
        End SyncLock
    End Sub

    Public Sub AddQueue(rl As RichTextNodeConfig, Optional lev As Integer = 0)
        If IsNothing(UpdateUIqueue) OrElse IsNothing(G_DefaultControl) OrElse IsNothing(rl) Then
            Return
        End If
        SyncLock UpdateUIqueue
            UpdateUIqueue.Enqueue((G_DefaultControl, rl, lev))
        End SyncLock
    End Sub

    ''' <summary>
    ''' Takes at most one entry per pass, so lines appear in the order they were queued.
    ''' </summary>
    Private Sub RunUpdateUI()
        While True
            If IsNothing(UpdateUIqueue) OrElse UpdateUIqueue.Count = 0 Then
                Thread.Sleep(1)
                Continue While
            End If
            If UpdateUIqueue.Count > 0 Then
                Dim i As (Control, RichTextNodeConfig, Integer)
                SyncLock UpdateUIqueue
                    i = UpdateUIqueue.Dequeue()
                End SyncLock
                OutputLogsToTheControl(i.Item1, i.Item2, i.Item3)
            End If
            Thread.Sleep(1)
        End While

    End Sub
    ''' <summary>
    ''' Off the UI thread it re-invokes itself through a blocking Invoke. On the UI thread it
    ''' appends the text and a line break, then selects just that span to apply colour and font. Any
    ''' exception, such as c not being a RichTextBox, is swallowed.
    ''' </summary>
    Public Shared Function OutputLogsToTheControl(c As Control, config As RichTextNodeConfig, lev As Integer) As Boolean
        Try
            If c.InvokeRequired Then
                Dim DelegateOutput As New Deleg_OutputLogsToTheControl(AddressOf OutputLogsToTheControl)
                c.Invoke(DelegateOutput, c, config, lev)
            Else
                If Not (lev < level) Then
                    Dim rct As RichTextBox = c
                    Dim start = rct.TextLength
                    ' The hex of the byte payload is appended to the config's own logstr, so the
                    ' passed object is changed.
                    If Not IsNothing(config.strdata) AndAlso config.strdata.Length > 0 Then
                        config.logstr &= SharedFunction.ByteToHexString(config.strdata)
                    End If
                    Dim logstrwithEnter = config.logstr & vbCrLf
                    rct.SelectionStart = start
                    rct.AppendText(logstrwithEnter)
                    rct.Select(start, logstrwithEnter.Length)
                    rct.SelectionColor = config.logstrColor
                    rct.SelectionFont = config.logstrFont
                    rct.DeselectAll()
                End If

            End If
        Catch ex As Exception

        End Try
    End Function
    Delegate Function Deleg_OutputLogsToTheControl(c As Control, config As RichTextNodeConfig, lev As Integer) As Boolean
    Public Shared Function AddTimeStamps(str As String) As String
        Return Now.ToString("yyyy-MM-dd HH:mm:ss:fff") & " " & str
    End Function
End Class
Public Class RichTextNodeConfig
    Public logstr As String         ''文本
    Public logstrColor As Color     ''彩色
    Public logstrFont As Font       ''字体
    Public logstrFontBackColor As Color       ''字体背景色
    Public strdata As Byte()       ''字节流
    ''' <summary>
    ''' Arguments are positional and untyped: text, colour, font, bytes; only the text gets a
    ''' timestamp. With text alone the colour is black and the font stays Nothing. Without a font, a
    ''' size-8 font is used. With no arguments there is placeholder text, black, size 12, and no
    ''' timestamp.
    ''' </summary>
    Public Sub New(ParamArray args() As Object)
        If args.Length > 0 Then
            logstr = RichTextPrint.AddTimeStamps(args(0).ToString)
            If args.Length > 1 Then
                logstrColor = args(1)
                If args.Length > 2 Then
                    logstrFont = args(2)
                Else
                    logstrFont = New Font("宋体", 8)
                End If
                If args.Length > 3 Then
                    strdata = args(3)
                Else
                    strdata = Nothing
                End If
            Else
                logstrColor = Color.Black
            End If
        Else
            logstr = "输空文本"
            logstrColor = Color.Black
            logstrFont = New Font("宋体", 12)
        End If
    End Sub
End Class
