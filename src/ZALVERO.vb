''' <summary>
''' Builds and checks frames that start with 55 AA, followed by the version, the command, the
''' payload length, the payload and a trailing checksum byte.
''' </summary>
Public Class ZALVERO
    Public Shared HeadData As Byte() = {&H55, &HAA}
    Public Shared protocolVersion As Byte = &H1

    Sub New()

    End Sub

    Public Shared Function PackData(cmd As Byte, payload As Byte()) As Byte()
        Dim bf As List(Of Byte) = New List(Of Byte)()
        bf.AddRange(HeadData)
        bf.Add(protocolVersion)
        bf.Add(cmd)
        bf.AddRange(SharedFunction.IntToByteLB(payload.Length))
        bf.AddRange(payload)
        bf.Add(SharedFunction.GetCheckSumMod2(bf.ToArray()))
        Return bf.ToArray()
    End Function

    Public Shared Function IsDataValid(data As Byte()) As Boolean
        ' Seven bytes is the shortest frame accepted; the last byte is compared with
        ' GetCheckSumMod computed over the whole array, including that byte.
        If data.Length < 7 Then
            Return False
        End If

        If data(0) <> HeadData(0) OrElse data(1) <> HeadData(1) Then
            Return False
        End If

        If data(data.Length - 1) <> SharedFunction.GetCheckSumMod(data) Then
            Return False
        End If

        Return True
    End Function


End Class
