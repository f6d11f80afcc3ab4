Imports System.Net
Imports System.Net.Sockets
Imports System.IO
Imports System.Threading
Imports System.Text

''' <summary>
''' Serves one TCP client at a time from the thread TelnetServerTask. Callers queue outbound blocks
''' with Write or WriteBytes and collect inbound chunks with Read. The two queues are the only
''' hand-off between the caller and the thread.
''' </summary>
Public Class TelnetServer

    Dim ServerSocket As TcpListener
    Dim WithEvents ServerClientConn As TcpClient
    Dim ClientIPend As System.Net.IPEndPoint
    Friend ServerThread As Thread
    Friend RemoteIPaddress As String = ""
    Friend RemoteIPport As String = 23
    Friend MyServerPort As String = 5001
    Friend MyServerIP As IPAddress
    Friend DesiredServerIP As String = ""
    Friend OKtoRun As Boolean = True
    Friend OKtoConnect As Boolean = True
    Friend ForceReconnect As Boolean = False   ' force a client reconnect to this server
    Friend ConnectionErrorText As String = ""
    Private WithEvents ClientStream As NetworkStream

    Dim StartTime As DateTime = Now

    Dim InQ As Queue
    Dim OutQ As Queue


    ' returns a true if connected else return a false
    Function Connected() As Boolean
        Try
            If ServerClientConn IsNot Nothing Then
                ' Socket.Connected reflects the state as of the last send or receive, so a peer
                ' that vanished quietly can still read as connected.
                Return ServerClientConn.Client.Connected
            Else
                Return False
            End If
        Catch ex As Exception
        End Try
    End Function

    ' ###################################################################
    Function Read(ByRef b As Byte()) As Integer
        'Returns the next set byte sequence in the buffer 

        Dim bb As Byte()
        Dim j As Integer
        Read = 0

        Try
            ' The server thread adds and trims chunks under the same lock.
            SyncLock InQ.SyncRoot
                If (InQ.Count > 0) Then 'is there any data in the input Q ?
                    b = InQ.Dequeue
                    Read = b.Count

                    ' Joins every queued chunk into one array, so one call drains the whole input
                    ' queue. Empty chunks add nothing.
                    While (InQ.Count > 0)
                        bb = InQ.Dequeue
                        j = b.Count

                        If (b.Count > 0) And (bb.Count > 0) Then

                            ' The new upper bound is the combined length minus one, for example 3 + 4
                            ' bytes gives b(6), and bb is then copied in starting at index 3.
                            ReDim Preserve b(b.Count + bb.Count - 1)
                            bb.CopyTo(b, j)
                            Read = b.Count

                        End If
                    End While
                End If
            End SyncLock

        Catch ex As Exception
        End Try

    End Function
    ' ###################################################################
    Function Read(ByRef s As String) As Integer
        ' Returns the next set byte sequence in the buffer 
        Dim b As Byte()

        Try
            If InQ.Count > 0 Then 'is there any data in the sets Q ?

                Me.Read(b)
                If b.Count > 0 Then
                    ' Chunks are joined before decoding, so a UTF-8 character split across two
                    ' receives still decodes as one character.
                    s = System.Text.Encoding.UTF8.GetString(b, 0, b.Length)
                    Return b.Length
                Else
                    s = ""
                    Return 0
                End If
            Else
                s = ""
                Return 0
            End If
        Catch ex As Exception
        End Try
        Return 0
    End Function
    ' ###################################################################
    ' returns the number of DataSets currently in the output Q
    Function GetOutBufferCount() As Integer
        Try

            Return OutQ.Count

        Catch ex As Exception
        End Try
        Return 0
    End Function
    ' ###################################################################
    Function Write(ByRef s As String) As Boolean

        Dim b As Byte()
        Try
            b = System.Text.Encoding.UTF8.GetBytes(s)

            ' add new data to the Q area
            SyncLock OutQ.SyncRoot
                OutQ.Enqueue(b)
            End SyncLock
            Return True

        Catch ex As Exception
        End Try

    End Function
    ' ###################################################################
    Function WriteBytes(ByVal b As Byte()) As Boolean
        'Host 
        Try

            ' Nothing is rejected, but an empty array is still queued as a block.
            If b Is Nothing Then
                Return False
            End If

            ' add new data to the Q area
            SyncLock OutQ.SyncRoot
                OutQ.Enqueue(b)
            End SyncLock
            Return True

        Catch ex As Exception
        End Try

    End Function
    ' ###################################################################

    Function Write(ByRef bt As Byte) As Boolean

        Dim b(0 To 0) As Byte

        Try

            b(0) = bt

            ' add new data to the Q area
            SyncLock OutQ.SyncRoot
                OutQ.Enqueue(b)
            End SyncLock
            Return True

        Catch ex As Exception
        End Try

    End Function
    ' ###################################################################

    Function StartListen() As Boolean
        Dim s As String
        Try
            Try
                If MyServerIP Is Nothing Then
                    MyServerIP = FindMyIPv4(DesiredServerIP)
                Else
                    MyServerIP = FindMyIPv4(DesiredServerIP)
                End If
            Catch ex As Exception
            End Try
            ' ToString throws when no IPv4 address was found, so StartListen returns False.
            s = MyServerIP.ToString

            If (ServerSocket Is Nothing) Then
                ServerSocket = New TcpListener(MyServerIP, CInt(MyServerPort))
            End If
        Catch ex As Exception
            Return False
        End Try


        Try


            OKtoConnect = False
            If (ServerSocket.Server IsNot Nothing) Then
                ' Closing the listening socket makes a blocked AcceptTcpClient throw, which
                ' releases the server thread so it can rebind.
                ServerSocket.Server.Close()
                Thread.Sleep(200)
            End If

            ' The thread is created only once. Later calls restart listening by toggling
            ' OKtoConnect, which the running thread watches.
            If (ServerThread Is Nothing) Then
                ServerThread = New Thread(AddressOf TelnetServerTask)
                ServerThread.IsBackground = True
                ServerThread.Start()
            End If
        Catch ex As Exception
            Return False
        End Try

        ' Setting this back to True lets the thread leave its idle loop and open a fresh listener
        ' on MyServerIP and MyServerPort.
        OKtoConnect = True
        RemoteIPaddress = ""
        ' RemoteIPport is a String, so this stores "-1".
        RemoteIPport = -1
        OKtoConnect = True
        StartTime = Now
        Return True
    End Function
    ' ###################################################################

    Function FindMyIPv4(ByVal hint As String) As IPAddress
        ' Returns the IPv4 address equal to the hint if there is one, otherwise the last IPv4
        ' address in the list. Returns Nothing when the host has no IPv4 address.
        Dim ipentry As IPHostEntry = Dns.GetHostEntry(Dns.GetHostName)
        Dim address As IPAddress
        FindMyIPv4 = Nothing
        For Each address In ipentry.AddressList
            If address.AddressFamily = AddressFamily.InterNetwork Then
                FindMyIPv4 = address
                If FindMyIPv4.ToString = hint.Trim Then
                    Exit For
                End If
            End If
        Next

    End Function
    ' ###################################################################

    Function GetSecondsRunning() As Integer
        ' TotalSeconds is a Double, and assigning it to Integer rounds it to the nearest whole
        ' second.
        GetSecondsRunning = Now.Subtract(StartTime).TotalSeconds
    End Function
    ' ###################################################################

    ' close this connection
    Sub Close()
        Try

            ' Drops the client and the listener. Stopping the listener releases a thread blocked in
            ' AcceptTcpClient and frees the port. The thread keeps running until OKtoRun is False.
            OKtoConnect = False
            If ServerSocket IsNot Nothing Then ServerSocket.Stop()
        Catch ex As Exception
        End Try
    End Sub


    ' ###################################################################

    Sub New(ByVal IPadd As String, ByVal IPportNum As Integer)

        ' save my loop settings
        ' Start a thread  
        ' open a port on my IP address & user specified IP port and wait for a 
        ' TCP client to connect to it with corrrect client IP port


        DesiredServerIP = IPadd
        MyServerPort = IPportNum
        ' initialize data queues
        InQ = New Queue()
        OutQ = New Queue()

    End Sub


    '####################################################################################


    Sub TelnetServerTask()

        ' This is the thread to establish a connection to and listen on the 
        ' second part of the Telnet connection

        Dim ServerMessage As String

        Try
            StartTime = Now
            ' The loop ends only when OKtoRun is cleared. Each pass accepts one client and serves
            ' it until it disconnects.
            While (OKtoRun) '  loop for ever (terminate with end time change)
                Try

                    ' While connecting is disabled, the thread closes the listener and any client
                    ' every 300 ms.
                    While (Not OKtoConnect And OKtoRun)
                        ' we need to disconnect from the sockets
                        Try
                            If (ServerSocket.Server IsNot Nothing) Then
                                If (ServerSocket.Server.Connected) Then
                                    ServerSocket.Server.Close()
                                    ServerSocket.Server.Shutdown(SocketShutdown.Both)
                                End If
                                ServerSocket.Stop()
                            End If

                            If (ServerClientConn IsNot Nothing) Then
                                If (ServerClientConn.Client.Connected) Then
                                    ServerClientConn.Close()
                                End If
                            End If

                        Catch ex As Exception

                        End Try
                        Thread.Sleep(300)
                        ' Do nothing (just monitor things)

                    End While

                    If (OKtoConnect) And (OKtoRun) And (ServerSocket.Server IsNot Nothing) Then

                        ConnectionErrorText = ""
                        '---Try to link with host
                        Try
                            ServerMessage = MyServerIP.ToString  ' debug
                            If (ServerSocket Is Nothing) Then
                                ServerSocket = New TcpListener(MyServerIP, CInt(MyServerPort))
                            Else
                                ' A new listener is built on each pass. The previous one is stopped
                                ' first, since it still listens when the last client hung up.
                                ServerSocket.Stop()
                                ServerSocket = New TcpListener(MyServerIP, CInt(MyServerPort))
                            End If

                            ' force a release of the address
                            ServerSocket.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
                            ' ReuseAddress lets the same port be bound again right after the
                            ' previous listener closed.
                            ServerSocket.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.DontLinger, True)

                            ' wait for a connect
                            ServerSocket.Start()


                            ' wait for a connect
                            ServerMessage = ServerSocket.Server.LocalEndPoint.ToString
                            ' Blocks until a client connects or the listening socket is closed.
                            ServerClientConn = ServerSocket.AcceptTcpClient ' wait for a new connection


                            If ServerClientConn.Connected Then
                                ClientIPend = ServerClientConn.Client.RemoteEndPoint  ' get the IP address of the remote device
                                RemoteIPaddress = ClientIPend.Address.ToString
                                RemoteIPport = ClientIPend.Port
                            End If

                        Catch ex As Exception
                            ConnectionErrorText = ex.Message

                            ' if the socket's already in use, wait before trying again (to prevent hogging the CPU)
                            Thread.Sleep(1000)

                        End Try
                    End If

                Catch ex As Exception

                    ' A connection-refused failure waits 2 seconds before the loop tries again.
                    If InStr(ex.Message.ToString, "actively refused", CompareMethod.Text) > 0 Then
                        Thread.Sleep(2000)

                    End If
                End Try

                If ServerClientConn IsNot Nothing Then

                    '=============================================================================

                    While ServerClientConn.Client.Connected And OKtoRun And OKtoConnect



                        Try
                            ClientStream = ServerClientConn.GetStream

                            ' >> check for outbound data & send it if the client stream is ready for writing
                            If (ClientStream.CanWrite And ClientStream.CanRead) Then
                                If OutQ Is Nothing Then
                                Else
                                    SyncLock OutQ.SyncRoot
                                        ' Sends only one queued block per pass of the loop, then
                                        ' checks for input. The lock is held during the network
                                        ' write, so Write callers wait until it finishes.
                                        If OutQ.Count > 0 Then 'is there any data in the output Q ?
                                            Try
                                                Dim b As Byte()
                                                b = OutQ.Dequeue
                                                If (b IsNot Nothing) Then
                                                    ClientStream.Write(b, 0, b.Length)  ' send entire block to the TCP host
                                                End If
                                            Catch ex As Exception
                                                ' if a write error occurs, the client connection has been changed
                                                ' Reconnect to the client
                                                Try
                                                    ' The block that failed has already been dequeued,
                                                    ' so it is not resent. Closing the connection ends
                                                    ' the inner loop, and the outer loop then builds a
                                                    ' new listener.
                                                    ServerClientConn.Close()
                                                    Thread.Sleep(100)
                                                Catch ex2 As Exception
                                                End Try
                                            End Try

                                        End If
                                    End SyncLock
                                End If
                            End If

                        Catch ex As Exception

                        End Try

                        ' >> check for inbound data & add it to my input QUEUE
                        If (ServerClientConn.Client.Connected) Then
                            Dim cnt As Integer = 0
                            If ServerClientConn.Available > 0 Then
                                ' VB array bounds are inclusive, so this buffer holds
                                ' ReceiveBufferSize + 1 bytes, for example 8193 bytes when the
                                ' size is 8192.
                                Dim InBuf(0 To ServerClientConn.ReceiveBufferSize) As Byte

                                cnt = ServerClientConn.Available
                                Try
                                    cnt = ClientStream.Read(InBuf, 0, cnt) ' get the inbound data
                                Catch ex As Exception
                                    ' the client reset the connection.  Drop it and listen again
                                    ServerClientConn.Close()
                                    cnt = 0
                                End Try

                                If cnt > 0 Then
                                    ' this will be a serial stream 
                                    Dim b() As Byte = InBuf.ToArray
                                    ' Trims the copy to the bytes actually read, for example cnt =
                                    ' 5 gives b(0 To 4).
                                    ReDim Preserve b(0 To cnt - 1)

                                    SyncLock InQ.SyncRoot
                                        InQ.Enqueue(b)
                                    End SyncLock

                                End If

                                ' toss old input messages if we have messages backing up in the que
                                SyncLock InQ.SyncRoot
                                    While (InQ.Count > 20)
                                        InQ.Dequeue()  'remove the oldest message since we are way behind in reading it
                                    End While
                                End SyncLock

                            ElseIf ServerClientConn.Client.Poll(0, SelectMode.SelectRead) And ServerClientConn.Available = 0 Then
                                ' Readable with nothing to read: the client hung up. Dropping it
                                ' ends this loop, so the outer loop listens again.
                                ServerClientConn.Close()
                            End If
                        Else
                            ' sleep briefly to allow more time for setting up new conections
                            Thread.Sleep(40)
                        End If

                        ' Dropping the client ends the inner loop, so the outer loop opens a new
                        ' listener and waits for the next connection.
                        If ForceReconnect Then
                            ForceReconnect = False  ' close the current connection to the client so we can reconnect
                            ServerClientConn.Client.Close()
                            ServerClientConn.Close()
                        End If

                    End While 'ServerClientConn.Client.Connected

                End If

                Try
                    ' Clears the remote details once the client is gone, so callers see no peer
                    ' between connections.
                    RemoteIPaddress = ""
                    RemoteIPport = ""
                    If (ServerClientConn IsNot Nothing) Then
                        ServerClientConn.Close()
                    End If


                Catch ex As Exception
                End Try

            End While ' terminate the loop above upon exit request
        Catch ex As Exception
        End Try
    End Sub
    '############################################################################

    Public Shared Function FindHostName() As String

        Dim interfaceList As Net.NetworkInformation.NetworkInterface()
        Dim properties As Net.NetworkInformation.IPGlobalProperties

        ' Get the host name and domain name of this network visible to the outside world

        interfaceList = Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
        properties = Net.NetworkInformation.IPGlobalProperties.GetIPGlobalProperties()

        Return properties.HostName
    End Function


    ''' <summary>
    ''' Returns the host's IPv4 addresses as strings in DNS order. These are the values FindMyIPv4
    ''' can match against DesiredServerIP.
    ''' </summary>
    Public Shared Function FindMyIPv4List() As ArrayList

        ' return a list of IP address that are linked to our network card(s)

        Dim ipentry As IPHostEntry = Dns.GetHostEntry(Dns.GetHostName)
        Dim IPv4List As ArrayList = New ArrayList
        Dim address As IPAddress = Nothing

        For Each address In ipentry.AddressList
            If address.AddressFamily = AddressFamily.InterNetwork Then
                IPv4List.Add(address.ToString)
            End If
        Next

        Return IPv4List

    End Function

End Class
