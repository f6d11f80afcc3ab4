''' <summary>
''' The stand-in radio's WMX part: outside command mode it gathers the WMX frames the program sends
''' (shared/radio-protocol.md, "WMX frames"); a frame may arrive split across reads. A command packet
''' to a unit runs the command on the radio's own table and comes back as a response packet (0x45)
''' from that unit with an RSSI (its Level()); a data packet comes back as a data packet (0x42) from
''' that unit with the same data. Replies go out as `01 ctrl dest '!' src '"' group '#' seq ['$' rssi]
''' 02 data 10 03 checksum 04`, data escaped as the program escapes it (FF, 03, 04, 0D as FF, FF-b)
''' and the checksum the 8-bit sum of ctrl..03 in two hex digits. QSIZE reads the count of reply
''' packets still queued.
''' </summary>
Partial Public Class Radio
    ''' <summary>The frame being gathered, after its SOH; Nothing between frames.</summary>
    Private WmxIn As List(Of Byte)
    ''' <summary>Reply packets built and not yet sent.</summary>
    Public ReadOnly WmxQueue As New Queue(Of Byte())

    Private Sub DataIn(ByVal b As Byte)
        If WmxIn Is Nothing Then
            If b = 1 Then WmxIn = New List(Of Byte)
            Return
        End If
        WmxIn.Add(b)
        Dim n = WmxIn.Count
        If b = 4 AndAlso n >= 3 AndAlso WmxIn(n - 3) = &H10 AndAlso WmxIn(n - 2) = 3 Then
            Dim frame = WmxIn.ToArray
            WmxIn = Nothing
            Answer(frame)
        End If
    End Sub

    ''' <summary>One whole frame from ctrl to EOT: `ctrl dest '!' src '"' seq '#' group 02 data 10 03 04`.</summary>
    Private Sub Answer(ByVal f As Byte())
        Dim latin = Text.Encoding.GetEncoding(28591)
        Dim sot = Array.IndexOf(f, CByte(2))
        If sot < 0 Then Return
        Dim head = latin.GetString(f, 1, sot - 1).Split("!"c, """"c, "#"c)
        If head.Length < 4 Then Return
        Dim data As New List(Of Byte)
        Dim i = sot + 1
        Do While i < f.Length - 3
            If f(i) = &HFF Then
                i += 1
                data.Add(CByte(&HFF - f(i)))
            Else
                data.Add(f(i))
            End If
            i += 1
        Loop
        Dim ctrl As Byte = &H42
        Dim rssi = ""
        If f(0) = &H44 Then
            ctrl = &H45
            rssi = "$" & (-Level()).ToString
            Dim cmd = latin.GetString(data.ToArray).Trim
            Captured = New Text.StringBuilder
            If cmd.ToUpper = "QSIZE" Then
                Reply(WmxQueue.Count.ToString, "OK")
            ElseIf cmd <> "" Then
                RunCommand(cmd)
            End If
            data = latin.GetBytes(Captured.ToString).ToList
            Captured = Nothing
        End If
        Dim pkt As New List(Of Byte)(latin.GetBytes(head(1) & "!" & head(0) & """" & head(3) & "#" & head(2) & rssi & ChrW(2)))
        pkt.Insert(0, ctrl)
        For Each d In data
            If d = &HFF Or d = 3 Or d = 4 Or d = 13 Then
                pkt.Add(&HFF)
                pkt.Add(CByte(&HFF - d))
            Else
                pkt.Add(d)
            End If
        Next
        pkt.Add(&H10)
        pkt.Add(3)
        Dim sum = pkt.Sum(Function(x) CInt(x)) And &HFF
        pkt.AddRange(latin.GetBytes(sum.ToString("X2")))
        pkt.Insert(0, 1)
        pkt.Add(4)
        WmxQueue.Enqueue(pkt.ToArray)
        Do While WmxQueue.Count > 0
            Send(WmxQueue.Dequeue)
        Loop
    End Sub
End Class
