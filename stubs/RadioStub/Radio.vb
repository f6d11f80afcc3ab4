Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' The stand-in radio: a plain replacement for the data radio, which these machines lack. It
''' talks on 127.0.0.1 only and answers the forms of shared/radio-protocol.md from the table of
''' settings it keeps: what is written is what a later read returns.
''' </summary>
Public Class Radio
    Public Model As String = "RV-M7"
    Public Password As String = ""
    Public Station As String = ""
    ''' <summary>Settings by command, as the radio holds them.</summary>
    Public ReadOnly Table As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly RX(6), TX(6), Bandwidth(6) As String
    Public ReadOnly Repeat(4) As String
    ''' <summary>Every command line received (a new list on each, so a test may read it while the radio talks), and every byte received outside command mode.</summary>
    Public Commands As New List(Of String)
    Public ReadOnly Received As New List(Of Byte)
    Public InCommandMode As Boolean
    Public Booting As Boolean
    Public Event Shown(ByVal text As String)

    Private Enum Modes
        Data
        PasswordWait
        Command
    End Enum
    Private Mode As Modes = Modes.Data
    Private Plusses As Integer
    Private ReadOnly CalNames As String() = {"ATR9", "ATRH", "ATRL", "ATR8", "ATR0", "AT$P", "ATRA"}
    Private CalNext As Integer
    Private LineIn As New StringBuilder
    Private Listener As TcpListener
    Private Stream As NetworkStream
    Private Closing As Boolean
    Private ReadOnly SendLock As New Object

    Public Sub New()
        For Each kv In {"ATSL=SN0001234", "ATVR=D45", "ATHP=1", "ATBC=0", "ATRV=0", "ATMY=1234", "TOID=1000",
                        "ATMK=FFFF", "ATLA=0001", "ATCT=60000", "ATNS=1", "ATND=8", "ATR3=20", "ATCH=0", "ATE=0",
                        "ATJF=3800", "ATIO=0", "ATNB=0", "ATR1=0", "ATBD=4", "ATPO=100", "ATTT=400", "ATCD=-110",
                        "ATGP=0", "ATL=0", "ATSM=0", "ATR2=5", "ATXR=0", "ATHX=0", "ATXT=0", "ATEN=0",
                        "BAND=VHF 150.000 174.000", "DATAMUTE=0", "GPS=2", "IDLERATE=30", "NMEAMASK=2", "NMEAOUT=1",
                        "NMEARATE=5", "PROX=0", "TRIGDX=0", "TRIGSPEED=0", "TXRATE=10", "PREFIX=0", "TDMATIME=10",
                        "SLOTNUM=1", "SLOTQTY=1", "SLOTTIME=100", "MANDOWN=0", "TRIGBITS=0", "TRIGPOL=0", "TRIGEX=0",
                        "KEYPHRASE=", "ATR9=0", "ATRH=0", "ATRL=0", "ATR8=0", "ATR0=0", "AT$P=0", "ATRA=0"}
            Dim p = kv.IndexOf("="c)
            Table(kv.Substring(0, p)) = kv.Substring(p + 1)
        Next
        For ch = 1 To 6
            RX(ch) = (150.1 + (ch - 1) * 0.0125).ToString("0.0000", Globalization.CultureInfo.InvariantCulture)
            TX(ch) = RX(ch)
            Bandwidth(ch) = "W"
        Next
        For n = 1 To 4
            Repeat(n) = "0000 0000 0000 0000"
        Next
    End Sub

#Region "Link"
    ''' <summary>Waits on 127.0.0.1:port for the program's TCP client, one call at a time.</summary>
    Public Sub Listen(ByVal port As Integer)
        Listener = New TcpListener(IPAddress.Loopback, port)
        Listener.Start()
        Start(Sub()
                  Do Until Closing
                      Serve(Listener.AcceptTcpClient())
                  Loop
              End Sub)
    End Sub

    ''' <summary>Calls the program's TCP server on 127.0.0.1:port until it answers, and again after it hangs up.</summary>
    Public Sub Dial(ByVal port As Integer)
        Start(Sub()
                  Do Until Closing
                      Try
                          Serve(New TcpClient("127.0.0.1", port))
                      Catch ex As SocketException
                      End Try
                      Thread.Sleep(300)
                  Loop
              End Sub)
    End Sub

    Private Sub Start(ByVal body As ThreadStart)
        Dim t As New Thread(Sub()
                                Try
                                    body()
                                Catch ex As Exception
                                End Try
                            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub Serve(ByVal c As TcpClient)
        Stream = c.GetStream()
        Mode = Modes.Data
        InCommandMode = False
        RaiseEvent Shown("connected")
        Dim buf(4095) As Byte
        Try
            Do
                Dim n = Stream.Read(buf, 0, buf.Length)
                If n <= 0 Then Exit Do
                Dim shownText As New StringBuilder
                For i = 0 To n - 1
                    If Not Booting And Mode = Modes.Data Then shownText.Append(ChrW(buf(i)))
                    Feed(buf(i))
                Next
                If shownText.Length > 0 Then RaiseEvent Shown(shownText.ToString)
            Loop
        Catch ex As Exception
        End Try
        c.Close()
        RaiseEvent Shown("disconnected")
    End Sub

    Public Sub Close()
        Closing = True
        Try
            If Listener IsNot Nothing Then Listener.Stop()
            If Stream IsNot Nothing Then Stream.Close()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Send(ByVal bytes As Byte())
        SyncLock SendLock
            Try
                Stream.Write(bytes, 0, bytes.Length)
            Catch ex As Exception
            End Try
        End SyncLock
    End Sub

    Public Sub Send(ByVal text As String)
        Send(Encoding.GetEncoding(28591).GetBytes(text))
    End Sub

    ''' <summary>Set while a command's reply is taken down instead of sent (a WMX command packet).</summary>
    Private Captured As StringBuilder

    Private Sub Reply(ByVal ParamArray lines As String())
        Dim text = String.Join("", lines.Select(Function(l) l & vbCrLf))
        If Captured IsNot Nothing Then Captured.Append(text) Else Send(text)
    End Sub
