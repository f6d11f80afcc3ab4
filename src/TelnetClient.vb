Imports System.Net
Imports System.Net.Sockets
Imports System.Net.NetworkInformation

Public Class TelnetClient
    Dim ClientSocket As System.Net.Sockets.TcpClient
    Friend WorkerThread As Threading.Thread
    Friend IPaddress As String = ""
    ''' <summary>
    ''' The port is held as text and converted back when connecting, so it must be a whole number
    ''' within port range.
    ''' </summary>
    Friend IPport As String = 23
    ''' <summary>
    ''' Setting this False ends the worker thread after its current pass.
    ''' </summary>
    Friend OKtoRun As Boolean = True
    ''' <summary>
    ''' When this is False, the worker closes the socket and rechecks every 300 ms until it is set
    ''' again.
    ''' </summary>
    Friend OKtoConnect As Boolean = True
    Friend DataOut As String
    Friend DataIn As String
    Friend ForceReconnect As Boolean = False
    Friend ConnectionErrorText As String = ""
    Private WithEvents ClientStream As System.Net.Sockets.NetworkStream
    Private StartTime As Date = Now
    Private InQ As Queue
    Private OutQ As Queue


    ''' <summary>
    ''' Returns False when there is no client yet.
    ''' </summary>
    Function Connected() As Boolean

        Try
            If ClientSocket IsNot Nothing Then
                Return ClientSocket.Connected
            Else
                Return False
            End If
        Catch ex As Exception
        End Try

    End Function


    ''' <summary>
    ''' When the queue is empty, b is left unchanged and 0 is returned.
    ''' </summary>
    Function Read(ByRef b() As Byte) As Integer
        ' reads one message and echoes the string 
        ' returns the number of bytes read

        Try
            If InQ.Count > 0 Then
                ' The worker adds and trims chunks under the same lock; it trims only above 20, so
                ' the chunk counted here is still there.
                SyncLock InQ.SyncRoot
                    b = InQ.Dequeue
                End SyncLock
                Return b.Count
            End If
        Catch ex As Exception
        End Try

        Return 0

    End Function

    ''' <summary>
    ''' The result counts bytes, not characters; for example, "é" returns 2. An empty queue and an
    ''' empty message both give "" and 0.
    ''' </summary>
    Function Read(ByRef s As String) As Integer
        ' reads one message and echoes the string 
        ' returns the number of bytes read

        Dim b() As Byte

        Try
            If InQ.Count > 0 Then
                SyncLock InQ.SyncRoot
                    b = InQ.Dequeue
                End SyncLock
                If b.Count > 0 Then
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

    ''' <summary>
    ''' Sending happens later on the worker, in queue order, and only while connected.
    ''' </summary>
    Function Write(ByRef s As String) As Boolean

        Dim b() As Byte

        Try
            b = System.Text.Encoding.UTF8.GetBytes(s)
            SyncLock OutQ.SyncRoot
                OutQ.Enqueue(b)
            End SyncLock
            Return True
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Counts messages still waiting to be sent.
    ''' </summary>
    Function GetOutBufferCount() As Integer
        Dim i As Integer
        Try
            i = OutQ.Count
        Catch ex As Exception
        End Try
        Return i


    End Function

    Function WriteBytes(ByRef b() As Byte) As Boolean

        Try
            SyncLock OutQ.SyncRoot
                OutQ.Enqueue(b)
            End SyncLock
            Return True
        Catch ex As Exception
        End Try

    End Function


    Public Function ConnectTelnet(ByVal IPadd As String, ByVal IPportNum As Integer) As Boolean

        Try
            If ClientSocket Is Nothing Then

                ' The worker reads ClientSocket.Client before creating its own client, so a client
                ' must exist before the thread starts.
                ClientSocket = New System.Net.Sockets.TcpClient()
            End If
        Catch ex As Exception
            Return False
        End Try

        OKtoConnect = True
        IPaddress = IPadd
        IPport = IPportNum

        Try
            ' The worker starts once, and again only after it has ended (as it does at once for a
            ' short address). Later calls just store the new address and port, which take effect
            ' on the next connect attempt.
            If WorkerThread Is Nothing OrElse Not WorkerThread.IsAlive Then
                WorkerThread = New System.Threading.Thread(AddressOf TelnetClientTask)
                WorkerThread.IsBackground = True
                WorkerThread.Start()
            End If
        Catch ex As Exception
            Return False
        End Try

        Connect()
        Return True

    End Function

    ''' <summary>
    ''' Measured from the last Connect or the worker start; fractions round to even, so 2.5 becomes
    ''' 2.
    ''' </summary>
    Public Function GetSecondsRunning() As Integer
        Return Now.Subtract(StartTime).TotalSeconds
    End Function

    ''' <summary>
    ''' This only clears the flag; the worker closes the socket on its next pass and keeps running.
    ''' </summary>
    Sub Close()

        ' close the connection

        Try
            OKtoConnect = False
        Catch ex As Exception
        End Try


    End Sub

    Sub Connect()
        ' start/re-connect to the site

        Try
            OKtoConnect = True
            StartTime = Now
        Catch ex As Exception
        End Try

    End Sub

    Public Sub New(ByVal IPadd As String, ByVal IPportNum As Integer)
        ' stores the ip address and port
        IPaddress = IPadd
        IPport = IPportNum

        ' set up the queue for buffered ins and outs
        InQ = New Queue
        OutQ = New Queue

    End Sub

    Sub TelnetClientTask()
        ' This is the thread task that runs as an asynchronous thread
        ' keeping the active TCP Client connection active.

        Dim Chunk() As Byte

        Try
            ' An address shorter than four characters ends the worker before any connect attempt.
            If Me.IPaddress.Length < 4 Then
                Exit Sub
            End If
        Catch ex As Exception
        End Try

        Try

            StartTime = Now

            Do While OKtoRun    ' Finish when we close the app

                Try
                    While Not OKtoConnect And OKtoRun
                        ' we're told not to talk - to close the connection
                        ' wait for the signal to re-connect
                        Try
                            If ClientSocket.Client IsNot Nothing Then
                                If ClientSocket.Connected Then

                                    ClientSocket.Close()
                                End If
                            End If

                        Catch ex As Exception
                        End Try
                        Threading.Thread.Sleep(300)
                    End While

                    If OKtoConnect And OKtoRun And ClientSocket.Client IsNot Nothing Then
                        ' we need to be connected

                        ' first, make sure we're conntected 
                        ConnectionErrorText = ""

                        Try
                            ' do it again, releasing the previous client first
                            Me.ClientSocket.Close()
                            Me.ClientSocket = New System.Net.Sockets.TcpClient()
                            Me.ClientSocket.Connect(Me.IPaddress, Me.IPport)

                            If ClientSocket.Client IsNot Nothing Then
                                If ClientSocket.Connected Then

                                Else
                                    ' Not connecting.  Try later
                                    Threading.Thread.Sleep(1000)
                                End If
                            Else
                                Threading.Thread.Sleep(1000)
                            End If

                        Catch ex As Exception
                            ConnectionErrorText = ex.Message
                            Threading.Thread.Sleep(1000)
                        End Try

                    End If


                Catch ex As Exception
                    ' The match ignores case, and only this error adds a 2 second wait before the
                    ' next pass.
                    If InStr(ex.Message.ToString, "actively refused", CompareMethod.Text) > 0 Then
                        ' Not connecting.  Try later
                        Threading.Thread.Sleep(2000)
                    End If

                End Try

                Do While Me.ClientSocket.Connected And OKtoRun And OKtoConnect

                    ' get the data back
                    Me.ClientStream = Me.ClientSocket.GetStream
                    If Me.ClientStream.CanWrite And Me.ClientStream.CanRead Then
                        ' The lock stays held during the network write, so Write and WriteBytes
                        ' callers wait until that send finishes.
                        SyncLock Me.OutQ.SyncRoot
                            If Me.OutQ IsNot Nothing AndAlso Me.OutQ.Count > 0 Then
                                Try
                                    Chunk = Me.OutQ.Dequeue
                                    Me.ClientStream.Write(Chunk, 0, Chunk.Length)
                                    DataOut = System.Text.Encoding.UTF8.GetString(Chunk, 0, Chunk.Length)
                                Catch ex2 As Exception
                                    ' something went wrong writing.  Let's close the connection so it will re-open
                                    Try
                                        ' Closing makes Connected false, which ends the inner loop
                                        ' so the outer loop opens a new connection.
                                        ClientSocket.Close()
                                        Threading.Thread.Sleep(100)
                                    Catch ex3 As Exception

                                    End Try
                                End Try
                            End If
                        End SyncLock
                    End If

                    ' read the data back
                    If Me.ClientSocket.Connected Then
                        If Me.ClientSocket.Available > 0 Then
                            ' we have data available
                            ReDim Chunk(Me.ClientSocket.ReceiveBufferSize)
                            Dim lengthRead As Integer = 0
                            Try
                                lengthRead = Me.ClientStream.Read(Chunk, 0, Me.ClientSocket.ReceiveBufferSize)
                            Catch ex2 As Exception
                                ' the peer reset the connection.  Close it so it will re-open
                                ClientSocket.Close()
                            End Try
                            If lengthRead > 0 Then
                                DataIn = System.Text.Encoding.UTF8.GetString(Chunk, 0, lengthRead)
                                ' This trims the array to exactly the bytes read; for example, 5
                                ' bytes read gives ReDim (4), which is 5 elements.
                                ReDim Preserve Chunk(lengthRead - 1)
                                SyncLock InQ.SyncRoot
                                    InQ.Enqueue(Chunk)

                                    ' Only the newest 20 chunks are kept; the 21st arrival drops
                                    ' the oldest one.
                                    While InQ.Count > 20
                                        ' too many in the buffer
                                        InQ.Dequeue()
                                    End While
                                End SyncLock
                            End If
                        ElseIf Me.ClientSocket.Client.Poll(0, SelectMode.SelectRead) And Me.ClientSocket.Available = 0 Then
                            ' Readable with nothing to read: the peer closed the connection.
                            ' Closing ends this loop, so the outer loop connects again.
                            ClientSocket.Close()
                        End If
                    End If

                    ' close and re-connect if we need to
                    If ForceReconnect Then
                        ForceReconnect = False
                        ClientSocket.Client.Close()
                        ClientSocket.Close()
                    End If

                    ' One queued message goes out per pass, so sending tops out at about 25
                    ' messages per second.
                    Threading.Thread.Sleep(40)
                Loop
            Loop

        Catch ex As Exception


        End Try

    End Sub

    ''' <summary>
    ''' Returns only the host name, without a domain.
    ''' </summary>
    Public Shared Function FindHostName() As String
        Dim networkInterfaces() As NetworkInterface = NetworkInterface.GetAllNetworkInterfaces()
        Dim IPProps As IPGlobalProperties = IPGlobalProperties.GetIPGlobalProperties

        Return IPProps.HostName

    End Function


    ''' <summary>
    ''' Returns only IPv4 addresses, as strings, in DNS result order.
    ''' </summary>
    Public Shared Function FindMyIPv4List() As ArrayList
        Dim host As IPHostEntry = Dns.GetHostEntry(Dns.GetHostName())
        Dim rtnAL As New ArrayList

        Dim anIP As IPAddress = Nothing
        For Each anIP In host.AddressList
            If anIP.AddressFamily = AddressFamily.InterNetwork Then
                rtnAL.Add(anIP.ToString)
            End If
        Next

        Return rtnAL

    End Function


End Class
