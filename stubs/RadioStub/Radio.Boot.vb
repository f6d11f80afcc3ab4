''' <summary>
''' The stand-in radio's bootloader. A reset (Radio.Reset) prints its prompt and then receives a
''' file by Xmodem-CRC: it sends C each second until the first block, ACK or NAK per block, ACK to
''' EOT, and two CANs end it. It keeps the file it received in Firmware, trimmed of the last
''' block's padding, and leaves bootloader mode.
''' </summary>
Partial Public Class Radio
    ''' <summary>The last file received, without the padding.</summary>
    Public Firmware As Byte()
    Private ReadOnly Frame As New List(Of Byte)
    Private ReadOnly FileIn As New List(Of Byte)
    Private NextBlock As Byte
    Private Cans As Integer
    Private Boots As Integer

    Private Sub StartBoot()
        Frame.Clear()
        FileIn.Clear()
        NextBlock = 1
        Cans = 0
        Boots += 1
        Dim boot = Boots
        RaiseEvent Shown("bootloader")
        Send("RV Bootloader" & vbCrLf & "RVBL>")
        Start(Sub()
                  Do While Booting AndAlso boot = Boots AndAlso FileIn.Count = 0 AndAlso Frame.Count = 0
                      Send("C")
                      System.Threading.Thread.Sleep(1000)
                  Loop
              End Sub)
    End Sub

    Private Sub BootIn(ByVal b As Byte)
        If Frame.Count = 0 Then
            Cans = If(b = &H18, Cans + 1, 0)
            If Cans = 2 Then EndBoot("transfer cancelled")
            If b = &H4 Then
                Send({CByte(&H6)})
                Firmware = Unpadded()
                EndBoot("firmware received: " & Firmware.Length & " bytes")
            End If
            If b <> &H1 And b <> &H2 Then Return
        End If
        Frame.Add(b)
        ' SOH frames carry 128 bytes, STX frames 1024: header 3, data, CRC 2.
        Dim size = If(Frame(0) = &H1, 128, 1024)
        If Frame.Count < size + 5 Then Return
        Dim data = Frame.GetRange(3, size)
        Dim good = Frame(2) = 255 - Frame(1) AndAlso Crc16(data) = Frame(size + 3) * 256 + Frame(size + 4)
        If good And Frame(1) = NextBlock Then
            FileIn.AddRange(data)
            NextBlock = CByte((NextBlock + 1) And &HFF)
        End If
        ' A block sent again (its ACK not seen) is acknowledged and not kept twice.
        Send({CByte(If(good And (Frame(1) = NextBlock - 1 Or Frame(1) = NextBlock + 255), &H6, &H15))})
        Frame.Clear()
    End Sub

    Private Sub EndBoot(ByVal text As String)
        Booting = False
        RaiseEvent Shown(text)
    End Sub

    ''' <summary>
    ''' The sender ends every file with one 0x1A and then 0x00 to the end of the block (a file that
    ''' fills its last block gets one more block), so the file ends just before that 0x1A.
    ''' </summary>
    Private Function Unpadded() As Byte()
        Dim n = FileIn.Count
        Do While n > 0 AndAlso FileIn(n - 1) = 0
            n -= 1
        Loop
        If n > 0 AndAlso FileIn(n - 1) = &H1A Then n -= 1
        Return FileIn.GetRange(0, n).ToArray
    End Function

    ''' <summary>CRC-16/XMODEM: polynomial 0x1021, initial 0, high bit first.</summary>
    Private Shared Function Crc16(ByVal data As List(Of Byte)) As Integer
        Dim crc = 0
        For Each d In data
            crc = crc Xor (CInt(d) << 8)
            For i = 1 To 8
                crc = If((crc And &H8000) <> 0, (crc << 1) Xor &H1021, crc << 1) And &HFFFF
            Next
        Next
        Return crc
    End Function
End Class
