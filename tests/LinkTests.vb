Imports System.IO
Imports System.Reflection

''' <summary>
''' The link jobs of the main window against the stand-in radio on 127.0.0.1: link choice, Discover,
''' Connect / Disconnect, TCP server, terminal, Ping, Stat and My IP Address.
''' </summary>
Public Class LinkTests
    <Fact>
    Public Sub DiscoverFindsTheRadioInCommandMode()
        Dim r = ConnectToRadio("RV-M7-GX")
        Dim m = MainWindow()
        Assert.Equal("RV-M7-GX", OnUi(Function() m.ModelNumBox.Text))
        Assert.Equal("D45", OnUi(Function() m.VersionBox.Text))
        Assert.Equal("SN0001234", OnUi(Function() m.SerialBox.Text))
        Disconnect(r)
    End Sub

    <Fact>
    Public Sub LinkChoiceAndPortComeBackFromManagerIni()
        Dim m = MainWindow()
        Dim ini = Path.Combine(Folder, "link.ini")
        OnUi(Sub()
                 ' The port and link choice are saved, then changed in memory, so LoadConfig must
                 ' be what brings both back.
                 HostPortNumber = 5123
                 m.ComPortList.SelectedItem = TCPSERVER_TXT
                 SaveConfig(ini)
                 HostPortNumber = 23
                 m.ComPortList.SelectedItem = TCPCLIENT_TXT
                 LoadConfig(ini)
                 ' PositionCombo selects the loaded port name in the list. The assertion on
                 ' MyCommMethod shows that the selection reaches the pipe.
                 PositionCombo(m.ComPortList, ManagerIOport)
             End Sub)
        Assert.Contains("CommMode, TCPserver", File.ReadAllText(ini))
        Assert.Equal(CommunicationPipe.CommunicationMethod.TCPserver, OnUi(Function() m.MyCommPipe.MyCommMethod))
        Assert.Equal(5123, HostPortNumber)
    End Sub

    <Fact>
    Public Sub ComPortChoiceKeepsTheParityShown()
        Dim m = MainWindow()
        OnUi(Sub()
                 ' COM7 is added so a COM port can be chosen on any machine. It is removed
                 ' afterwards, because every test shares the one main window.
                 m.ComPortList.Items.Add("COM7")
                 m.ComPortList.SelectedItem = "COM7"
             End Sub)
        ' After the choice, the parity combo and the pipe both hold N, and the manager's port and
        ' mode become COM7 and COMport.
        Assert.Equal({"N", "N", "COM7", "COMport"}, OnUi(Function() {m.ParityCombo.Text, m.MyCommPipe.COMparity, ManagerIOport, ManagerCommMode}))
        OnUi(Sub() m.ComPortList.Items.Remove("COM7"))
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefusedAndAskedAgain()
        Dim r = StartRadio("RV-M7", "secret")
        Dim m = MainWindow()
        OnUi(Sub() m.DiscoverButton.PerformClick())
        ' After a wrong password the form comes up again, and AnswerPassword waits for it. The
        ' right one then brings command mode.
        AnswerPassword("wrong")
        AnswerPassword("secret")
        WaitFor(Function() ComState = ConnectionMachinestates.DoSearchCMCommandModeFound And CommandQueue(1).EntryInQueue = False, 20)
        Assert.True(r.InCommandMode)
        Disconnect(r)
    End Sub

    <Fact>
    Public Sub ConnectPassesThroughAndDisconnectGoesOffLine()
        Dim r = StartRadio()
        ' From off-line, the button connects in pass-through (not command mode); the second click
        ' goes off-line.
        ClickOnLineButton("Radio: Operational, not command mode.")
        ClickOnLineButton("Radio: Off-Line")
        Disconnect(r)
    End Sub

    <Fact>
    Public Sub DisconnectSendsExitBeforeTheLinkCloses()
        Dim r = ConnectToRadio()
        ClickOnLineButton("Radio: Off-Line")
        WaitFor(Function() Not r.InCommandMode)
        Assert.Equal("EXIT", r.Commands.Last)
        Disconnect(r)
    End Sub

    <Fact>
    Public Sub TcpServerTakesTheRadiosCallAndStopServerFreesThePort()
        ' The tests run in a network namespace of their own, where this machine's address is 127.0.0.1.
        Dim m = MainWindow()
        ' In the first pass the server is stopped while the radio is linked; in the second, the
        ' radio hangs up first.
        For Each hangUp In {False, True}
            Dim port = FreePort()
            OnUi(Sub()
                     HostPortNumber = port
                     ' Clearing the selection first makes choosing the TCP server a real change,
                     ' even when the previous pass left it selected.
                     m.ComPortList.SelectedIndex = -1
                     m.ComPortList.SelectedItem = TCPSERVER_TXT
                     m.OnLineButton.PerformClick()
                 End Sub)
            WaitFor(Function() m.OnLineButton.Text = STOP_SERVER)
            Dim ip = OnUi(Function() m.MyCommPipe.MyTelnetServer.MyServerIP)
            Assert.Equal("127.0.0.1", ip.ToString)
            Dim r As New RadioStub.Radio
            r.Dial(port)
            WaitFor(Function() m.RadioStatus.Text = "Radio: Operational, not command mode.")
            If hangUp Then
                ' The radio hangs up: the window goes off-line, and Listen, then Stop Server, stop listening.
                r.Close()
                WaitFor(Function() m.RadioStatus.Text = "Radio: Off-Line" And Not m.MyCommPipe.Connected)
                OnUi(Sub() m.OnLineButton.PerformClick())
                WaitFor(Function() m.OnLineButton.Text = STOP_SERVER)
            End If
            OnUi(Sub() m.OnLineButton.PerformClick())
            WaitFor(Function() m.OnLineButton.Text = "Listen")
            r.Close()
            ' A successful bind on the server's address and port proves that Stop Server released
            ' the listener.
            Assert.True(CanBind(ip, port))
        Next
    End Sub

    <Fact>
    Public Sub TerminalSendsKeysAndShowsReplies()
        Dim r = StartRadio()
        Dim m = MainWindow()
        ClickOnLineButton("Radio: Operational, not command mode.")
        ' Three key presses ("h", "i" and CR) reach the radio as four bytes, "hi" & CR LF, so CR
        ' is sent as CR LF.
        For Each c In "hi" & vbCr
            OnUi(Sub() Raise(m.TerminalWindow, "OnKeyPress", New KeyPressEventArgs(c)))
        Next
        WaitFor(Function() r.Received.Count = 4)
        Assert.Equal("hi" & vbCrLf, Text.Encoding.ASCII.GetString(r.Received.ToArray))
        ' A double-click opens MyTerminal. The reply must then show in both the main window's
        ' terminal and MyTerminal.
        OnUi(Sub() Raise(m.TerminalWindow, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)))
        r.Send("hello" & vbCrLf & "there")
        WaitFor(Function() m.TerminalWindow.Text = "hello" & vbCrLf & "there" And MyTerminal.TerminalText.Text.Contains("there"))
        Assert.True(OnUi(Function() MyTerminal.Visible))
        FreshTerminal()
        Disconnect(r)
    End Sub

    <Fact>
    Public Sub PingShowsTheReplyOrTheTimeout()
        Dim r = ConnectOnInteractionTab()
        Dim m = MainWindow()
        Dim results As New List(Of String)
        For Each id In {"42", "1234"}
            OnUi(Sub()
                     m.PingIDbox.Text = id
                     m.PingButton.PerformClick()
                 End Sub)
            ' Waits until the result moves on from "Sending..." and the link is back in command
            ' mode, so the next ping starts clean.
            WaitFor(Function() m.PingResult.Text <> "Sending..." And ComState = ConnectionMachinestates.DoSearchCMCommandModeFound, 8)
            results.Add(OnUi(Function() m.PingResult.Text))
        Next
        Assert.Equal({"OK. From 42 (" & r.Level & "dBm)", "Timed Out. No Response."}, results)
        Disconnect(r)
    End Sub

    <Fact>
    Public Sub StatButtonsShowTheReplyInTheTerminal()
        Dim r = ConnectOnInteractionTab()
        Dim m = MainWindow()
        For Each b In {m.BasicStatsButton, m.GPSstatsButton, m.EventCountersButton}
            OnUi(Sub() b.PerformClick())
            WaitFor(Function() m.TerminalWindow.Text.Contains("Commands=") And ComState = ConnectionMachinestates.DoSearchCMCommandModeFound)
        Next
        ' The three buttons send Stat, Stat 1 and Stat 2 in that order, and the terminal then
        ' starts with the last command.
        Assert.Equal({"Stat", "Stat 1", "Stat 2"}, r.Commands.Skip(r.Commands.Count - 3))
        Assert.StartsWith("Stat 2", OnUi(Function() m.TerminalWindow.Text))
        Disconnect(r)
    End Sub

    <Fact>
    Public Sub MyIpAddressListsThisMachinesAddresses()
        Dim m = MainWindow()
        ' BeginInvoke is used because the item opens a modal message box that would block OnUi.
        ' CloseMessageBox reads that box and closes it.
        m.BeginInvoke(New Action(Sub() m.MyIPAddressToolStripMenuItem.PerformClick()))
        Dim text = CloseMessageBox()
        Dim ips = Net.Dns.GetHostEntry(Net.Dns.GetHostName).AddressList.Where(Function(a) a.AddressFamily = Net.Sockets.AddressFamily.InterNetwork)
        ' The expected text is a count line, then one line per IPv4 address of this machine.
        Assert.Equal("Interface count:" & ips.Count & vbNewLine & String.Concat(ips.Select(Function(a) a.ToString & vbNewLine)), text)
    End Sub

    <Fact>
    Public Sub RepliesAreReadLineByLine()
        MainWindow()
        ' feed clears the parse state, passes the bytes in as if they had been received, and
        ' returns what was parsed.
        Dim feed = Function(reply As String) OnUi(Function()
                                                     ClearMyComData()
                                                     ProcessNewData(Text.Encoding.ASCII.GetBytes(reply))
                                                     Return NewComms
                                                 End Function)
        Dim ok = feed("D45" & vbCrLf & "OK" & vbCrLf)
        ' The parsed lines are numbered from 1.
        Assert.Equal({"D45", "OK"}, {Lines(1), Lines(2)})
        ' "NOT OK" gives NothingYet, so OK is only recognised on a line of its own. A line with
        ' "error" gives GotError, and only a complete <RPR>…</RPR> gives GotEndRPR.
        Assert.Equal({RadioResponses.GotOK, RadioResponses.NothingYet, RadioResponses.GotError, RadioResponses.GotTIMEOUT, RadioResponses.GotEndRPR},
                     {ok.Response, feed("NOT OK" & vbCr).Response, feed("ATZZ error" & vbCr).Response, feed("TIMEOUT" & vbCr).Response,
                      feed("<RPR>" & vbCr & "FROM=12" & vbCr & "-87</RPR>" & vbCr).Response})
        ' The password prompt is recognised even with no line end after it.
        Assert.True(feed("RV-M7" & vbCrLf & "OK" & vbCrLf & "Password:").GotPASSprompt)
    End Sub

    ''' <summary>Waits for the password form, types the password and presses OK.</summary>
    Private Sub AnswerPassword(pw As String)
        WaitFor(Function() WindowsApplication1.My.MyProject.Forms.PassWordForm.Visible, 15)
        OnUi(Sub()
                 Dim f = WindowsApplication1.My.MyProject.Forms.PassWordForm
                 f.PasswordText.Text = pw
                 f.OKButton.PerformClick()
             End Sub)
    End Sub

    ''' <summary>Brings the stand-in on-line in command mode and opens the Interaction tab.</summary>
    Private Function ConnectOnInteractionTab() As RadioStub.Radio
        ' Assigning to the function name sets its return value; the tab is then selected with the
        ' radio still connected.
        ConnectOnInteractionTab = ConnectToRadio()
        OnUi(Sub() MainWindow().Interaction.SelectedTab = MainWindow().InteractionTab)
    End Function

    ''' <summary>Clicks Connect / Disconnect and waits for the radio status, on-line or off.</summary>
    Private Sub ClickOnLineButton(status As String)
        Dim m = MainWindow()
        OnUi(Sub() m.OnLineButton.PerformClick())
        ' Connected must agree with the status: true for any status except "Radio: Off-Line".
        WaitFor(Function() m.RadioStatus.Text = status And m.MyCommPipe.Connected = (status <> "Radio: Off-Line"))
    End Sub

    ''' <summary>True when nothing holds the address and port (a bind only; nothing is sent).</summary>
    Private Function CanBind(ip As Net.IPAddress, port As Integer) As Boolean
        Dim l As New Net.Sockets.TcpListener(ip, port)
        Try
            ' Start binds the port, and a port still in use raises SocketException, which gives
            ' False.
            l.Start()
            l.Stop()
            Return True
        Catch ex As Net.Sockets.SocketException
            Return False
        End Try
    End Function

    ''' <summary>Raises a control's event through its protected On... method, as a user action would.</summary>
    Friend Shared Sub Raise(c As Control, method As String, e As EventArgs)
        ' GetMethod on Control finds the protected On... method, and Invoke on c runs any override
        ' of it in the control's own class.
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    ''' <summary>Waits for the program's message box, closes it and returns its text.</summary>
    Friend Shared Function CloseMessageBox() As String
        Dim box = OpenWindow("MessageBoxForm")
        Return OnUi(Function()
                        ' The text is read from the box's private msgbox_text field before the box
                        ' is closed.
                        Dim t = box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                        box.Close()
                        Return t
                    End Function)
    End Function

    <Fact>
    Public Sub ComPortChoiceAfterTcpServerHidesTheServerAddress()
        Dim m = MainWindow()
        ' TCPServerIP is a non-public property of Manager, so reflection fetches it as a ComboBox
        ' to read its visibility.
        Dim serverIp = Function() CType(GetType(Manager).GetProperty("TCPServerIP", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m), ComboBox).Visible
        OnUi(Sub()
                 m.ComPortList.Items.Add("COM7")
                 m.ComPortList.SelectedItem = TCPSERVER_TXT
             End Sub)
        Assert.True(OnUi(serverIp))
        OnUi(Sub() m.ComPortList.SelectedItem = "COM7")
        ' Choosing COM7 hides the server address and shows the baud box.
        Assert.Equal({False, True}, OnUi(Function() {serverIp(), m.COMBaudBox.Visible}))
        OnUi(Sub() m.ComPortList.Items.Remove("COM7"))
    End Sub

    <Fact>
    Public Sub PipeSaysWhetherItConnectedAndSentTheRawByte()
        Dim r = StartRadio()
        Dim p = OnUi(Function() New CommunicationPipe With {.MyCommMethod = CommunicationPipe.CommunicationMethod.TCPclient})
        ' Before the client exists, and for a char that is no byte, nothing is sent.
        Assert.Equal({False, False}, OnUi(Function() {p.Write("x"), p.Write(ChrW(&H100))}))
        ' A first call with no address ends the client's worker; the next call starts it again.
        OnUi(Sub() HostIPaddress = "")
        OnUi(Sub() p.ConnectPipe())
        ' With an empty address, ConnectPipe ends the client's worker thread, and the test waits
        ' for that thread to stop.
        WaitFor(Function() Not p.MyTelnetClient.WorkerThread.IsAlive)
        OnUi(Sub() HostIPaddress = "127.0.0.1")
        Assert.True(OnUi(Function() p.ConnectPipe()))
        WaitFor(Function() p.Connected)
        Assert.True(OnUi(Function() p.WriteByte(200)))
        WaitFor(Function() r.Received.Count > 0)
        ' The pause lets any stray bytes arrive, so the equality shows that only the one raw byte
        ' 200 was sent.
        Threading.Thread.Sleep(200)
        Assert.Equal({CByte(200)}, r.Received)
        OnUi(Sub() p.Shutdown())
        r.Close()
    End Sub

    <Fact>
    Public Sub RadioHangingUpTakesTheClientOffLine()
        Dim m = MainWindow()
        Dim r = StartRadio()
        ClickOnLineButton("Radio: Operational, not command mode.")
        r.Close()
        WaitFor(Function() m.RadioStatus.Text = "Radio: Off-Line" And Not m.MyCommPipe.Connected)
    End Sub
End Class