#End Region

#Region "Command mode"
    Private Sub Feed(ByVal b As Byte)
        If Booting Then
            BootIn(b)
            Return
        End If
        If Mode = Modes.Data Then
            Received.Add(b)
            DataIn(b)
            Plusses = If(b = AscW("+"c), Plusses + 1, 0)
            If Plusses = 3 Then
                Plusses = 0
                Reply((Model & " " & Station).Trim, "OK")
                If Password = "" Then
                    EnterCommandMode()
                Else
                    Mode = Modes.PasswordWait
                    Send("Password:")
                End If
            End If
        ElseIf b = 13 Then
            Dim l = LineIn.ToString.Trim
            LineIn.Clear()
            If l.Length > 0 Then
                If Mode = Modes.PasswordWait Then
                    CheckPassword(l)
                Else
                    Commands = New List(Of String)(Commands) From {l}
                    RunCommand(l)
                End If
            End If
        ElseIf b <> 10 Then
            LineIn.Append(ChrW(b))
        End If
    End Sub

    Private Sub EnterCommandMode()
        Mode = Modes.Command
        InCommandMode = True
        LineIn.Clear()
    End Sub

    Private Sub LeaveCommandMode()
        Mode = Modes.Data
        InCommandMode = False
    End Sub

    Private Sub CheckPassword(ByVal l As String)
        If l = Password Then
            Reply("OK")
            EnterCommandMode()
        Else
            Reply("ERROR")
            Mode = Modes.Data
        End If
    End Sub

    ''' <summary>One command line: a query when it has no value, else a write.</summary>
    Public Sub RunCommand(ByVal l As String)
        Dim words = l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
        Dim cmd = words(0).ToUpper
        Dim parm = String.Join(" ", words.Skip(1))
        Dim ch = CurrentChannel()
        Select Case cmd
            Case "EXIT", "ATSV"
                Reply("OK")
                LeaveCommandMode()
            Case "PING"
                If parm = "" OrElse parm.ToUpper = Table("ATMY").ToUpper Then
                    Reply("TIMEOUT")
                Else
                    Reply("<RPR>", "FROM=" & parm, Level() & "</RPR>")
                End If
            Case "ATF"
                Dim ls As New List(Of String)
                For c = 1 To 6
                    ls.Add("CH" & c.ToString("00") & " TX=" & TX(c))
                    ls.Add("CH" & c.ToString("00") & " RX=" & RX(c))
                Next
                ls.Add("OK")
                Reply(ls.ToArray)
            Case "ATX"
                If parm = "" Then
                    Dim ls As New List(Of String)
                    For n = 1 To 4
                        ls.Add("ENTRY " & n & " " & Repeat(n))
                    Next
                    ls.Add("OK")
                    Reply(ls.ToArray)
                ElseIf Val(words(1)) >= 1 And Val(words(1)) <= 4 Then
                    Repeat(CInt(Val(words(1)))) = String.Join(" ", words.Skip(2))
                    Reply("OK")
                Else
                    Reply("ERROR")
                End If
            Case "ATHP"
                If parm = "" Then
                    Reply(Table(cmd), "OK")
                ElseIf Val(parm) >= 1 And Val(parm) <= 6 Then
                    Table(cmd) = CInt(Val(parm)).ToString
                    Reply("OK")
                Else
                    Reply("ERROR")
                End If
            Case "ATFR", "ATFT", "ATBW"
                Dim arr = If(cmd = "ATFR", RX, If(cmd = "ATFT", TX, Bandwidth))
                If parm <> "" Then arr(ch) = parm
                If parm = "" Then Reply(arr(ch), "OK") Else Reply("OK")
            Case "ATRQ"
                Reply(Level().ToString, "OK")
            Case "STAT"
                Reply("Stat " & parm, "Commands=" & Commands.Count, "DataBytes=" & Received.Count, "OK")
            Case "OFF", "ATTD", "AT$A", "AT$B", "ATRT"
                Reply("OK")
            Case "CALVALUE"
                ' One calibration setting per query, in turn, as "<command> <value>" (the Tech Table's row).
                Dim name = CalNames(CalNext Mod CalNames.Length)
                CalNext += 1
                Reply(name & " " & Table(name), "OK")
            Case Else
                If parm <> "" Then
                    Table(cmd) = parm
                    Reply("OK")
                ElseIf Table.ContainsKey(cmd) Then
                    Reply(Table(cmd), "OK")
                Else
                    Reply("ERROR")
                End If
        End Select
    End Sub

    Private Function CurrentChannel() As Integer
        Dim c = CInt(Val(Table("ATHP")))
        Return If(c < 1 Or c > 6, 1, c)
    End Function

    ''' <summary>The signal level at the frequency the radio is tuned to, in dBm.</summary>
    Public Function Level() As Integer
        ' Unlike a real receiver, which measures the signal it hears, this stub derives the level
        ' from the receive frequency of the current channel alone: -120 plus (kHz × 7) mod 61, so
        ' it always lies between -120 and -60 and never changes while the frequency stays the
        ' same. With the default channel 1 at 150.1000 MHz this gives 150100 kHz, 1050700 mod 61 =
        ' 36, and so -84 dBm.
        Dim kHz = CLng(Val(RX(CurrentChannel())) * 1000)
        Return CInt(-120 + (kHz * 7) Mod 61)
    End Function
#End Region

    ''' <summary>Resets the radio, as the person at the radio would: it starts in its bootloader.</summary>
    Public Sub Reset()
        LeaveCommandMode()
        Booting = True
        StartBoot()
    End Sub

    Partial Private Sub StartBoot()
    End Sub

    Partial Private Sub BootIn(ByVal b As Byte)
    End Sub

    Partial Private Sub DataIn(ByVal b As Byte)
    End Sub
End Class
