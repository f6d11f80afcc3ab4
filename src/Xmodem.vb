' Implements XMODEM sending and receiving over a byte link that the caller supplies through write
' delegates. A receive handler pushes incoming bytes into BytesIn through NewCharIn, and the Get
' helpers pull from that shared, locked list, with or without a timeout. SendBytes stores the data
' and the char and string writers, resets the counters and starts a background thread running
' XmodemTransmitThreadSub. That thread waits for the receiver's C or NAK, then calls startTrans to
' send numbered blocks with a CRC or checksum and finishes with EOT. XModemReceive runs on the
' caller's thread, asking for blocks and gathering them in a memory stream, while StatusText,
' ProtocolText, PercentDone and the counters report progress.
Option Explicit On

Imports System.Threading

Public Class Xmodem


    ''' <summary>
    ''' Aborts the send thread only if it is still running, and ignores any exception from the
    ''' abort.
    ''' </summary>
    Public Sub StopThread()
        Try
            If Not SendThread Is Nothing Then
                If SendThread.IsAlive Then
                    SendThread.Abort()
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' The thread is created here but not started. SendBytes replaces it before each send, because
    ''' a finished Thread object cannot be started again.
    ''' </summary>
    Public Sub New()
        Try
            BytesIn = New List(Of Byte)
            StateCounter = 0
            TransferTimer = New System.Windows.Forms.Timer
            TransferTimer.Enabled = False
            TransferTimer.Interval = 10
            SendThread = New System.Threading.Thread(AddressOf XmodemTransmitThreadSub)
            SendThread.IsBackground = True
            TransferInProgress = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Caps BytesIn. Bytes that arrive while the list is full are dropped and not counted in
    ''' TotalBytesIn.
    ''' </summary>
    Const MAX_BYTE_BUFF As Integer = 200000
    ''' <summary>
    ''' Measured in seconds by WaitForResponse.
    ''' </summary>
    Const XMODEM_RESPONSE_TIMEOUT As Integer = 2


    ''' <summary>
    ''' Filled by NewCharIn and emptied by the Get helpers and DiscardInBuffer. The list also serves
    ''' as the lock object for all of them.
    ''' </summary>
    Friend BytesIn As List(Of Byte)
    Friend TransferInProgress As Boolean
    Friend TotalBytesIn As Integer
    Friend TotalBytesOut As Integer
    Friend TotalConnectionAttempts As Integer
    Friend TotalBlocksSent As Integer
    Friend TotalBlockErrors As Integer
    Friend TotalNAKcount As Integer
    Friend StatusText As String = "Initializing"
    Friend ProtocolText As String = "XModem"
    Friend PercentDone As Integer = 0
    ''' <summary>
    ''' Selects 1024-byte STX blocks when sending. When receiving, the block size comes from each
    ''' block's header byte instead.
    ''' </summary>
    Friend OneK As Boolean = False
    Friend TotalResponsesIn As Integer = 0
    Friend StateCounter As Integer = 0
    ''' <summary>
    ''' Polled by both transfer loops. SendBytes clears it, so it must be set after a send has
    ''' started.
    ''' </summary>
    Friend CancelTransfer As Boolean = False

    Public Event PacketReceived As EventHandler
    Public Event PacketSent As PacketSentEventHandler
    Public Delegate Sub PacketSentEventHandler(ByVal TXStringSize As Integer)
    Public Delegate Function ByteArrayWrite(ByRef b As Byte(), ByRef sz As Integer) As Boolean
    Public Delegate Function ByteWrite(ByRef b As Byte) As Boolean
    Public Delegate Function CharWrite(ByRef c As Char) As Boolean
    Public Delegate Function StatusUpdate() As Boolean
    Public Delegate Function StringWrite(ByRef s As String) As Boolean
    Friend StrWriteFunction As StringWrite
    Friend ChWriteFunction As CharWrite
    Friend ByteWriteFunction As ByteWrite
    Friend ByteArrayWriteFunction As ByteArrayWrite
    Friend MyStatusUpdater As StatusUpdate

    Friend WithEvents TransferTimer As Windows.Forms.Timer

    Dim SOH As Byte = &H1   'Control characters
    Dim STX As Byte = &H2
    Dim EOT As Byte = &H4
    Dim ACK As Byte = &H6
    Dim NAK As Byte = &H15
    Dim CAN As Byte = &H18
    Dim CTRLZ As Byte = &H1A
    Dim C_pad As Byte = &H43        'capital C

    ''' <summary>
    ''' Largest number of times one block is written before the send gives up with -4.
    ''' </summary>
    Dim MAXRETRANS As UShort = 25
    ''' <summary>
    ''' 1030 bytes holds the largest frame: 3 header bytes, 1024 data bytes and 2 CRC bytes.
    ''' </summary>
    Dim xbuff(1029) As Byte
    Dim bufsz As Integer
    ''' <summary>
    ''' -1 before the handshake, 1 for CRC, 0 for checksum. It is also added to the frame length: a
    ''' 128-byte block is 128+4+0 = 132 bytes with a checksum and 133 bytes with a CRC.
    ''' </summary>
    Dim UseCRC As Integer = -1
    ''' <summary>
    ''' A Byte, so the block number carried in xbuff(1) stays within 0..255.
    ''' </summary>
    Dim packetno As Byte = &H1
    Dim i, c, BytesTransferred, retry As Integer
    Dim SendThread As System.Threading.Thread
    Dim BytestoSend As Byte()
    Friend ByteCountToSend As Integer

    ''' <summary>
    ''' Only the first Len bytes of BytesSend are sent. Block data goes through
    ''' ByteArrayWriteFunction when it is set, otherwise through ByteWriteFunction one byte at a
    ''' time. This method assigns neither, so they are set on the instance directly.
    ''' </summary>
    Friend Sub SendBytes(ByRef BytesSend As Byte(), ByVal Len As Integer, ByVal ChWriteFunction As CharWrite, ByVal StrWriteFunction As StringWrite)

        Try
            ' An earlier send still running keeps its data and counters.
            If SendThread.IsAlive Then Exit Sub
            CancelTransfer = False
            StateCounter = 0
            TotalConnectionAttempts = 0
            TotalBlocksSent = 0
            TotalBlockErrors = 0
            TotalNAKcount = 0
            TotalBytesOut = 0
            BytestoSend = BytesSend
            ByteCountToSend = Len
            Me.ChWriteFunction = ChWriteFunction
            Me.StrWriteFunction = StrWriteFunction
            PercentDone = 0
            TransferInProgress = True
            If OneK Then
                ProtocolText = "XModem 1K"
            Else
                ProtocolText = "XModem"
            End If

            If SendThread.IsAlive = False Then
                SendThread = New System.Threading.Thread(AddressOf XmodemTransmitThreadSub)
                SendThread.IsBackground = True
                SendThread.Start()
            End If

        Catch ex As Exception
        End Try

    End Sub

    Public Sub IncrementStateCounter()

        Try
            StateCounter = StateCounter + 1
            If Not MyStatusUpdater Is Nothing Then
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A byte that arrives while the list is full is dropped and not counted.
    ''' </summary>
    Friend Sub NewCharIn(ByRef ch As Byte)

        Try
            ' The receive thread adds while the send thread takes, so each holds the list's lock.
            SyncLock BytesIn
                If BytesIn.Count < MAX_BYTE_BUFF Then
                    BytesIn.Add(ch)
                    TotalBytesIn += 1
                End If
            End SyncLock
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Returns at once. It reports True with the oldest byte as a Char, or False with c set to
    ''' Nothing when the list is empty.
    ''' </summary>
    Friend Function GetCharIn(ByRef c As Char) As Boolean
        Try
            SyncLock BytesIn
                If BytesIn.Count > 0 Then
                    c = Chr(BytesIn(0))
                    BytesIn.RemoveAt(0)
                    Return True
                Else
                    c = Nothing
                    Return False
                End If
            End SyncLock

        Catch ex As Exception

        End Try
        c = Nothing
        Return (False)
    End Function

    ''' <summary>
    ''' Waits up to 1500 ms for a byte, polling without sleeping. A timeout or cancel returns 0,
    ''' which cannot be told apart from a received zero byte, so a short block is caught only by the
    ''' block check.
    ''' </summary>
    Friend Function GetByteIn() As Byte

        Try
            If BytesIn.Count > 0 Then
                SyncLock BytesIn
                    GetByteIn = BytesIn(0)
                    BytesIn.RemoveAt(0)
                End SyncLock
            Else
                Dim d1 As DateTime = Now
                While (Now.Subtract(d1).TotalMilliseconds < 1500) And CancelTransfer = False
                    If BytesIn.Count > 0 Then
                        SyncLock BytesIn
                            GetByteIn = BytesIn(0)
                            BytesIn.RemoveAt(0)
                        End SyncLock
                        Return GetByteIn
                    End If

                End While

            End If
            Return GetByteIn

        Catch ex As Exception
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Polls every 2 ms and returns the byte value, or -1 once WaitMS has passed. With WaitMS 1000,
    ''' about 500 polls happen before -1.
    ''' </summary>
    Friend Function GetIntCharIn(ByRef WaitMS As Integer) As Integer
        Dim CharIn As Char

        Dim d1 As DateTime = Now
        Try
            Do
                If GetCharIn(CharIn) Then
                    Return (AscW(CharIn))
                Else
                    Thread.Sleep(2)
                End If
                If Now.Subtract(d1).TotalMilliseconds > WaitMS Then
                    Exit Do
                End If
            Loop
        Catch ex As Exception

        End Try
        Return (-1)
    End Function

    ''' <summary>
    ''' Returns the next byte, or -1 at once if none is buffered.
    ''' </summary>
    Friend Function GetIntCharIn() As Integer
        Dim CharIn As Char
        Try
            If GetCharIn(CharIn) Then
                Return (AscW(CharIn))
            End If
        Catch ex As Exception

        End Try
        Return (-1)
    End Function

    Friend Sub DiscardInBuffer()
        Try
            SyncLock BytesIn
                BytesIn.Clear()
            End SyncLock
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' BytesTransferred grows by whole blocks, padding included, so the value is clamped. For
    ''' example, with 1000 bytes in 128-byte blocks, eight ACKs give 1024/1000*100 = 102, which is
    ''' reduced to 100.
    ''' </summary>
    Private Sub xmodem_PacketSent(ByVal TXStringSize As System.Int32) Handles Me.PacketSent
        If ByteCountToSend > 0 Then
            PercentDone = (BytesTransferred / ByteCountToSend) * 100
        Else
            PercentDone = 100
        End If
        If PercentDone > 100 Then
            PercentDone = 100
        End If
    End Sub
    ''' <summary>
    ''' Sends an AT command through StrWriteFunction and shows whatever text WaitForResponse
    ''' gathers.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        StrWriteFunction("AT+CFUN=1" & vbCrLf)
        MsgBox(WaitForResponse())
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        StrWriteFunction("AT+WOPEN=2" & vbCrLf)
        MsgBox(WaitForResponse())
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        StrWriteFunction("AT+WOPEN=4" & vbCrLf)
        MsgBox(WaitForResponse())
    End Sub

    ''' <summary>
    ''' Drains BytesIn into a string until it holds "+WDWL: 0", "OK" or "ERROR", or until more than
    ''' XMODEM_RESPONSE_TIMEOUT seconds pass. The loop polls without sleeping and returns the text
    ''' even when no marker was found.
    ''' </summary>
    Private Function WaitForResponse() As String
        Dim responsestring As String = ""
        Dim detect As Boolean = False
        Dim d1 As DateTime = Now
        While Not (detect Or Now.Subtract(d1).TotalSeconds > XMODEM_RESPONSE_TIMEOUT)
            SyncLock BytesIn
                While BytesIn.Count > 0
                    responsestring += Chr(BytesIn(0))
                    BytesIn.RemoveAt(0)
                End While
            End SyncLock
            If (InStr(responsestring, "+WDWL: 0") > 0) Or (InStr(responsestring, "OK") > 0) Or (InStr(responsestring, "ERROR") > 0) Then
                TotalResponsesIn += 1
                detect = True
            End If
        End While
        Return responsestring
    End Function
    ''' <summary>
    ''' Returns the received data with its padding kept, or Nothing when the sender cancels or after
    ''' 16 non-block responses in a row.
    ''' </summary>
    Public Function XModemReceive(ByVal useCRC As Boolean) As Byte()
        Dim Dmstream As New System.IO.MemoryStream
        Dim charin As Integer
        Dim i As Integer
        Dim packetno As Integer = 1
        Dim errors As Integer = 0
        Dim KbsTransferred As Double = 0
        ' The first request chooses the mode: C asks for CRC blocks, NAK asks for checksum blocks.
        If useCRC Then
            writeByte(C_pad)
        Else
            writeByte(NAK)
        End If

        While (errors < 16) And CancelTransfer = False

            Try
                charin = GetIntCharIn(100)
            Catch
                charin = 0
            End Try
            ' SOH announces 128 data bytes and STX announces 1024. Any block start resets the
            ' error count, even if the block later fails its check.
            If charin = SOH Or charin = STX Then
                errors = 0
                bufsz = 128
                If charin = STX Then bufsz = 1024
                xbuff(0) = charin
                ' Reads the block number, its complement, the data and the check bytes. For 128
                ' bytes with a checksum, i runs from 0 to 130, which is 131 bytes; CRC mode reads
                ' one byte more.
                For i = 0 To bufsz + (If(useCRC, 1, 0)) + 3 - 1
                    xbuff(1 + i) = GetByteIn()
                Next

                ' Not on a Byte gives the bitwise complement, so block 1 must arrive as 1 and 254.
                ' The data is kept only if the number is the expected one and the checksum or CRC
                ' matches.
                If xbuff(1) = (Not xbuff(2)) AndAlso (xbuff(1) = packetno) AndAlso check(useCRC, xbuff, 3, bufsz) Then

                    Dmstream.Write(xbuff, 3, bufsz)
                    writeByte(ACK)
                    KbsTransferred += bufsz / 1024
                    RaiseEvent PacketReceived(Me, Nothing)
                    packetno += 1
                    ' Wraps the same way as the sender's Byte counter, 255 to 0.
                    If packetno >= 256 Then packetno = 0
                ElseIf xbuff(1) = (Not xbuff(2)) AndAlso Dmstream.Length > 0 AndAlso (xbuff(1) = (packetno + 255) Mod 256) AndAlso check(useCRC, xbuff, 3, bufsz) Then
                    ' The previous block sent again, its ACK lost: acknowledged and not kept twice.
                    writeByte(ACK)
                Else
                    writeByte(NAK)
                End If
            ElseIf charin = EOT Then
                ' Bytes left after EOT are dropped before the ACK is sent.
                DiscardInBuffer()
                writeByte(ACK)
                Return Dmstream.ToArray
            ElseIf charin = CAN Then
                ' A single CAN followed by anything else is ignored and does not count as an
                ' error.
                If GetIntCharIn() = CAN Then
                    DiscardInBuffer()
                    writeByte(ACK)
                    Return Nothing
                End If
            Else
                errors += 1
                DiscardInBuffer()
                ' Until the first block, CRC mode keeps asking with C; a NAK would ask for checksums.
                writeByte(If(useCRC AndAlso Dmstream.Length = 0, C_pad, NAK))
            End If

        End While
        writeByte(CAN)
        writeByte(CAN)
        writeByte(CAN)
        DiscardInBuffer()
        Return Nothing
    End Function
    ''' <summary>
    ''' In CRC mode the two bytes after the data hold the CRC, high byte first. In checksum mode one
    ''' byte holds the data sum modulo 256, so data bytes 200 and 100 need a checksum of 44.
    ''' </summary>
    Private Function check(ByVal isCRC As Boolean, ByVal buf As Byte(), ByVal index As Integer, ByVal sz As Integer) As Boolean
        If isCRC Then
            Dim crc As UShort
            crc = CRC16A(buf, index, sz)
            Dim tcrc As UShort
            tcrc = (CUShort(buf((sz + index))) << 8) + buf((sz + index + 1))
            If crc = tcrc Then
                Return True
            End If
        Else
            Dim cks As Byte = 0
            For i As Integer = 0 To sz - 1
                cks = CByte((CInt(cks) + buf((i + index))) And &HFF)
            Next
            If cks = buf(sz + index) Then
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Returns bytes sent on success, -1 if the remote cancels, -2 on local cancel or timeout in the
    ''' handshake, -4 when a block is never acknowledged or the send is cancelled, -5 when EOT is
    ''' never acknowledged. The handshake allows 16 one-second waits.
    ''' </summary>
    Public Function XmodemTransmitThreadSub() As Integer
        ' Runs on SendThread. It resets the handshake state and drops stale input, so only a C,
        ' NAK or CAN that arrives after the start can begin or end the transfer.
        Dim result As Integer = 0
        TransferInProgress = True
        StatusText = "Handshake wait."
        UseCRC = -1
        BytesTransferred = 0
        TotalConnectionAttempts = 0
        DiscardInBuffer()
        retry = 0
        Do
            StatusText = "Wait Handshake #" + retry.ToString
            TotalConnectionAttempts += 1
            ' Each pass waits up to one second. Bytes other than C, NAK and CAN are skipped, and
            ' the pass counts toward the 16 tries.
            c = GetIntCharIn(1000)
            If c >= 0 Then
                If c = C_pad Then
                    UseCRC = 1    'receiver sent a 'C', expect CRC values
                    ProtocolText = "XModem CRC"
                    If OneK Then ProtocolText += " 1k"
                    StatusText = "Begin File Transfer (CRC)."
                    result = startTrans()
                    TransferInProgress = False
                    Return result
                ElseIf c = NAK Then
                    UseCRC = 0
                    StatusText = "Begin File Transfer (CKsum)."
                    ProtocolText = "XModem CKSum"
                    If OneK Then ProtocolText += " 1k"
                    TotalNAKcount += 1
                    result = startTrans()
                    TransferInProgress = False
                    Return result
                ElseIf (c = CAN) Then 'Cancel Transfer
                    ' The second CAN must arrive within GetByteIn's 1.5 s wait. A lone CAN lets
                    ' the handshake continue.
                    c = GetByteIn()
                    If c = CAN Then
                        StatusText = "Remote Canceled."
                        writeByte(ACK)
                        DiscardInBuffer()
                        TransferInProgress = False
                        Return (-1)             'they cancelled
                    End If
                End If
            End If
            ' A local cancel is seen only between the one-second waits.
            If CancelTransfer = True Then
                StatusText = "We Cancelled"
                writeByte(CAN)
                writeByte(CAN)
                writeByte(CAN)
                DiscardInBuffer()
                TransferInProgress = False
                Return (-2)             'we cancelled
            End If
            retry += 1
        Loop While (retry <= 15)

        'if we got this far, timeout happened
        StatusText = "Timeout. Cancelled"
        writeByte(CAN)
        writeByte(CAN)
        writeByte(CAN)
        DiscardInBuffer()
        TransferInProgress = False
        Return (-2)                 'we cancelled
    End Function

    ''' <summary>
    ''' Sends blocks until the data runs out, then sends EOT. Each block uses packetno, bufsz and
    ''' BytesTransferred from the previous one.
    ''' </summary>
    Private Function startTrans() As Integer
        Dim xsum As UShort
        Dim ccrc As UShort
        Dim tosend As Integer = 0
        packetno = 1
        TotalBlocksSent = 1
        ' A cancel skips the next block's sends and ends as a failed block, with CAN CAN CAN.
        Do
            If OneK Then
                bufsz = 1024
                xbuff(0) = STX
            Else
                bufsz = 128
                xbuff(0) = SOH
            End If
            xbuff(1) = packetno
            xbuff(2) = Not packetno
            ' c is the remaining byte count, capped at bufsz. After the last partial block it goes
            ' negative, because BytesTransferred grows by whole blocks.
            c = (ByteCountToSend - BytesTransferred)
            If c < bufsz Then
                If OneK Then
                    ' In 1K mode a tail of 128 bytes or fewer goes as a 128-byte SOH block. For
                    ' 1100 bytes, 1024 bytes are sent first, then 76 bytes in an SOH block.
                    If c <= 128 Then
                        bufsz = 128
                        xbuff(0) = SOH
                    End If
                End If

            Else
                c = bufsz
            End If
            tosend = c
            ' Zero means all data fit in exact blocks, so one more block holding only CTRLZ is
            ' sent. For 256 bytes in 128-byte blocks, c goes 128, 128, 0, then -128, which
            ' triggers EOT. With 200 bytes, c goes 128, 72, then -56.
            If c >= 0 Then
                ' Zeros the data area so padding after CTRLZ is always 0.
                xbuff = memset(xbuff, 3, 0, bufsz)
                If c = 0 Then
                    xbuff(3) = CTRLZ
                Else
                    memcpy(xbuff, 3, BytestoSend, BytesTransferred, c)

                    TotalBytesOut += c
                    If c < bufsz Then 'We are at the end of the file
                        xbuff(3 + c) = CTRLZ
                    End If
                End If
                If UseCRC = 1 Then
                    ccrc = CRC16A(xbuff, 3, bufsz)

                    ' High byte first, the order that check reads on the receive side.
                    xbuff(bufsz + 3) = CByte(ccrc >> 8 And &HFF)
                    xbuff(bufsz + 4) = CByte(ccrc And &HFF)
                Else
                    xsum = 0
                    ' Adds modulo 256 within the UShort. For example, 200 + 100 exceeds 255, so
                    ' 300 - 256 = 44 is stored.
                    For i = 3 To bufsz + 2
                        If xsum + xbuff(i) > 255 Then
                            xsum += xbuff(i) - 256
                        Else
                            xsum += xbuff(i)
                        End If
                    Next

                    xbuff(bufsz + 3) = CByte(xsum)
                End If

                retry = 0
                Dim acked As Boolean = False
                StatusText = "Sending File. Block:" + TotalBlocksSent.ToString
                ' Stops after MAXRETRANS writes, on an ACK, or on a local cancel. A cancel lands
                ' in the not-acked path below.
                While (retry < MAXRETRANS) AndAlso (Not acked) AndAlso Not CancelTransfer
                    retry += 1
                    ' Stale bytes are dropped so the reply that is read belongs to this write.
                    DiscardInBuffer()
                    writeBuffer(xbuff, bufsz + 4 + UseCRC)
                    c = GetIntCharIn(1000)
                    If c >= 0 Then
                        If c = ACK Then
                            TotalBlocksSent = TotalBlocksSent + 1
                            BytesTransferred += bufsz
                            RaiseEvent PacketSent(bufsz)
                            ' Mirrors the Byte wrap of packetno.
                            If packetno = 255 Then
                                packetno = 0
                            Else
                                packetno += 1
                            End If
                            acked = True
                        End If
                        ' The second CAN is read without waiting. A lone CAN counts as neither ACK
                        ' nor NAK, so the block is written again.
                        If c = CAN Then
                            c = GetIntCharIn()
                            If c = CAN Then
                                StatusText = "Remote Cancelled."
                                writeByte(ACK)
                                DiscardInBuffer()
                                Return (-1)    'they cancelled
                            End If
                        End If
                        If c = NAK Then
                            TotalNAKcount += 1
                            TotalBlockErrors += 1
                        End If
                    Else
                        StatusText = "Waiting for Ack. Attempt:" + retry.ToString
                    End If
                End While

                If Not acked Then
                    StatusText = "Transfer Failed."
                    writeByte(CAN)
                    writeByte(CAN)
                    writeByte(CAN)
                    DiscardInBuffer()
                    Return (-4)    'xmit error
                End If
            Else

                retry = 0
                ' Sends EOT up to ten times, pausing 500 ms each time, then takes one byte without
                ' waiting. Anything other than ACK leads to -5.
                Do
                    writeByte(EOT)
                    Thread.Sleep(500)

                    c = GetIntCharIn()
                    If c = ACK Then
                        Exit Do
                    End If
                    retry += 1
                Loop While (retry <= 9)
                DiscardInBuffer()
                If c <> ACK Then
                    StatusText = "Transfer Failed."
                    Return (-5)
                End If

                StatusText = "Transfer SUCCESSFUL."
                Return (BytesTransferred)    'ok!
            End If

        Loop
    End Function

    ''' <summary>
    ''' Exceptions from the writers are ignored, so a failed write shows up only as a missing ACK.
    ''' </summary>
    Private Sub writeBuffer(ByVal xbuff As Byte(), ByVal size As Integer)
        Dim i As Integer = 0
        Try
            If Not ByteArrayWriteFunction Is Nothing Then
                ByteArrayWriteFunction.Invoke(xbuff, size)
            Else
                While (i < size)
                    ByteWriteFunction.Invoke(xbuff(i))
                    i += 1
                End While

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Single control bytes go through ChWriteFunction after conversion with Chr.
    ''' </summary>
    Private Sub writeByte(ByVal b As Byte)
        Try
            ChWriteFunction.Invoke(Chr(b))
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Writes num copies of c from index onward and returns the same array.
    ''' </summary>
    Private Function memset(ByVal xbuff As Byte(), ByVal index As Integer, ByVal c As Byte, ByVal num As Integer) As Byte()
        For i As Integer = 0 To num - 1
            xbuff((i + index)) = c
        Next

        Return xbuff
    End Function

    ''' <summary>
    ''' Copies num bytes from src, starting at d_s, into dest, starting at d_i. Bounds are left to
    ''' the array checks.
    ''' </summary>
    Private Sub memcpy(ByRef dest As Byte(), ByVal d_i As Integer, ByRef src As Byte(), ByVal d_s As Integer, ByVal num As Integer)
        For i As Integer = 0 To num - 1
            dest(i + d_i) = src(i + d_s)
        Next
    End Sub

    ''' <summary>
    ''' A bitwise CRC over len bytes starting at index. It uses polynomial &amp;H1021 with a zero
    ''' start value, feeds each byte high bit first, and masks the result to 16 bits. Callers store
    ''' it in a UShort.
    ''' </summary>
    Public Function CRC16A(ByVal Buffer As Byte(), ByVal index As Integer, ByVal len As Integer) As Long
        Dim crc As Long
        crc = &H0
        Dim i As Long
        Dim tt As Long

        For i = index To index + len - 1
            tt = CULng(Buffer(i)) << 8
            crc = crc Xor tt
            For j As Integer = 0 To 7
                If (crc And &H8000) Then
                    crc = ((crc << 1) Xor &H1021) And &HFFFF&
                Else
                    crc = (crc << 1) And &HFFFF
                End If
            Next
        Next

        Return crc And &HFFFF
    End Function

End Class
