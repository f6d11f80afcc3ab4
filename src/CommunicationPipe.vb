' Wraps a choice of serial port, telnet client or telnet server behind one set of connect, close,
' write and read calls, picked by MyCommMethod. Callers fill in the settings fields, call
' SetCommMethod, then ConnectPipe, which starts GPtimer and opens the matching transport. After
' that, each write, read and count call switches on MyCommMethod to reach RS232Port,
' MyTelnetClient or MyTelnetServer. GPtimer ticks every 100 ms to advance TimeSinceOpen and copy
' the serial handshake lines into the holding flags. Most methods catch every exception and hand
' back a default value instead of throwing.
Imports System.IO.Ports
Imports System.Text

Public Class CommunicationPipe
    Public Enum CommunicationMethod
        COMport = 0
        TCPclient = 1
        TCPserver = 2
    End Enum

    ''' <summary>
    ''' Every routing method switches on this; change it through SetCommMethod so the old transport
    ''' is closed under the old value first.
    ''' </summary>
    Public MyCommMethod As CommunicationMethod = CommunicationMethod.COMport 'default to serial port
    ''' <summary>
    ''' Set by ConnectPipe to a connect result and by Close to "Closed"; other methods leave it
    ''' alone.
    ''' </summary>
    Public StatusText As String = ""
    ''' <summary>
    ''' Built in New with a 100 ms interval and left disabled; ConnectPipe enables it, Close
    ''' disables it, and each Tick runs TimerTick.
    ''' </summary>
    Friend WithEvents GPtimer As Timer
    ''' <summary>
    ''' Seconds since ConnectPipe, advanced by Interval/1000 per tick and reset to 0 by both
    ''' ConnectPipe and Close.
    ''' </summary>
    Friend TimeSinceOpen As Double = 0


#Region "properties to hold serial port settings"
    ''' <summary>
    ''' Created once in New and reused across opens; Shutdown sets it to Nothing, after which serial
    ''' calls that do not test for Nothing throw inside their Try and return defaults.
    ''' </summary>
    Friend WithEvents RS232Port As SerialPort
    ''' <summary>
    ''' Passed by ConnectPipe to OpenThePort; COMparity is matched as N, E, S or O in either case,
    ''' and anything else means no parity.
    ''' </summary>
    Friend COMbaud As Integer = 9600
    Friend COMstop As Integer = 1
    Friend COMbits As Integer = 8
    Friend COMparity As String = "N"
    Friend COMport As String = "COM1"
    ''' <summary>
    ''' Snapshots of DSR, CD and CTS written only by TimerTick, so they change only while GPtimer
    ''' runs and read False whenever the port is closed or Nothing.
    ''' </summary>
    Friend DsrHolding As Boolean = False
    Friend CdHolding As Boolean = False
    Friend CTSHolding As Boolean = False


