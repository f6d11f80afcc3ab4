''' <summary>
''' Acts as a Windows Forms window that frames, sends and decodes WMX packets on a serial link.
''' Incoming bytes enter through WMXdataStream or InputWMXchars, which drive a byte-at-a-time state
''' machine that fills class-level field buffers. When EOT closes a frame, GoodWMXrx packs those
''' buffers into a WMXpacket and raises WMXReceived, and its handler got_data adds a row to the
''' received-message grid. Outgoing packets are filled in SendButton_Click or AutoSendTimer_Tick,
''' escaped by BinaryEncodeWMX and framed by Build_WMX. They are then written up to and including
''' EOT as Latin-1 bytes. Timer1 drops a frame that stays incomplete beyond RXTIMEOUT and refreshes
''' the on-screen counters.
''' </summary>
Public Class WMX
    'Writes WMX messages to the Com port with CommPort
    'Receives charas on the port and passes them to here with InputWMXchars(byte C)

    Public Const WMX_S1 = &H21
    Public Const WMX_S2 = &H22
    Public Const WMX_S3 = &H23
    Public Const WMX_S4 = &H24
    ''' <summary>
    ''' SOH opens a frame and SOT starts the data. DLE followed by ETX ends the data, and EOT closes
    ''' the frame after any checksum characters. The separators WMX_S1 to WMX_S4 are the ASCII codes
    ''' of '!', '"', '#' and '$', the same characters Build_WMX writes.
    ''' </summary>
    Public Const WMX_SOH = &H1
    Public Const WMX_SOT = &H2
    Public Const WMX_ETX = &H3
    Public Const WMX_EOT = &H4
    Public Const WMX_DLE = &H10
    ''' <summary>
    ''' Upper index of the outgoing character buffers, so each holds MAX_WMX_LEN + 1 characters; the
    ''' send paths scan at most MAX_WMX_LEN of them looking for EOT.
    ''' </summary>
    Public Const MAX_WMX_LEN = 1000

    ''' <summary>
    ''' got_data shades the Type cell for packets whose control byte is WMX_RECEIVE_RSP. The send
    ''' paths choose WMX_SEND_DATA or WMX_SEND_COMMAND as the control byte.
    ''' </summary>
    Const WMX_RECEIVE_DATA = &H42
    Const WMX_RECEIVE_RSP = &H45
    Const WMX_SEND_DATA = &H40
    Const WMX_SEND_COMMAND = &H44
    Const MAX_INPUT = 2000
    ''' <summary>
    ''' These lengths are upper array bounds, and the receiver resets once a field's index passes
    ''' its bound. With MAX_ID_LEN = 4, a four-character ID is kept, but a fifth character reaches
    ''' index 5 and triggers ErrorWithRX.
    ''' </summary>
    Const MAX_ID_LEN = 4
    Const MAX_GROUP_LEN = 3
    Const MAX_SEQ_LEN = 3
    Const MAX_CKS_LEN = 4
    Const MAX_RSSI_LEN = 4
    ''' <summary>
    ''' Milliseconds, compared in Timer1_Tick against the sum of Timer1 intervals elapsed since the
    ''' receiver was last seen idle.
    ''' </summary>
    Const RXTIMEOUT = 500
    ''' <summary>
    ''' got_data starts trimming old rows once the grid holds this many.
    ''' </summary>
    Const MAX_MESSAGE_ROWS = 500

    Dim AutoSendWMX As Boolean = False
    ''' <summary>
    ''' Hex text advanced by AutoSendTimer_Tick after each tick and formatted back to four hex
    ''' digits.
    ''' </summary>
    Dim CurrentAutoID As String = "0001" 'Holds the last used automatic ID

    'Constants for the WMX packet reception finite state machine
    Enum WMXrxing
        NO_CHARS_YET
        GOT_SOH
        GOT_CONTROL
        GOT_SEPARATOR_1
        GOT_SEPARATOR_2
        GOT_SEPARATOR_3
        GOT_SEPARATOR_4
        GOT_START_OF_DATA
        GOT_BINARY_FLAG
        GOT_END_OF_DATA
        GOT_A_DLE
        GOT_END_OF_TRANSMISSION
        FORMAT_ERROR
        GOOD_MESSAGE_RECEIVED
    End Enum

    ''' <summary>
    ''' Raw bytes of the frame in progress. CharCount counts them, is shown in BytesInText, and goes
    ''' back to 0 after each frame, error or noise byte.
    ''' </summary>
    Dim CharsIn(MAX_INPUT) As Byte
    Dim CharCount As Integer = 0
    ''' <summary>
    ''' Held as an Integer so Timer1_Tick can test "&gt; NO_CHARS_YET" to tell whether a frame is in
    ''' progress.
    ''' </summary>
    Dim WMX_RXstate As Integer = WMXrxing.NO_CHARS_YET 'Initially no characters have been received
    'A populated WMX packet is available in the struct WMXpacket. WMX processing creates the WMXpacket and passes it with a WMXrx event
    Dim SourceID(MAX_ID_LEN) As Byte
    ''' <summary>
    ''' ClearWMXrx zeroes these before each frame. GoodWMXrx reads them at fixed length, so slots
    ''' past a short field read as 0.
    ''' </summary>
    Dim DestinationID(MAX_ID_LEN) As Byte
    Dim GroupNum(MAX_GROUP_LEN) As Byte
    Dim SequenceNum(MAX_SEQ_LEN) As Byte
    ''' <summary>
    ''' One write position shared by every field; each separator or state change resets it to 0
    ''' before the next field starts.
    ''' </summary>
    Dim TheIndex As Integer = 0
    ''' <summary>
    ''' Decoded data. A 0 is written after every stored byte, so the slot just past RxDataLength is
    ''' always 0.
    ''' </summary>
    Dim RXdataBytes(MAX_INPUT) As Byte
    Dim TheChecksum(MAX_CKS_LEN) As Byte
    Dim TheRSSI(MAX_RSSI_LEN) As Byte
    Dim RxControlByte As Byte
    Dim WMXmessagesReceived As Long = 0
    ''' <summary>
    ''' Accumulated by Timer1_Tick and cleared whenever the receiver is idle.
    ''' </summary>
    Dim RxMessageTimer As Integer = 0
    Dim RxDataLength As Integer = 0

    'Main Sub to pass WMX formattted data to this port

    Public Sub WMXdataStream(ByVal S As String)
        Dim aChar As Char
        ' Each character becomes one byte. Convert.ToByte throws OverflowException for characters
        ' above U+00FF, and the exception reaches the caller.
        For Each aChar In S.ToArray
            InputWMXchars(Convert.ToByte(aChar))
        Next
    End Sub

    Dim RxMessageCount As Long = 0
    Dim WMX_msg_errorcount As Long = 0

    ''' <summary>
    ''' One packet in either direction. On receive, DataBytes holds the decoded characters. On send,
    ''' it holds the escaped characters from BinaryEncodeWMX, and ByteCount is their escaped length.
    ''' </summary>
    Structure WMXpacket
        Dim Source As String
        Dim Destination As String
        Dim Group As Byte
        Dim DataBytes As Array
        Dim ByteCount As Integer
        Dim ControlByte As Byte
        Dim Sequence As Integer
        Dim RSSI As Integer
    End Structure

    Public Sub InputWMXchars(ByVal C As Byte)
        'This receives WMX packets and formats them into a structure for send to other routines
        CharsIn(CharCount) = C
        CharCount += 1
        If (CharCount > MAX_INPUT) Then
            WMX_RXstate = WMXrxing.FORMAT_ERROR
        End If
        ' The byte counter on screen is only updated while the form is shown.
        If (Me.Visible) Then
            BytesInText.Text = Str(CharCount)
        End If
        Select Case WMX_RXstate
            Case WMXrxing.NO_CHARS_YET
                ' While idle, bytes other than SOH are dropped and CharCount is reset, so line
                ' noise between frames does not accumulate.
                If (C <> WMX_SOH) Then
                    CharCount = 0
                    RxMessageTimer = 0
                Else
                    WMX_RXstate = WMXrxing.GOT_SOH
                    ClearWMXrx()
                End If
            Case WMXrxing.GOT_SOH
                ' The byte right after SOH is taken as the control byte whatever its value, even
                ' if it equals a separator.
                WMX_RXstate = WMXrxing.GOT_CONTROL
                RxControlByte = C
                TheIndex = 0

                RxDataLength = 0
            Case WMXrxing.GOT_CONTROL
                ' Destination ID characters collect until '!' arrives.
                If (C = WMX_S1) Then
                    WMX_RXstate = WMXrxing.GOT_SEPARATOR_1
                    TheIndex = 0
                Else
                    DestinationID(TheIndex) = C
                    TheIndex += 1
                End If
                If (TheIndex > MAX_ID_LEN) Then
                    ErrorWithRX()
                End If
            Case WMXrxing.GOT_SEPARATOR_1
                ' Source ID characters collect until '"', '#' or '$', and the separator chosen
                ' decides which field comes next.
                If (C = WMX_S2) Then
                    WMX_RXstate = WMXrxing.GOT_SEPARATOR_2
                    TheIndex = 0
                ElseIf (C = WMX_S4) Then
                    WMX_RXstate = WMXrxing.GOT_SEPARATOR_4
                    TheIndex = 0
                ElseIf (C = WMX_S3) Then
                    WMX_RXstate = WMXrxing.GOT_SEPARATOR_3
                    TheIndex = 0
                Else
                    SourceID(TheIndex) = C
                    TheIndex += 1
                End If
                If (TheIndex > MAX_ID_LEN) Then
                    ErrorWithRX()
                End If
            Case WMXrxing.GOT_SEPARATOR_2
                ' Bytes after '"' go into GroupNum until '#', '$' or SOT.
                If (C = WMX_S3) Then
                    WMX_RXstate = WMXrxing.GOT_SEPARATOR_3
                    TheIndex = 0
                ElseIf (C = WMX_S4) Then
                    WMX_RXstate = WMXrxing.GOT_SEPARATOR_4
                    TheIndex = 0
                Else
                    GroupNum(TheIndex) = C
                    TheIndex += 1
                End If
                ' The Else above has already stored SOT into GroupNum and advanced the index. This
                ' check then switches to data and resets the index, so that stored byte is left
                ' behind unused.
                If (C = WMX_SOT) Then
                    'the group info is optional, so if a SOT it starting all over
                    WMX_RXstate = WMXrxing.GOT_START_OF_DATA
                    TheIndex = 0
                End If

                If (TheIndex > MAX_GROUP_LEN) Then
                    ErrorWithRX()
                End If
            Case WMXrxing.GOT_SEPARATOR_3
                ' Bytes after '#' go into SequenceNum until SOT or '$'.
                If (C = WMX_SOT) Then
                    WMX_RXstate = WMXrxing.GOT_START_OF_DATA
                    TheIndex = 0
                ElseIf (C = WMX_S4) Then
                    WMX_RXstate = WMXrxing.GOT_SEPARATOR_4
                    TheIndex = 0
                Else
                    SequenceNum(TheIndex) = C
                    TheIndex += 1
                End If
                If (TheIndex > MAX_SEQ_LEN) Then
                    ErrorWithRX()
                End If
            Case WMXrxing.GOT_SEPARATOR_4
                ' Bytes after '$' are kept as RSSI text until SOT; GoodWMXrx later reads only
                ' their leading digits.
                If (C = WMX_SOT) Then
                    WMX_RXstate = WMXrxing.GOT_START_OF_DATA
                    TheIndex = 0
                Else
                    TheRSSI(TheIndex) = C
                    TheIndex += 1
                End If
                If (TheIndex > MAX_RSSI_LEN) Then
                    ErrorWithRX()
                End If
            Case WMXrxing.GOT_START_OF_DATA  'Processing for Binary data
                ' A 255 byte is an escape flag and DLE may start the end marker; neither is stored
                ' here. Any other byte is stored as data.
                If (C = WMX_DLE) Then
                    WMX_RXstate = WMXrxing.GOT_A_DLE
                ElseIf (C = 255) Then
                    WMX_RXstate = WMXrxing.GOT_BINARY_FLAG
                Else
                    RXdataBytes(TheIndex) = C
                    TheIndex += 1
                    RXdataBytes(TheIndex) = 0
                    RxDataLength = TheIndex
                End If
                If (TheIndex > MAX_INPUT) Then
                    ErrorWithRX()
                End If
            Case WMXrxing.GOT_BINARY_FLAG
                ' Undoes BinaryEncodeWMX. For example, the pair FF FC restores 255 - 252 = 3, and
                ' FF 00 restores 255.
                RXdataBytes(TheIndex) = (255 - C)
                TheIndex += 1
                RXdataBytes(TheIndex) = 0
                RxDataLength = TheIndex
                WMX_RXstate = WMXrxing.GOT_START_OF_DATA
            Case WMXrxing.GOT_A_DLE
                ' DLE followed by ETX ends the data and resets the index for the checksum. Any
                ' other byte after DLE is stored together with the DLE; a following 255 is then
                ' stored as it is, not treated as a flag.
                If (C = WMX_ETX) Then
                    WMX_RXstate = WMXrxing.GOT_END_OF_DATA
                    TheIndex = 0
                Else  '16, xx should be fed back in as 16, xx 
                    RXdataBytes(TheIndex) = WMX_DLE
                    TheIndex += 1
                    RXdataBytes(TheIndex) = C
                    TheIndex += 1
                    RxDataLength = TheIndex
                    WMX_RXstate = WMXrxing.GOT_START_OF_DATA
                End If
                If (TheIndex > MAX_INPUT) Then
                    ErrorWithRX()
                End If
            Case WMXrxing.GOT_END_OF_DATA
                ' Characters between DLE ETX and EOT go into TheChecksum; a fifth one resets the
                ' receiver.
                If (C = WMX_EOT) Then

                    WMX_RXstate = WMXrxing.NO_CHARS_YET
                    ' GoodWMXrx reads the field buffers, so it must run before ClearWMXrx wipes
                    ' them.
                    GoodWMXrx()
                    ClearWMXrx()
                    CharCount = 0
                    WMXmessagesReceived += 1

                Else
                    TheChecksum(TheIndex) = C
                    TheIndex += 1
                End If
                If (TheIndex > MAX_CKS_LEN) Then
                    ErrorWithRX()
                End If
            Case Else
                ' FORMAT_ERROR, set on overflow, lands here and returns the receiver to idle
                ' without counting an error.
                WMX_RXstate = WMXrxing.NO_CHARS_YET
                ClearWMXrx()
                CharCount = 0
        End Select
    End Sub

    'Event used to signal a completed WMX pacet
    Public Delegate Sub WMXrx(ByRef SA As WMXpacket, ByRef TheData As String)
    ''' <summary>
    ''' got_data is attached with Handles Me.WMXReceived and runs synchronously inside RaiseEvent.
    ''' </summary>
    Public Event WMXReceived As WMXrx

    'This routine takes the WMX fields and turns them into a readable structure and a string

    Sub GoodWMXrx()
        Dim I As Short = 0
        Dim S As String = ""
        Dim Ascii As Byte
        Dim WMXpkt As WMXpacket = Nothing

        ' Source and Destination are always five characters long, because every slot is converted.
        ' Unused slots become NUL characters.
        WMXpkt.Source = ""
        For I = 0 To MAX_ID_LEN
            WMXpkt.Source = WMXpkt.Source & Convert.ToChar(SourceID(I))
        Next
        WMXpkt.Destination = ""
        For I = 0 To MAX_ID_LEN
            WMXpkt.Destination = WMXpkt.Destination & Convert.ToChar(DestinationID(I))
        Next
        WMXpkt.RSSI = 0
        S = ""
        ' Only the leading ASCII digits are kept, and the value is negated. For example, RSSI
        ' bytes "72" give -72, and no digits give 0.
        For I = 0 To MAX_RSSI_LEN
            Ascii = TheRSSI(I)
            If Ascii >= 48 And Ascii <= 57 Then
                S = S & Convert.ToChar(Ascii)
            Else
                Exit For
            End If
        Next
        WMXpkt.RSSI = Val(S) * -1
        WMXpkt.ControlByte = RxControlByte
        WMXpkt.ByteCount = RxDataLength

        ' Each data byte becomes the character with the same code (0 to 255), so the string
        ' carries binary content unchanged.
        S = ""
        For I = 0 To RxDataLength - 1
            S &= Convert.ToChar(RXdataBytes(I))
        Next
        WMXpkt.DataBytes = S.ToCharArray
        ' The handler finishes before InputWMXchars goes on to clear the buffers.
        RaiseEvent WMXReceived(WMXpkt, S)

    End Sub

    'THIS IS THE MAIN SUB TO REFORMAT AND DISPATCH WMX MESSAGES TO THE USER
    'Shows the resulting messsage on the RX view form
    Public Sub got_data(ByRef WXmsg As WMXpacket, ByRef Mssg As String) Handles Me.WMXReceived

        ' Columns are created on first use if the Load handler has not already done so.
        If RxMessageView.Columns.Count = 0 Then 'Set up columns
            InitRXView()
        End If
        ' The newest message goes in at row 0, so the grid lists messages newest first.
        RxMessageView.Rows.Insert(0)
        RxMessageCount += 1
        RxMessageView.Rows().Item(0).Cells("Source").Value = WXmsg.Source
        RxMessageView.Rows().Item(0).Cells("Destination").Value = WXmsg.Destination
        RxMessageView.Rows().Item(0).Cells("data").Value = Mssg
        RxMessageView.Rows().Item(0).Cells("Count").Value = WXmsg.ByteCount

        If (WXmsg.ControlByte = WMX_RECEIVE_RSP) Then
            RxMessageView.Rows().Item(0).Cells("Control").Style.BackColor = Color.LightBlue
        Else

            RxMessageView.Rows().Item(0).Cells("Control").Style.BackColor = Color.White
        End If
        RxMessageView.Rows().Item(0).Cells("Control").Value = WXmsg.ControlByte.ToString
        RxMessageView.Rows().Item(0).Cells("MessageNum").Value = RxMessageCount.ToString
        RxMessageView.Rows().Item(0).Cells("RSSI").Value = WXmsg.RSSI.ToString

        RxMessageView.Rows().Item(0).Cells("Time").Value = Date.Now.ToString
        ' At the limit, the row at Count - 2 is removed and the last row is left in place. With
        ' 500 rows, index 498 is removed.
        If (RxMessageView.Rows.Count >= MAX_MESSAGE_ROWS) Then
            'Too many rows!
            RxMessageView.Rows.RemoveAt(RxMessageView.Rows.Count - 2)
        End If
    End Sub
    ''' <summary>
    ''' Shared reset for field overflow and timeout. Timer1_Tick displays the error count it
    ''' increments.
    ''' </summary>
    Private Sub ErrorWithRX()
        ClearWMXrx()
        CharCount = 0
        WMX_RXstate = WMXrxing.NO_CHARS_YET
        WMX_msg_errorcount += 1
    End Sub
    ''' <summary>
    ''' Slots 0 to 4 cover every element of the ID, checksum and RSSI buffers; GroupNum is zeroed in
    ''' slots 0 to 2. TheIndex returns to 0.
    ''' </summary>
    Private Sub ClearWMXrx()
        Dim I As Integer = 0
        For I = 0 To 4
            SourceID(I) = 0
            DestinationID(I) = 0
            TheChecksum(I) = 0
            TheRSSI(I) = 0
        Next
        GroupNum(0) = 0
        GroupNum(1) = 0
        GroupNum(2) = 0

        TheIndex = 0
    End Sub
    Private Sub WMX_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If RxMessageView.Columns.Count = 0 Then InitRXView()
        ' Each entry's text before the first comma becomes the command placed in MessageText by
        ' the CommandList handlers. "Text from Box Above" has no comma, so it clears the box
        ' instead.
        CommandList.Items.Add("Text from Box Above")
        CommandList.Items.Add("ATVR     ,  Retreive firmware version")
        CommandList.Items.Add("ATSL     ,  Retreive serial number")
        CommandList.Items.Add("REPORT   ,  GPS Position reporting. 0=Off, 1=On")
        CommandList.Items.Add("GPSPING  ,  Ping a unit to report its position back")
        CommandList.Items.Add("TXQTY    ,  Command a unit to report n times")
        CommandList.Items.Add("REPORT 0 ,  Turn GPS Reporting OFF.")
        CommandList.Items.Add("REPORT 1 ,  Turn GPS Reporting ON.")
        CommandList.Items.Add("SETOUT   ,  Set digital output n  high.")
        CommandList.Items.Add("CLROUT   ,  Clear digital output n low.")
        CommandList.Items.Add("READOUT  ,  Read the digital output current state.")
        CommandList.Items.Add("READIN   ,  Read the digital input current state.")
        CommandList.Items.Add("QSIZE    ,  Read the WMX message queue size.")
        CommandList.SelectedIndex = 0


    End Sub
    'Initialize the received message table - there are columns for time, MS id and received message
    Public Sub InitRXView()
        ' The column keys given here are the names got_data uses to find cells.
        RxMessageView.Columns.Add("MessageNum", "Mssg #")
        RxMessageView.Columns.Item("MessageNum").Width = 50
        RxMessageView.Columns.Add("Source", "Source")
        RxMessageView.Columns.Item("Source").Width = 50
        RxMessageView.Columns.Add("Destination", "Dest.")
        RxMessageView.Columns.Item("Destination").Width = 50
        RxMessageView.Columns.Add("RSSI", "RSSI")
        RxMessageView.Columns.Item("RSSI").Width = 40
        RxMessageView.Columns.Add("Control", "Type")
        RxMessageView.Columns.Item("Control").Width = 40

        RxMessageView.Columns.Add("Data", "Data in Message")
        RxMessageView.Columns.Item("Data").Width = 150
        RxMessageView.Columns.Add("Time", "Time / Date")
        RxMessageView.Columns.Item("Time").Width = 130
        RxMessageView.Columns.Add("Count", "#Bytes")
        RxMessageView.Columns.Item("Count").Width = 50

    End Sub

    Public Function ProcessWMX(ByVal WMX As String) As Boolean 'This breaks down a WMX String
        Dim T As String
        Dim c As Byte
        Dim P_Exclam As Integer
        Dim P_Quote As Integer
        Dim P_Dollar As Integer
        Dim P_sot As Integer
        Dim P_etx As Integer
        Dim P_eot As Integer
        Dim i As Integer
        Dim WMXpkt As WMXpacket

        ' InStr positions are 1-based, and 0 means the character is absent. Decoding only runs
        ' when SOT, ETX and EOT appear in that order, with EOT before MAX_WMX_LEN.
        P_Exclam = InStr(WMX, "!")
        P_Quote = InStr(WMX, """")
        P_Dollar = InStr(WMX, "$")
        P_sot = InStr(WMX, Chr(WMX_SOT))
        P_etx = InStr(WMX, Chr(WMX_ETX))
        P_eot = InStr(WMX, Chr(WMX_EOT))
        If P_sot > 0 And P_etx > P_sot And P_eot < MAX_WMX_LEN And P_etx < P_eot And P_sot < P_etx Then
            ' Reading starts at the second character. It stops at the first character below '0',
            ' which includes every separator ('!' is 33), or at SOT.
            Dim index As Integer = 2
            T = Mid$(WMX, index, 1)
            WMXpkt.Destination = ""
            While (Asc(T) >= Asc("0") And i < 5 And index < P_sot)
                WMXpkt.Destination &= T
                index += 1
                T = Mid$(WMX, index, 1)
            End While
            WMXpkt.Source = ""
            If P_Exclam > 0 Then
                index = P_Exclam + 1
                T = Mid$(WMX, index, 1)
                While (Asc(T) >= Asc("0") And i < 5 And index < P_sot)
                    WMXpkt.Source &= T
                    index += 1
                    T = Mid$(WMX, index, 1)
                End While
            End If
            WMXpkt.Sequence = 0
            Dim Num As String = ""
            ' Sequence and RSSI are read as digit runs after '"' and '$', stopping at a separator
            ' or EOT, and are converted with Val.
            If P_Quote > 0 Then
                index = P_Quote + 1
                T = Mid$(WMX, index, 1)
                While (Asc(T) >= Asc("0") And i < 5 And index < P_eot)
                    Num &= T
                    index += 1
                    T = Mid$(WMX, index, 1)
                End While
                WMXpkt.Sequence = Val(Num)
            End If
            WMXpkt.RSSI = 0
            Num = ""
            If P_Dollar > 0 Then
                index = P_Dollar + 1
                T = Mid$(WMX, index, 1)
                While (Asc(T) >= Asc("0") And i < 5 And index < P_eot)
                    Num &= T
                    index += 1
                    T = Mid$(WMX, index, 1)
                End While
                WMXpkt.RSSI = Val(Num)
            End If
            ' Data runs from just after SOT up to the character before ETX, so the DLE is
            ' excluded.
            index = P_sot + 1
            i = 0
            WMXpkt.DataBytes = New Byte(MAX_WMX_LEN) {}
            ' The DLE before the ETX ends the data.
            While (index < P_etx - 1)
                ' Example: for data 41 FF FC followed by DLE ETX, the loop stores 41 and 03 and
                ' sets ByteCount to 2.
                c = AscW(Mid(WMX, index, 1))
                If c = 255 Then
                    index += 1
                    c = AscW(Mid(WMX, index, 1))
                    WMXpkt.DataBytes(i) = 255 - c
                Else
                    WMXpkt.DataBytes(i) = c
                End If
                index += 1
                i += 1

            End While
            WMXpkt.ByteCount = i
        End If

        ' True is returned whether or not the delimiters were found.
        ProcessWMX = True
    End Function
    ''' <summary>
    ''' Output layout: SOH, control, destination, '!', source, '"', sequence, '#', group, SOT, data,
    ''' DLE, ETX, EOT. For destination "12" with no source, sequence 0 and group 0, the header reads
    ''' SOH ctrl 1 2 ! 0 " # 0 SOT.
    ''' </summary>
    Public Function Build_WMX(ByVal M As WMXpacket) As Array
        Dim bytes(MAX_WMX_LEN) As Char
        Dim index As Integer = 0

        bytes(index) = Chr(WMX_SOH)
        index += 1
        bytes(index) = Chr(M.ControlByte)
        index += 1
        ' A missing ID is sent as "0"; M is a copy, so the caller's packet is unchanged.
        If M.Destination Is Nothing Then
            M.Destination = "0"
        End If
        For i = 1 To M.Destination.Length
            bytes(index) = Mid(M.Destination, i, 1)
            index += 1
        Next
        bytes(index) = "!"
        index += 1
        If M.Source Is Nothing Then
            M.Source = "0"
        End If
        For i = 1 To M.Source.Length
            bytes(index) = Mid(M.Source, i, 1)
            index += 1
        Next
        bytes(index) = """"
        index += 1
        ' A sequence of 0 or less writes no digits, leaving '"' directly followed by '#'.
        If (M.Sequence > 0) Then
            For i = 1 To M.Sequence.ToString.Length
                bytes(index) = Mid(M.Sequence.ToString, i, 1)
                index += 1
            Next
        End If
        bytes(index) = "#"
        index += 1
        ' The group is always written. Its default of 0 appears as "0".
        For i = 1 To M.Group.ToString.Length
            bytes(index) = Mid(M.Group.ToString, i, 1)
            index += 1
        Next
        bytes(index) = Chr(WMX_SOT)
        index += 1
        ' Data is copied as given, so callers must pass already escaped data with the escaped
        ' count. Escaping is what keeps a data ETX or EOT from looking like the frame end.
        For i = 1 To M.ByteCount
            bytes(index) = M.DataBytes(i - 1)
            index += 1
        Next
        bytes(index) = Chr(WMX_DLE)
        index += 1
        bytes(index) = Chr(WMX_ETX)
        index += 1
        ' Slots after EOT stay NUL. Callers find the frame length by scanning for EOT.
        bytes(index) = Chr(WMX_EOT)
        Build_WMX = bytes
    End Function

    Private Sub SendButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendButton.Click
        Dim WM As WMXpacket
        Dim Wstr(MAX_WMX_LEN) As Char
        Dim D(100) As Char
        Dim n As Integer
        Dim EOTfound As Boolean

        Try
            'Fills a WMX structure
            If (TXdataButton.Checked Or BinaryTestButton.Checked) Then
                WM.ControlByte = WMX_SEND_DATA
                If (BinaryTestButton.Checked) Then 'Build hard coded string with binary characters

                    ' After BinaryEncodeWMX, this count grows to 24. The six bytes 3, 255, 4, 13,
                    ' 255 and 255 are each escaped to two characters.
                    WM.ByteCount = 18  'Binary test string is 18 bytes of data.
                    D(0) = Chr(10)
                    D(1) = Chr(3)
                    D(2) = Chr(0) 'Data will follow
                    D(3) = Chr(&H52)
                    D(4) = Chr(&H41)
                    D(5) = Chr(&H56)
                    D(6) = Chr(&H7F)
                    D(7) = Chr(250)
                    D(8) = Chr(254)
                    D(9) = Chr(255)
                    D(10) = Chr(0)  'Not a binary
                    D(11) = Chr(4)
                    D(12) = Chr(13)
                    D(13) = Chr(255)
                    D(14) = Chr(255)
                    D(15) = Chr(&H45)
                    D(16) = Chr(&H4F)
                    D(17) = Chr(&H4E)
                    WM.DataBytes = Me.BinaryEncodeWMX(D, WM.ByteCount)
                Else
                    WM.ByteCount = MessageText.Text.Length
                    WM.DataBytes = Me.BinaryEncodeWMX(MessageText.Text.ToArray, WM.ByteCount)
                End If
            Else
                WM.ControlByte = WMX_SEND_COMMAND
                WM.ByteCount = MessageText.Text.Length
                WM.DataBytes = Me.BinaryEncodeWMX(MessageText.Text.ToArray, WM.ByteCount)
            End If
            ' Any text containing QSIZE goes to destination "0" instead of the entered ID.
            If InStr(MessageText.Text, "QSIZE") > 0 Then
                WM.Destination = "0"
            Else
                WM.Destination = DestinationBox.Text
            End If
            WM.Sequence = 0

            ' Nothing is built or written while the link is down.
            If Manager.MyCommPipe.Connected Then
                Wstr = Build_WMX(WM)
                n = 0
                EOTfound = False

                ' n ends as the frame length including EOT; every character up to EOT is echoed to
                ' SerialViewer.
                While (Not EOTfound And n < MAX_WMX_LEN)
                    SerialViewer.UpdateTXviewer(Wstr(n), AscW(Wstr(n)))
                    If (Asc(Wstr(n)) = WMX_EOT) Then
                        EOTfound = True
                    End If
                    n += 1
                End While
                SerialViewer.Refresh()

                ' Code page 28591 (ISO-8859-1) maps each character 0 to 255 to the byte of the
                ' same value, so escaped binary data reaches the wire unchanged.
                Manager.MyCommPipe.WriteByteArray(System.Text.Encoding.GetEncoding(28591).GetBytes(Wstr, 0, n), n)
            End If

        Catch ex As Exception

        End Try

    End Sub

    'This converts the special characters into code that is compatible with the WMX transmission.
    Private Function BinaryEncodeWMX(ByRef bdata() As Char, ByRef ByteCount As Integer) As Array
        Dim NewChars(MAX_WMX_LEN) As Char
        Dim index As Integer = 0
        For i = 0 To ByteCount - 1
            If (bdata(i) = Chr(&HFF) Or bdata(i) = Chr(WMX_ETX) Or bdata(i) = Chr(WMX_EOT) Or bdata(i) = Chr(&HD)) Then

                NewChars(index) = Chr(&HFF)
                index += 1
                NewChars(index) = Chr(&HFF - Asc(bdata(i)))
            Else
                NewChars(index) = bdata(i)
            End If
            index += 1
        Next
        BinaryEncodeWMX = NewChars
        ByteCount = index
    End Function

    Private Sub IDgroup_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IDgroup.Enter

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Example: with an interval of 100 ms, a frame still incomplete after six ticks reaches
        ' 600 > 500 and is dropped. The count restarts on any tick that finds the receiver idle.
        RxMessageTimer += Timer1.Interval
        ErrCount.Text = WMX_msg_errorcount.ToString
        WMXcounttext.Text = Str(WMXmessagesReceived)

        If (WMX_RXstate > WMXrxing.NO_CHARS_YET) Then
            'WMX is in process of receiving

            If RxMessageTimer > RXTIMEOUT Then
                'It has taken too long, so clear it
                ErrorWithRX()
            End If
        Else
            RxMessageTimer = 0
        End If

        ' Sending is allowed only while ComState is True.
        If (ComState = False) Then
            SendButton.Enabled = False
        Else

            SendButton.Enabled = True
        End If

    End Sub

    Private Sub SplitContainer1_Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer1.Panel2.Paint

    End Sub

    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        Me.Hide()
    End Sub

    Private Sub CommandList_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CommandList.MouseDown
        TXcommandButton.Checked = True
        Try
            ' The command is the text before the first comma, trimmed. "ATVR     ,  ..." gives
            ' "ATVR". A comma in the first position or no comma clears the box.
            If (InStr(CommandList.Text, ",") > 1) Then
                MessageText.Text = Trim(Strings.Left(CommandList.Text, InStr(CommandList.Text, ",") - 1))
            Else
                MessageText.Text = ""
            End If
        Catch ex As Exception
            MessageText.Text = ""
        End Try
    End Sub

    Private Sub CommandList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandList.SelectedIndexChanged
        TXcommandButton.Checked = True
        Try
            ' Same split as on MouseDown, but without Trim, so the padding before the comma stays
            ' in the command.
            If (InStr(CommandList.Text, ",") > 1) Then
                MessageText.Text = Strings.Left(CommandList.Text, InStr(CommandList.Text, ",") - 1)
            Else
                MessageText.Text = ""
            End If
        Catch ex As Exception
            MessageText.Text = ""
        End Try

    End Sub

    Private Sub TXcommandButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXcommandButton.CheckedChanged
        ' Switching mode clears the message, and the command list is usable only in command mode.
        MessageText.Text = ""
        CommandList.Enabled = TXcommandButton.Checked
    End Sub

    Private Sub TXdataButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXdataButton.CheckedChanged
        CommandList.Enabled = TXcommandButton.Checked
    End Sub

    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        RxMessageView.Rows.Clear()
    End Sub

    Private Sub MessageText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MessageText.KeyDown
        If (e.KeyCode = Keys.F2) Then
            ' F2 loads a test text containing control characters and 255, so the escaping in
            ' BinaryEncodeWMX can be exercised.
            MessageText.Text = "Binary Test: 1" & Chr(1) & "2" & Chr(2) & "3" & Chr(3) & "4" & Chr(4) & "0x" & "ff" & Chr(255) & "End"
        End If
    End Sub

    Private Sub MessageText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MessageText.KeyPress

    End Sub

    Private Sub MessageText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MessageText.TextChanged

    End Sub

    Private Sub BinaryDebugCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BinaryDebugCheck.CheckedChanged
        If (BinaryDebugCheck.Checked = True) Then
            SerialViewer.Show()
        Else
            SerialViewer.Hide()
        End If
    End Sub

    Private Sub GroupBox6_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox6.Enter

    End Sub

    Private Sub StartAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartAuto.Click
        Try
            ' Toggles auto sending. Starting requires a FirstID; the timer interval is taken from
            ' AutoInterval when sending starts.
            If (AutoSendWMX = False) Then
                'Start Auto send

                AutoSendStatus.Text = "Initializing."
                If FirstID.Text.Length > 0 Then
                    CurrentAutoID = FirstID.Text
                    AutoSendWMX = True
                    AutoSendTimer.Interval = AutoInterval.Value
                    AutoSendTimer.Enabled = True
                    StartAuto.Text = "Stop"

                Else
                    AutoSendWMX = False
                    AutoSendStatus.Text = "Set IDs to send to."
                    StartAuto.Text = "Start"

                End If
            Else
                AutoSendWMX = False
                AutoSendStatus.Text = "-"
                AutoSendTimer.Enabled = False
                StartAuto.Text = "Start"
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AutoSendTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoSendTimer.Tick
        Dim Wstr(MAX_WMX_LEN) As Char
        Dim n As Integer
        Dim EOTfound As Boolean
        Try
            If (AutoSendWMX = True) Then
                'Send a hard message
                'Fills a WMX structure
                Dim WM As WMXpacket = Nothing
                ' Builds and sends the same way as SendButton_Click, but to CurrentAutoID and with
                ' no binary-test or QSIZE handling.
                If (TXdataButton.Checked) Then
                    WM.ControlByte = WMX_SEND_DATA

                Else
                    WM.ControlByte = WMX_SEND_COMMAND
                End If
                WM.ByteCount = MessageText.Text.Length
                WM.DataBytes = Me.BinaryEncodeWMX(MessageText.Text.ToArray, WM.ByteCount)
                WM.Destination = CurrentAutoID
                WM.Sequence = 0
                If (Manager.MyCommPipe.Connected) Then
                    Wstr = Build_WMX(WM)
                    n = 0
                    EOTfound = False

                    While (Not EOTfound And n < MAX_WMX_LEN)
                        SerialViewer.UpdateTXviewer(Wstr(n), AscW(Wstr(n)))
                        If (Asc(Wstr(n)) = WMX_EOT) Then
                            EOTfound = True
                        End If
                        n += 1
                    End While
                    SerialViewer.Refresh()

                    Manager.MyCommPipe.WriteByteArray(System.Text.Encoding.GetEncoding(28591).GetBytes(Wstr, 0, n), n)

                    AutoSendStatus.Text = "WMX to " & CurrentAutoID
                Else
                    AutoSendStatus.Text = "Off-Line. Cannot send."

                End If

            End If


        Catch ex As Exception

        End Try
        Try
            ' IDs are parsed as hex and advanced on every tick, even when the send was skipped as
            ' offline. Example: "00FF" with LastID "0100" becomes "0100"; the next tick gives
            ' 0x101, past the last ID, so it wraps to FirstID.
            Dim NextID As Integer = CLng("&H" & Trim(CurrentAutoID)) + 1
            Dim Last As Integer = CLng("&H" & Trim(LastID.Text))
            If (NextID > Last) Then
                NextID = CLng("&H" & Trim(FirstID.Text))

            End If
            CurrentAutoID = NextID.ToString("X4")

        Catch ex2 As Exception
            ' If any ID text fails to parse as hex, sending restarts from FirstID.
            CurrentAutoID = FirstID.Text

        End Try
    End Sub
End Class