#End Region
#Region "properties to hold telnet client settings"
    ''' <summary>
    ''' Created lazily by ConnectTelnetSocket and kept for reuse until Shutdown clears it.
    ''' </summary>
    Friend MyTelnetClient As TelnetClient
    ''' <summary>
    ''' Used in the status and interface text; the connect calls themselves pass HostIPaddress and
    ''' HostPortNumber.
    ''' </summary>
    Friend HostIP As String = ""
    Friend HostPort As Integer = 23 'default telnet port
#End Region
#Region "properties to hold telnet server settings"
    ''' <summary>
    ''' Handed to TelnetServer as its desired address by StartTheServer, which also creates
    ''' MyTelnetServer on first use.
    ''' </summary>
    Friend ServerAddrHint As String = ""
    Friend MyTelnetServer As TelnetServer
#End Region


    ''' <summary>
    ''' The timer is wired to TimerTick here but not enabled, so nothing is polled until ConnectPipe
    ''' runs.
    ''' </summary>
    Public Sub New()
        RS232Port = New SerialPort
        GPtimer = New Timer
        GPtimer.Interval = 100
        AddHandler GPtimer.Tick, AddressOf TimerTick
    End Sub

    ''' <summary>
    ''' Picking the current method again does nothing, so an open link stays open; a new method
    ''' first goes through Close, which still switches on the old value.
    ''' </summary>
    Public Sub SetCommMethod(ByVal cm As CommunicationMethod)
        Try
            If cm <> MyCommMethod Then 'If I'm changing the way Im communicating...
                Close() 'close the current connection
                MyCommMethod = cm 'set the comm method
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Example: 25 ticks at 100 ms give TimeSinceOpen 2.5; the flags track the live lines only
    ''' while the port is open.
    ''' </summary>
    Public Sub TimerTick()
        Try
            TimeSinceOpen += GPtimer.Interval / 1000
            If Not (RS232Port Is Nothing) Then
                If RS232Port.IsOpen Then
                    DsrHolding = RS232Port.DsrHolding
                    CdHolding = RS232Port.CDHolding
                    CTSHolding = RS232Port.CtsHolding
                Else
                    DsrHolding = False
                    CdHolding = False
                    CTSHolding = False
                End If
            Else
                DsrHolding = False
                CdHolding = False
                CTSHolding = False
            End If


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A missing telnet object counts as not connected; if RS232Port is Nothing the exception is
    ''' caught and the function falls through to its default False.
    ''' </summary>
    Public Function Connected() As Boolean
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    Return RS232Port.IsOpen
                Case CommunicationMethod.TCPclient
                    If Not (MyTelnetClient Is Nothing) Then
                        Return MyTelnetClient.Connected
                    Else
                        Return False
                    End If
                Case CommunicationMethod.TCPserver
                    If Not (MyTelnetServer Is Nothing) Then
                        Return MyTelnetServer.Connected
                    Else
                        Return False
                    End If
            End Select
        Catch ex As Exception

        End Try


    End Function

    ''' <summary>
    ''' True only when the serial transport is selected and open; both TCP methods give False
    ''' whatever their state.
    ''' </summary>
    Public Function SerialConnected() As Boolean
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    Return RS232Port.IsOpen
                Case CommunicationMethod.TCPclient
                    If Not (MyTelnetClient Is Nothing) Then
                        Return False
                    Else
                        Return False
                    End If
                Case CommunicationMethod.TCPserver
                    Return False
            End Select
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Clears status and clock and starts GPtimer before opening, so the handshake flags begin
    ''' updating even when the open fails.
    ''' </summary>
    Public Function ConnectPipe() As Boolean
        Dim FuncResult As Boolean = False
        Try
            StatusText = ""
            TimeSinceOpen = 0
            GPtimer.Enabled = True 'start the clock to manage serial port handshaking line status
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    If OpenThePort(RS232Port, COMport, COMbaud, COMbits, COMstop, COMparity) Then
                        FuncResult = True
                        StatusText = "Connected to " & COMport
                    Else
                        StatusText = "Error. Cannot connect to :" & COMport
                    End If
                Case CommunicationMethod.TCPclient
                    If Not ConnectTelnetSocket() Then
                        StatusText = "Error. Cannot connect to server "
                    Else
                        FuncResult = True
                        StatusText = "Connected to server." & HostIP & ":" & HostPort
                    End If
                Case CommunicationMethod.TCPserver
                    FuncResult = StartTheServer()
                    ' This text is set whatever StartTheServer returned; FuncResult carries the
                    ' real outcome.
                    StatusText = "Server listening on" & HostIP & ":" & HostPort

            End Select
        Catch ex As Exception

        End Try
        Return FuncResult
    End Function
    ''' <summary>
    ''' Unlike Close, this closes every transport regardless of MyCommMethod, clears OKtoRun on both
    ''' telnet objects, and drops all three references; GPtimer is left as it is.
    ''' </summary>
    Public Function Shutdown()
        Try
            If Not (MyTelnetClient Is Nothing) Then
                MyTelnetClient.Close()
                MyTelnetClient.OKtoRun = False
            End If
            If Not (MyTelnetServer Is Nothing) Then
                MyTelnetServer.Close()
                MyTelnetServer.OKtoRun = False
            End If
            If Not (RS232Port Is Nothing) Then
                RS232Port.Close()
            End If
            MyTelnetClient = Nothing
            MyTelnetServer = Nothing
            RS232Port = Nothing
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Closes only the selected transport and keeps its object, so a later ConnectPipe reuses it;
    ''' FuncResult is never cleared, so the result is True.
    ''' </summary>
    Public Function Close() As Boolean
        Dim FuncResult As Boolean = True
        Try
            StatusText = "Closed"
            TimeSinceOpen = 0 'reset the clock
            GPtimer.Enabled = False
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    'If more than just serial ports exist we need to select methods
                    RS232Port.Close()
                Case CommunicationMethod.TCPclient
                    If Not MyTelnetClient Is Nothing Then
                        MyTelnetClient.Close()
                    End If
                Case CommunicationMethod.TCPserver
                    If Not (MyTelnetServer Is Nothing) Then
                        MyTelnetServer.Close()
                    End If
            End Select
        Catch ex As Exception

        End Try
        Return FuncResult
    End Function

    ''' <summary>
    ''' Bytes still queued for sending; in the TCP modes a Nothing client or server throws, is
    ''' caught, and the default 0 comes back.
    ''' </summary>
    Public Function OutputCount() As Integer
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    If Not (RS232Port Is Nothing) Then
                        If RS232Port.IsOpen = True Then
                            Return RS232Port.BytesToWrite
                        Else
                            Return 0
                        End If
                    Else
                        Return 0
                    End If
                Case CommunicationMethod.TCPclient
                    Return MyTelnetClient.GetOutBufferCount
                Case CommunicationMethod.TCPserver
                    Return MyTelnetServer.GetOutBufferCount
            End Select
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Serial goes through WriteRS232string, which refuses empty strings and closed ports; the TCP
    ''' modes pass the result of the telnet object's Write straight back.
    ''' </summary>
    Public Function Write(ByRef s As String) As Boolean
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    Return WriteRS232string(s)
                Case CommunicationMethod.TCPclient
                    Return MyTelnetClient.Write(s)
                Case CommunicationMethod.TCPserver
                    Return MyTelnetServer.Write(s)
            End Select
        Catch ex As Exception

        End Try
        Return False
    End Function

    ''' <summary>
    ''' Serial writes the char as a one-character string using the port's Encoding, while TCP sends
    ''' the byte in ba; for example "A" goes out as byte 65.
    ''' </summary>
    Public Function Write(ByRef c As Char) As Boolean
        Try
            Dim ba(0) As Byte
            ' Convert.ToByte accepts only chars up to U+00FF. A larger char throws here, before
            ' the Select, so nothing is sent on any transport and False is returned.
            ba(0) = Convert.ToByte(c)
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    If RS232Port.IsOpen = False Then
                        Return False
                    Else
                        Dim s As String = c
                        RS232Port.Write(s)
                        Return True
                    End If
                Case CommunicationMethod.TCPclient
                    Return MyTelnetClient.WriteBytes(ba)
                Case CommunicationMethod.TCPserver
                    Return MyTelnetServer.WriteBytes(ba)
            End Select
        Catch ex As Exception

        End Try
        Return False
    End Function
    ''' <summary>
    ''' The TCP branches ignore whatever the telnet call returns and report True once it completes
    ''' without throwing.
    ''' </summary>
    Public Function WriteByte(ByRef b As Byte) As Boolean
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    If RS232Port.IsOpen = False Then
                        Return False
                    Else
                        RS232Port.Write({b}, 0, 1)
                        Return True
                    End If
                Case CommunicationMethod.TCPclient
                    MyTelnetClient.WriteBytes({b})
                    Return True
                Case CommunicationMethod.TCPserver
                    MyTelnetServer.Write(b)
                    Return True
            End Select
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function
    ''' <summary>
    ''' The TCP transports get a copy of the first sz bytes, while serial writes straight from bt at
    ''' offset 0; for example bt of 10 bytes with sz 4 sends bytes 0 to 3. An sz larger than bt
    ''' throws in the copy loop and returns False.
    ''' </summary>
    Public Function WriteByteArray(ByRef bt() As Byte, ByRef sz As Integer) As Boolean
        Dim j As Integer
        Try
            Dim bb(sz - 1) As Byte
            For j = 0 To sz - 1
                bb(j) = bt(j)
            Next
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    If Me.RS232Port.IsOpen Then
                        Me.RS232Port.Write(bt, 0, sz)
                        Return True
                    End If
                Case CommunicationMethod.TCPclient
                    MyTelnetClient.WriteBytes(bb)
                    Return True
                Case CommunicationMethod.TCPserver
                    MyTelnetServer.WriteBytes(bb)
                    Return True
            End Select
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' True only for a non-empty string on an open port; And evaluates both sides, so a Nothing
    ''' string or port throws and ends in False.
    ''' </summary>
    Public Function WriteRS232string(ByRef s As String)
        Try
            If s.Count > 0 And Me.RS232Port.IsOpen Then
                Me.RS232Port.Write(s)
                Return True
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Reads everything waiting into the caller's ba from index 0, so ba must already hold at least
    ''' BytesToRead bytes or Read throws and 0 is returned.
    ''' </summary>
    Public Function Read(ByRef ba() As Byte) As Integer
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    If RS232Port.IsOpen Then
                        Dim ByteCount As Integer = RS232Port.BytesToRead
                        If ByteCount > 0 Then
                            RS232Port.Read(ba, 0, ByteCount)
                            Return ByteCount
                        Else
                            Return 0
                        End If
                    Else
                        Return 0
                    End If
                Case CommunicationMethod.TCPclient
                    Return MyTelnetClient.Read(ba)
                Case CommunicationMethod.TCPserver

            End Select
        Catch ex As Exception

        End Try
        Return 0
    End Function

    ''' <summary>
    ''' With nothing waiting, ReDim ba(-1) gives an empty array and a zero-byte read, and s becomes
    ''' empty. Received bytes are decoded as UTF-8 whatever the port's Encoding is.
    ''' </summary>
    Public Function Read(ByRef s As String) As Integer
        Dim ba() As Byte
        Dim ByteCount As Integer = 0
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    If RS232Port.IsOpen Then
                        ByteCount = RS232Port.BytesToRead
                        ReDim ba(ByteCount - 1)
                        RS232Port.Read(ba, 0, ByteCount)
                        If ByteCount > 0 Then
                            s = Encoding.UTF8.GetString(ba, 0, ba.Count)
                            Return ByteCount
                        Else
                            s = ""
                            Return 0
                        End If
                    Else
                        s = ""
                        Return 0

                    End If

                Case CommunicationMethod.TCPclient
                    Return MyTelnetClient.Read(s)
                Case CommunicationMethod.TCPserver
            End Select
        Catch ex As Exception

        End Try
        Return 0
    End Function

    Public Function ReadString() As String

        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport

                Case CommunicationMethod.TCPclient

                Case CommunicationMethod.TCPserver

            End Select
        Catch ex As Exception

        End Try
        Return ""
    End Function
    Public Function InputCount() As Integer

        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport

                Case CommunicationMethod.TCPclient

                Case CommunicationMethod.TCPserver

            End Select
        Catch ex As Exception

        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Short label for the current link; a server that is Nothing falls through to the empty
    ''' string.
    ''' </summary>
    Public Function InterfaceText() As String
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    Return COMport
                Case CommunicationMethod.TCPclient
                    Return "TCP to " & HostIP & ":" & HostPort.ToString
                Case CommunicationMethod.TCPserver
                    If Not (MyTelnetServer Is Nothing) Then
                        If MyTelnetServer.Connected Then
                            Return "TCP server to " & MyTelnetServer.RemoteIPaddress & ":" & MyTelnetServer.RemoteIPport.ToString
                        Else
                            Return "TCP server on " & MyTelnetServer.MyServerPort.ToString & " not connected."
                        End If

                    End If
            End Select
        Catch ex As Exception

        End Try
        Return ""
    End Function


    ''' <summary>
    ''' An existing server is reused. Its DesiredServerIP and port are refreshed before listening again.
    ''' </summary>
    Public Function StartTheServer() As Boolean
        Try
            If MyTelnetServer Is Nothing Then
                MyTelnetServer = New TelnetServer(ServerAddrHint, HostPortNumber)
            Else
                MyTelnetServer.DesiredServerIP = ServerAddrHint
                MyTelnetServer.MyServerPort = HostPortNumber
            End If
            ' Any exception from constructing or StartListen gives False; True means listening
            ' started, not that a client has connected.
            MyTelnetServer.StartListen()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' The client object is built once and reused; every call connects again, and a failure in
    ''' either step returns False but leaves any created client in place.
    ''' </summary>
    Public Function ConnectTelnetSocket() As Boolean
        Try
            If MyTelnetClient Is Nothing Then
                MyTelnetClient = New TelnetClient(HostIPaddress, HostPortNumber)
            End If
        Catch ex As Exception
            Return False
        End Try
        Try
            MyTelnetClient.ConnectTelnet(HostIPaddress, HostPortNumber)
        Catch ex As Exception
            Return False
        End Try
        If MyTelnetClient Is Nothing Then Return False
        Return True
    End Function

    Public Function OpenThePort(ByRef SerPort As SerialPort, ByVal COMnum As String,
                                ByVal BaudRate As Integer, ByVal NumOfBits As Integer,
                                ByVal stopbitnum As Integer, ByVal parity As String) As Boolean


        Try
            ' Closed first because SerialPort will not take a new PortName while open; errors in
            ' this block are swallowed, so the open below is still tried with whatever settings
            ' took.
            SerPort.Close()
            SerPort.PortName = COMnum
            SerPort.BaudRate = BaudRate
            ' The integer maps straight onto the StopBits enum, so 1 gives One and 2 gives Two.
            SerPort.StopBits = stopbitnum
            SerPort.DataBits = NumOfBits
            SerPort.Handshake = IO.Ports.Handshake.None
            SerPort.Encoding = System.Text.Encoding.Default 'Default Is ANSI
            If parity.ToUpper = "N" Then
                SerPort.Parity = IO.Ports.Parity.None
            ElseIf parity.ToUpper = "E" Then
                SerPort.Parity = IO.Ports.Parity.Even
            ElseIf parity.ToUpper = "S" Then
                SerPort.Parity = IO.Ports.Parity.Space
            ElseIf parity.ToUpper = "O" Then
                SerPort.Parity = IO.Ports.Parity.Odd
            Else
                SerPort.Parity = IO.Ports.Parity.None
            End If
            SerPort.WriteTimeout = 1000
            ' Replaces the Encoding set above, so string reads and writes on the port use code
            ' page 28591.
            SerPort.Encoding = System.Text.Encoding.GetEncoding(28591)
        Catch ex As Exception

        End Try
        ' RTS and DTR are raised only after a successful open; if raising either one throws, the
        ' result is False even though the port is open.
        Try
            SerPort.Open()
            OpenThePort = True
            SerPort.RtsEnable = True
            SerPort.DtrEnable = True
        Catch ex As Exception
            OpenThePort = False
        End Try
    End Function
    ''' <summary>
    ''' Returns received bytes and sets Count to their number, so callers should go by Count rather
    ''' than the array length.
    ''' </summary>
    Public Function GetComDataStream(ByRef Count As Integer) As Byte()
        Dim RcvData() As Byte
        Dim badata(1) As Byte
        Count = 0
        badata(0) = 0

        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    Try
                        ' A missing or closed port, or no waiting data, returns the initial
                        ' two-element zero array with Count 0.
                        If RS232Port Is Nothing Then
                            Return badata
                        End If
                        If RS232Port.IsOpen = False Then
                            Return badata
                        End If
                        '* Get data stream from serial port
                        'read data until buffer is empty
                        While RS232Port.BytesToRead > 0
                            ' The array grows by one per byte read, so it is always Count long.
                            ReDim Preserve badata(Count)
                            badata(Count) = CByte(RS232Port.ReadByte)
                            Count = Count + 1
                        End While
                    Catch ex As Exception
                        'does the port exist?
                    End Try
                    ' Example: three bytes waiting produce a three-element array with Count 3; a
                    ' mid-loop error returns the bytes read so far.
                    Return badata 'whatever is here is the data
                Case CommunicationMethod.TCPclient
                    ' A read of 0 bytes falls through and the function returns Nothing with Count
                    ' 0.
                    If Not (MyTelnetClient Is Nothing) Then
                        If MyTelnetClient.Read(RcvData) > 0 Then
                            Count = RcvData.Count
                            Return RcvData
                        End If
                    End If
                Case CommunicationMethod.TCPserver
                    ' A Nothing server throws here, is caught, and the function returns Nothing
                    ' with Count 0.
                    If MyTelnetServer.Read(RcvData) > 0 Then
                        Count = RcvData.Count
                        Return RcvData
                    End If
            End Select
        Catch ex As Exception

        End Try

    End Function


End Class
