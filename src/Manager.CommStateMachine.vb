' Drives the link to a radio over a serial port, a TCP client or a TCP server as a polled state
' machine, and handles the form's tree, combo and menu events. Each call of RunCommStateMachine
' runs the branch for the current ComState, then sets the shared controls from
' ConnectedInCommandMode and the line signals, then reads waiting bytes and passes them to
' ProcessNewData. Connecting goes through StartConnection and CheckForCTS, sends "+++", waits for
' OK, handles an optional password prompt, and reaches DoSearchCMCommandModeFound. That state acts
' as the hub: it sends the head of CommandQueue, hands off to a wait state for OK, error or
' timeout, and gets control back. ComTimer is reset on entry to many states and compared with
' their wait limits, and NewComms holds the command last sent and the response the wait states
' test. The handlers below mostly tick the Update check boxes that mark pending edits, which also
' enable ClearUpdates.
Option Explicit On

Imports System
Imports System.IO.Ports
Imports System.Diagnostics
Imports System.Data.OleDb
Imports System.Collections
Imports System.String
Imports System.Linq
Imports System.Net.Sockets
Imports System.Net.NetworkInformation
Imports System.Net.Sockets.Socket
Imports WindowsApplication1.cMySql.cMySql

Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs one step per call. A branch only sets ComState for the next call and never falls
    ''' through to it, so every transition shows up one tick later. States also set
    ''' StateMachineTimer.Interval, so the polling rate follows the state.
    ''' </summary>
    Sub RunCommStateMachine()

        Select Case ComState
            ' Idle state while there is no radio. It is re-run on every tick until the user starts
            ' a connection, so all of its resets are repeated each time.
            Case ConnectionMachinestates.NoRadioOffline
                Cursor = System.Windows.Forms.Cursors.Default
                FactoryReadIn = False
                TerminalWindow.BackColor = System.Drawing.Color.Gainsboro
                If MyTerminal IsNot Nothing Then
                    MyTerminal.ConnectedLook(False)
                End If
                AdvancedLabel.Text = "Radio must be On-Line to execute the functions."
                DiscoverButton.Text = "Discover Radio"
                DiscoverButton.Enabled = True
                RadioStatus.Text = "Radio: Off-Line"
                VersionBox.Text = ""
                VersionBox.BackColor = Color.White
                VersionBox.Enabled = False

                ' A COM port and a TCP server wait for the other end, so the button reads Listen;
                ' a TCP client dials out, so it reads Connect.
                Select Case MyCommPipe.MyCommMethod
                    Case CommunicationPipe.CommunicationMethod.COMport
                        OnLineButton.Text = "Listen"
                        StatusTextTop.Text = ComPortList.Text & " is closed."
                    Case CommunicationPipe.CommunicationMethod.TCPclient
                        OnLineButton.Text = "Connect"
                        StatusTextTop.Text = "TCP socket not connected."
                    Case CommunicationPipe.CommunicationMethod.TCPserver
                        OnLineButton.Text = "Listen"
                        StatusTextTop.Text = "TCP server is closed."
                End Select
                ComTimer = 0.0
                ConnectedInCommandMode = False
                ' Offline polling is slow at 200 ms; the online states use 3 to 50 ms.
                StateMachineTimer.Interval = 200

                ' Closing waits until what was written (such as EXIT) has gone out, and is skipped
                ' if already closed, so re-entering this state each tick does no harm.
                If MyCommPipe.Connected And MyCommPipe.OutputCount = 0 Then
                    MyCommPipe.Close()
                End If

                ' The retry counters are cleared here so that the next discovery starts with a
                ' full set of tries.
                CommandModeTries = 0
                DataBitTries = 0
                CurrentOperation = CurrentOperations.None
                RetrieveGroup.Enabled = False
                BandScopeButton.Enabled = False
                ErrorLog = ""

            ' Host address and port are copied into the pipe before ConnectPipe, so a TCP client
            ' uses the current values. The state moves on without waiting, and CheckForCTS polls
            ' for the result.
            Case ConnectionMachinestates.StartConnection
                ClearMyComData()
                MyCommPipe.HostIP = HostIPaddress
                MyCommPipe.HostPort = HostPortNumber
                MyCommPipe.ConnectPipe()
                ComState = ConnectionMachinestates.CheckForCTS

            ' Waits for the pipe to report Connected. A Connecting operation goes on to
            ' command-mode discovery; anything else stays in plain online mode.
            Case ConnectionMachinestates.CheckForCTS
                If MyCommPipe.Connected Then
                    If CurrentOperation = CurrentOperations.Connecting Then
                        ComState = ConnectionMachinestates.BeginSearchCommandMode
                    Else
                        ComState = ConnectionMachinestates.OnlineNot_CM
                    End If
                End If
                ' A COM port or TCP client that has been open longer than 5 seconds counts as a
                ' failed attempt. A TCP server has no limit and keeps listening until it is
                ' stopped with the button.
                Select Case MyCommPipe.MyCommMethod
                    Case CommunicationPipe.CommunicationMethod.COMport
                        If MyCommPipe.TimeSinceOpen > 5.0 Then
                            ComState = ConnectionMachinestates.NoRadioOffline
                            MyCommPipe.Close()
                        End If
                    Case CommunicationPipe.CommunicationMethod.TCPclient
                        StatusTextTop.Text = "TCP client calling " & MyCommPipe.InterfaceText
                        If MyCommPipe.TimeSinceOpen > 5.0 Then
                            ComState = ConnectionMachinestates.NoRadioOffline
                            MyCommPipe.Close()
                        End If
                    Case CommunicationPipe.CommunicationMethod.TCPserver
                        OnLineButton.Text = STOP_SERVER
                        StatusTextTop.Text = "Server listening on " & MyCommPipe.HostPort.ToString
                End Select

            ' Plain online mode, not command mode. Queued text is written out with no wait for a
            ' reply, and the state drops to offline if the pipe closes or a Disconnecting
            ' operation is set.
            Case ConnectionMachinestates.OnlineNot_CM
                RadioStatus.Text = "Radio: Operational, not command mode."
                DiscoverButton.Text = "Discover Radio"
                ClearMyComData()
                ConnectedInCommandMode = False
                StateMachineTimer.Interval = 25
                TerminalWindow.BackColor = Color.Khaki
                If MyTerminal IsNot Nothing Then
                    MyTerminal.ConnectedLook(True)
                End If

                OnLineButton.Text = "Disconnect"
                StatusTextTop.Text = "Connected to radio. " & MyCommPipe.InterfaceText

                If MyCommPipe.Connected = False Then
                    ComState = ConnectionMachinestates.NoRadioOffline
                End If

                If CurrentOperation = CurrentOperations.Disconnecting Then
                    ComState = ConnectionMachinestates.NoRadioOffline
                End If

                ' Entry 1 is the head of the queue. RemovedFromQueue runs straight after the
                ' write, so the next tick sees the following entry. A command with an empty
                ' parameter, such as ("ATVR", ""), goes out as "ATVR " followed by a carriage
                ' return.
                If CommandQueue(1).EntryInQueue Then
                    ClearMyComData()
                    MyCommPipe.Write(CommandQueue(1).CommandToSend & " " & CommandQueue(1).ParameterToSend & vbCr)
                    RemovedFromQueue()
                End If


            ' Sends the "+++" escape to ask the radio for command mode. A write exception is
            ' swallowed, so a failed write simply ends in the OK timeout below.
            Case ConnectionMachinestates.BeginSearchCommandMode
                ClearMyComData()
                NoFactorySettings()
                StateMachineTimer.Interval = 50
                StatusTextTop.Text = "Searching for Radio on " & MyCommPipe.InterfaceText

                If MyCommPipe.Connected Then
                    ' lets try a command to the radio to put it in command mode
                    Try
                        MyCommPipe.Write("+++")
                    Catch ex As Exception
                    End Try
                    NewComms.CommandSent = "+++"
                    ComState = ConnectionMachinestates.BeginSearchCMSearchCommandModeNoK
                    ComTimer = 0.0
                Else
                    ComState = ConnectionMachinestates.NoRadioOffline
                End If

            ' Waits for the OK that answers "+++". For a COM port the ElseIf is still reached when
            ' the PPP_WAIT test fails, so the attempt fails once either limit is passed.
            Case ConnectionMachinestates.BeginSearchCMSearchCommandModeNoK

                If MyCommPipe.MyCommMethod = CommunicationPipe.CommunicationMethod.COMport And ComTimer > PPP_WAIT Then
                    ComState = ConnectionMachinestates.SearchCMGotPASSofTIMEOUTatCM
                ElseIf ComTimer > PPPTCP_WAIT Then
                    ComState = ConnectionMachinestates.SearchCMGotPASSofTIMEOUTatCM
                End If

                ' The OK test comes after the timeout tests, so an OK arriving on the same tick as
                ' a timeout still wins. If ProcessRadioResponses throws, the state is left as is
                ' and the check repeats on the next tick.
                If NewComms.Response = RadioResponses.GotOK Then
                    Try
                        ProcessRadioResponses()
                        ComState = ConnectionMachinestates.SearchCMSearchCommandModeNoOK
                        ComTimer = 0.0
                    Catch ex As Exception
                    End Try
                End If

            ' Waits for a password prompt. If none arrives within PASS_WAIT, the state moves to
            ' GotPASSofTIMEOUT, the same state a sent password leads to, and waits there for OK.
            Case ConnectionMachinestates.SearchCMSearchCommandModeNoOK
                If ComTimer > PASS_WAIT Then
                    ComState = ConnectionMachinestates.GotPASSofTIMEOUT
                End If

                ' A prompt moves the state to BeginPWsub and opens PassWordForm. The form is
                ' closed before Show, so it always opens again from its start.
                If NewComms.GotPASSprompt Then
                    Try
                        ClearMyComData()
                        ComState = ConnectionMachinestates.BeginPWsub
                        ComTimer = 0.0
                        StatusTextTop.Text = "Get Password from User."
                        DiscoverButton.Text = "Disconnect"
                        If PassWordForm.Visible Then
                            PassWordForm.Close()
                        End If
                        PassWordForm.Close()
                        PassWordForm.Show()
                    Catch ex As Exception
                    End Try
                End If

            ' A hidden PassWordForm is taken to mean the user has finished. ThePassWord is then
            ' sent with a carriage return. The state is entered on the tick after Show, so the
            ' form is visible at first.
            Case ConnectionMachinestates.BeginPWsub
                If PassWordForm.Visible = False Then
                    MyCommPipe.Write(ThePassWord & vbCr)
                    ComState = ConnectionMachinestates.GetATOKreplyFromCom
                    ComTimer = 0.0
                    StatusTextTop.Text = "Sending Password."
                    DiscoverButton.Text = "Disconnect"
                End If

                ' If the user takes longer than MAX_PASS_WAIT, the form is closed and the attempt
                ' counts as a failure, which leads to a retry or to giving up.
                If ComTimer > MAX_PASS_WAIT Then
                    ComState = ConnectionMachinestates.SearchCMGotPASSofTIMEOUTatCM
                    PassWordForm.Close()
                End If

            ' Waits for OK after the password. ComTimer is not reset on the move to
            ' GotPASSofTIMEOUT, and Response still reads GotOK there. The OK test in that state
            ' comes after its timeout test, so it completes on the next tick.
            Case ConnectionMachinestates.GetATOKreplyFromCom

                If ComTimer > ENTERED_PASS_WAIT Then
                    ComState = ConnectionMachinestates.SearchCMGotPASSofTIMEOUTatCM
                End If

                If NewComms.Response = RadioResponses.GotOK Then
                    ComState = ConnectionMachinestates.GotPASSofTIMEOUT
                End If

            ' On OK, ATSL and ATVR are queued as the first commands, and the hub state sends them
            ' one by one.
            Case ConnectionMachinestates.GotPASSofTIMEOUT
                If ComTimer > PASS_WAIT Then
                    ComState = ConnectionMachinestates.SearchCMGotPASSofTIMEOUTatCM
                End If

                If NewComms.Response = RadioResponses.GotOK Then ' See if we got the "OK" from the radio
                    Try
                        ProcessRadioResponses()
                        ClearMyComData()
                        PutInCommandQueue("ATSL", "")
                        PutInCommandQueue("ATVR", "")
                        ComState = ConnectionMachinestates.DoSearchCMCommandModeFound
                        ComTimer = 0.0
                        StatusTextTop.Text = "Radio is On-Line."
                        DiscoverButton.Text = "Disconnect"
                    Catch ex As Exception
                    End Try
                End If

            ' Every failed try ends here. The pipe is closed first, and each retry opens it again
            ' through StartConnection, so it starts from a fresh connection.
            Case ConnectionMachinestates.SearchCMGotPASSofTIMEOUTatCM
                MyCommPipe.Close()
                CommandModeTries += 1

                ' Plain retries go back through StartConnection until MaxComPortTries is reached.
                ' With AutoDetect on a COM port, every failure moves to the next baud rate and
                ' sets CommandModeTries back to 0. The baud search therefore ends only through the
                ' data-bit count.
                If CommandModeTries < MaxComPortTries Then
                    Cursor = Cursors.WaitCursor
                    ComState = ConnectionMachinestates.StartConnection
                    If AutoDetect.Checked And MyCommPipe.MyCommMethod = CommunicationPipe.CommunicationMethod.COMport Then
                        BaudTries += 1
                        CommandModeTries = 0
                        ' BaudTries is incremented before the Select, so a search starting from 0
                        ' tries 4800, then 38400, 1200 and 19200. It then wraps to 9600 and flips
                        ' COMbits between 7 and 8.
                        Select Case BaudTries
                            Case 0
                                PositionCombo(COMBaudBox, "9600")
                            Case 1
                                PositionCombo(COMBaudBox, "4800")
                            Case 2
                                PositionCombo(COMBaudBox, "38400")
                            Case 3
                                PositionCombo(COMBaudBox, "1200")
                            Case 4
                                PositionCombo(COMBaudBox, "19200")
                            Case Is > 4
                                BaudTries = 0
                                PositionCombo(COMBaudBox, "9600")
                                DataBitTries += 1
                                If COMbits.Value = 7 Then
                                    COMbits.Value = 8
                                Else
                                    COMbits.Value = 7
                                End If
                                ' DataBitTries rises by one on each wrap, so the search gives up
                                ' on the third wrap with "Could not find a radio."
                                If DataBitTries > 2 Then
                                    StatusTextTop.Text = "Could not find a radio."
                                    ComState = ConnectionMachinestates.NoRadioOffline
                                End If
                        End Select
                        ' The pipe is closed and reopened straight after the settings change,
                        ' ahead of the StartConnection step on the next tick.
                        MyCommPipe.Close()
                        MyCommPipe.ConnectPipe()
                    End If
                Else
                    ' Out of plain retries: the cursor is restored and the machine returns to
                    ' offline.
                    Cursor = Cursors.Default
                    StatusTextTop.Text = "Could not find a radio."
                    ComState = ConnectionMachinestates.NoRadioOffline
                End If

            ' Command-mode hub. On each tick it either sends the next queued command or, when the
            ' queue is empty, finishes the current operation. Every wait state returns here.
            Case ConnectionMachinestates.DoSearchCMCommandModeFound

                Cursor = Cursors.Default
                OnLineButton.Text = "Disconnect"
                RadioStatus.Text = "Radio: Connected and Online"
                DiscoverButton.Text = "Disconnect"
                RetrieveGroup.Enabled = True ' If we are in command mode, then enable the Active Buttons
                ConnectedInCommandMode = True
                TerminalWindow.BackColor = Color.Khaki
                If MyTerminal IsNot Nothing Then
                    MyTerminal.ConnectedLook(True)
                End If

                'Test of "Fast" Polling to look at the input buffer
                If Spectrum.Visible Then
                    StateMachineTimer.Interval = 3
                Else
                    StateMachineTimer.Interval = 20
                End If

                BandScopeButton.Enabled = True

                ' Before the write, received data is cleared; after it, Response is set to
                ' NothingYet. The wait state therefore never sees the reply to the previous
                ' command. CommandSent and ParameterSent are kept for the error log and for the
                ' ATSV check later on.
                If CommandQueue(1).EntryInQueue Then
                    AdvancedLabel.Text = "Busy."
                    ClearMyComData()
                    MyCommPipe.Write(CommandQueue(1).CommandToSend & " " & CommandQueue(1).ParameterToSend & vbCr)
                    NewComms.CommandSent = CommandQueue(1).CommandToSend
                    NewComms.ParameterSent = CommandQueue(1).ParameterToSend
                    NewComms.AbortOnErr = False 'THIS IS THE SWITCH THAT CONTROL THE ABORT FUNCTION.
                    NewComms.Response = RadioResponses.NothingYet
                    StatusTextTop.Text = "Please Wait..."
                    ' EXIT goes straight to offline, where the pipe is closed. PING is tested
                    ' after the EXIT/else choice, so it overrides RadioCommandQueue1_2 and uses
                    ' its own wait state.
                    If CommandQueue(1).CommandToSend = "EXIT" Then
                        ComState = ConnectionMachinestates.NoRadioOffline
                        StatusTextTop.Text = "Exiting command mode."
                    Else
                        ComState = ConnectionMachinestates.RadioCommandQueue1_2
                    End If
                    If CommandQueue(1).CommandToSend = "PING" Then
                        ComState = ConnectionMachinestates.RadioCommandQueue1_PING
                        StatusTextTop.Text = "Sent Ping."
                    End If
                    RemovedFromQueue()
                    ComTimer = 0.0
                    StateMachineTimer.Interval = 10
                    QueueProgressBar.Enabled = True
                    ' The bar shows the number in QueueSize. Its maximum grows to fit, so setting
                    ' Value cannot go beyond it. For example, with Maximum 5 and QueueSize 40,
                    ' Maximum becomes 40 and Value 40. The maximum is set back to 5 when the
                    ' operation ends.
                    If Val(QueueSize.Text) > QueueProgressBar.Maximum Then
                        QueueProgressBar.Maximum = CInt(Val(QueueSize.Text))
                    End If
                    QueueProgressBar.Value = CInt(Val(QueueSize.Text))
                Else

                    AdvancedLabel.Text = "Ready."
                    ClearMyComData()
                    ' Keep-alive: while idle, an ATVR is queued once ComTimer passes half of
                    ' CommandModeTimeout. ComTimer is reset after each send and each OK, so the
                    ' countdown restarts after any exchange.
                    If ComTimer > CommandModeTimeout / 2 Then
                        PutInCommandQueue("ATVR", "")
                    End If

                    ' With the queue empty, the current operation is finished: its result is
                    ' reported, the progress bar is reset, and the operation is set back to None.
                    ' The exception is Disconnecting, which NoRadioOffline clears.
                    Select Case CurrentOperation
                        Case CurrentOperations.Reading
                            CurrentOperation = CurrentOperations.None
                            QueueProgressBar.Value = 0
                            QueueProgressBar.Enabled = False
                            If Successful Then
                                StatusTextTop.Text = "Radio Read was successful."
                            Else
                                ' An unsuccessful read with more than 10 commands counts as a
                                ' partial read. For example, 30 commands with 2 errors show "Radio
                                ' Read complete. With 2 errors.", while 5 commands show "Radio
                                ' Read failed."
                                If CommandCount > 10 Then
                                    StatusTextTop.Text = "Radio Read complete. With " & CommandErrorCount.ToString & " errors."
                                Else
                                    StatusTextTop.Text = "Radio Read failed."
                                End If
                            End If
                            QueueProgressBar.Maximum = 5
                            BuildFeatureTabs(CurrentRadio)
                            ClearUpdateChecks()
                        Case CurrentOperations.Writing
                            CurrentOperation = CurrentOperations.None
                            QueueProgressBar.Value = 0
                            QueueProgressBar.Enabled = False
                            If Successful Then
                                StatusTextTop.Text = "Radio write was successful."
                            Else
                                StatusTextTop.Text = "Radio write failed."
                            End If
                            QueueProgressBar.Maximum = 5
                            ClearUpdateChecks()
                        ' Once the write completes, this operation ends the session through
                        ' DisconnectAttempt.
                        Case CurrentOperations.Writing_then_Resetting
                            ComState = ConnectionMachinestates.DisconnectAttempt
                            CurrentOperation = CurrentOperations.None
                            QueueProgressBar.Value = 0
                            QueueProgressBar.Enabled = False
                            QueueProgressBar.Maximum = 5
                            If Successful Then
                                StatusTextTop.Text = "Radio write was successful."
                            Else
                                StatusTextTop.Text = "Radio write failed."
                            End If
                            ClearUpdateChecks()
                        Case CurrentOperations.Disconnecting
                            ComState = ConnectionMachinestates.NoRadioOffline
                            QueueProgressBar.Value = 0
                            QueueProgressBar.Enabled = False
                            QueueProgressBar.Maximum = 5
                        Case CurrentOperations.Connecting
                            CurrentOperation = CurrentOperations.None
                            StatusTextTop.Text = "Ready."
                            ClearUpdateChecks()
                    End Select
                End If

                ' Tested last, so an open firmware-update window overrides any state chosen above,
                ' including a pending send.
                If MyFirmwareUpdate.Visible Then
                    ComState = ConnectionMachinestates.DoFW_Updates_AtCommandMode
                End If

            ' Waits for the reply to a queued command. The tests run in order and a later match
            ' overrides an earlier one. An error reply on the same tick that COMMAND_WAIT passes
            ' goes to GotERR, and losing command mode overrides everything.
            Case ConnectionMachinestates.RadioCommandQueue1_2

                If ComTimer > COMMAND_WAIT Then
                    ComState = ConnectionMachinestates.COM_ERROR
                End If

                If NewComms.Response = RadioResponses.GotOK Then
                    ComState = ConnectionMachinestates.RadioCommandQueue1_GetOK
                End If

                If NewComms.Response = RadioResponses.GotEndRPR Then
                    ComState = ConnectionMachinestates.RadioCommandQueue1_GetOK
                End If

                If NewComms.Response = RadioResponses.GotError Then
                    ComState = ConnectionMachinestates.RadioCommandQueue1_GotERR
                End If

                If Not ConnectedInCommandMode Then
                    ComState = ConnectionMachinestates.DisconnectAttempt
                End If

            ' Same as the wait above, with the COMMAND_WAIT_PING limit. A TIMEOUT reply from the
            ' radio still completes the ping; it sets PingTimeOut and reports that no response
            ' came back.
            Case ConnectionMachinestates.RadioCommandQueue1_PING

                If ComTimer > COMMAND_WAIT_PING Then
                    ComState = ConnectionMachinestates.COM_ERROR
                    If PingResult.Visible Then
                        PingResult.Text = "Can't Send"
                    End If
                End If

                If NewComms.Response = RadioResponses.GotTIMEOUT Then
                    PingTimeOut = True
                    ComState = ConnectionMachinestates.RadioCommandQueue1_GetOK
                    If PingResult.Visible Then
                        PingResult.Text = "Timed Out. No Response."
                    End If
                End If
                If NewComms.Response = RadioResponses.GotEndRPR Then ' this is in case there is a response (which we don't really care about)
                    ComState = ConnectionMachinestates.RadioCommandQueue1_GetOK
                End If

                If NewComms.Response = RadioResponses.GotOK Then
                    ComState = ConnectionMachinestates.RadioCommandQueue1_GetOK
                End If

                If NewComms.Response = RadioResponses.GotError Then
                    ComState = ConnectionMachinestates.RadioCommandQueue1_GotERR
                End If

                If Not ConnectedInCommandMode Then
                    ComState = ConnectionMachinestates.DisconnectAttempt
                End If

            ' A false result from ProcessRadioErrors marks the whole operation as unsuccessful.
            ' Every error is counted and logged either way, and control goes back to the hub.
            Case ConnectionMachinestates.RadioCommandQueue1_GotERR

                If Not ProcessRadioErrors() Then
                    Successful = False
                End If
                CommandErrorCount += 1
                ErrorLog = ErrorLog & vbCr & "Invalid Command: " & NewComms.CommandSent & vbCr & "Reply: " & NewComms.Response

                ComState = ConnectionMachinestates.DoSearchCMCommandModeFound
                ' After ATSV, every outcome (error, timeout or OK) ends the session through
                ' DisconnectAttempt. The same happens once command mode is lost.
                If Not (ConnectedInCommandMode) Or (NewComms.CommandSent = "ATSV") Then
                    ComState = ConnectionMachinestates.DisconnectAttempt
                End If

            ' No reply within the wait limit: the operation is marked failed and logged, and the
            ' machine goes back to the hub to send the next command.
            Case ConnectionMachinestates.COM_ERROR
                Successful = False
                RadioStatus.Text = "Radio: ?"
                StatusTextTop.Text = "Error. No response to:" & NewComms.CommandSent
                ErrorLog = ErrorLog & vbCr & "No Response to command: " & NewComms.CommandSent & vbCr & "Reply: " & NewComms.Response

                ComState = ConnectionMachinestates.DoSearchCMCommandModeFound
                If Not (ConnectedInCommandMode) Or (NewComms.CommandSent = "ATSV") Then
                    ComState = ConnectionMachinestates.DisconnectAttempt
                End If

            ' The reply is parsed before ClearMyComData empties the received data. ComTimer is
            ' reset so the keep-alive countdown starts again.
            Case ConnectionMachinestates.RadioCommandQueue1_GetOK
                ProcessRadioResponses()
                ComState = ConnectionMachinestates.DoSearchCMCommandModeFound
                ComTimer = 0.0
                If (ConnectedInCommandMode = False) Or (NewComms.CommandSent = "ATSV") Then
                    ComState = ConnectionMachinestates.DisconnectAttempt
                End If

                ClearMyComData()

            ' Holds the machine while the firmware-update window is open, and disconnects once it
            ' closes.
            Case ConnectionMachinestates.DoFW_Updates_AtCommandMode
                RadioStatus.Text = "Updating Firmware."
                StatusTextTop.Text = ""

                If MyFirmwareUpdate.Visible = False Then
                    ComState = ConnectionMachinestates.DisconnectAttempt
                End If

            ' Close is called only on a connected pipe. BuildFeatureTabs then rebuilds the tabs
            ' from CurrentRadio for the offline view.
            Case ConnectionMachinestates.DisconnectAttempt
                ClearMyComData()
                NoFactorySettings()
                ComState = ConnectionMachinestates.NoRadioOffline
                ComTimer = 0.0
                ConnectedInCommandMode = False
                StatusTextTop.Text = "Ready..."

                If MyCommPipe.Connected Then
                    MyCommPipe.Close()
                End If
                BuildFeatureTabs(CurrentRadio)

        End Select

        ' Runs after every state step. The controls that need command mode follow
        ' ConnectedInCommandMode, and OnLineButton stays enabled so a connection can always be
        ' started or stopped.
        PingGroupBox.Enabled = ConnectedInCommandMode ' turn on the ping groupbox if we are connected to a radio
        ReadButton.Enabled = ConnectedInCommandMode
        StoreAllBut.Enabled = ConnectedInCommandMode
        OnLineButton.Enabled = True
        Select Case MyCommPipe.MyCommMethod
            Case CommunicationPipe.CommunicationMethod.TCPclient, CommunicationPipe.CommunicationMethod.TCPserver
                If ConnectedInCommandMode = False Then

                    BandBox.Visible = False
                    BandBox.Text = ""
                    BandLabel.Visible = False
                    VersionBox.Enabled = False
                Else
                    VersionBox.Enabled = True
                    SerialBox.Enabled = True
                End If
            Case CommunicationPipe.CommunicationMethod.COMport

                ' Only the COM path clears and disables SerialBox when out of command mode; the
                ' TCP path leaves it as it was.
                If ConnectedInCommandMode = False Then
                    SerialBox.Text = ""
                    SerialBox.Enabled = False
                    BandBox.Visible = False
                    BandBox.Text = ""
                    BandLabel.Visible = False
                    VersionBox.Enabled = False
                Else
                    VersionBox.Enabled = True
                    SerialBox.Enabled = True
                End If
                ' CdHolding feeds both CDindicator and CarrierDetect. While the pipe is closed,
                ' the indicators are disabled and the button shows Connect.
                If MyCommPipe.Connected Then
                    DSRindicator.Checked = MyCommPipe.DsrHolding
                    CDindicator.Checked = MyCommPipe.CdHolding
                    CTSindicator.Checked = MyCommPipe.CTSHolding
                    CarrierDetect.Checked = MyCommPipe.CdHolding
                Else
                    ClearMyComData()
                    OnLineButton.Text = "Connect"
                End If

                DSRindicator.Enabled = MyCommPipe.Connected
                CDindicator.Enabled = MyCommPipe.Connected
                CTSindicator.Enabled = MyCommPipe.Connected
                CarrierDetect.Enabled = MyCommPipe.Connected

        End Select

        '*** Serial Communications Section: Process Incoming Data
        Dim numbytes As Integer = 0
        Dim buffer() As Byte

        ' Incoming bytes are read after the state step, so a reply that arrives now is seen by the
        ' wait states on the next tick. GetComDataStream returns the buffer and fills in numbytes,
        ' and an empty read is skipped.
        If MyCommPipe.Connected Then
            'Process New Data from the communication method being used.
            buffer = MyCommPipe.GetComDataStream(numbytes)
            If numbytes > 0 Then

                ProcessNewData(buffer)
            End If
        End If

        ' The Update boxes flag pending edits. ClearUpdates is enabled only while at least one of
        ' them is ticked.
        ClearUpdates.Enabled = (Update1.Checked) Or (Update2.Checked) Or (Update3.Checked) Or (Update4.Checked) Or
            (Update5.Checked) Or (Update6.Checked) Or (Update7.Checked) Or (Update8.Checked) Or (Update9.Checked) Or (Update10.Checked) Or
            (UpdatePL1.Checked)

    End Sub

    Private Sub MaxPacketLabel_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' The selected Setting's Value is copied into CurrentRadio.LEDmodes and Update4 is ticked. If
    ''' SelectedValue is not a Setting, DirectCast throws, and then Update4 is not ticked.
    ''' </summary>
    Private Sub LEDcombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LEDcombo.SelectedIndexChanged
        Try
            Dim myLED As New Setting
            myLED = DirectCast(LEDcombo.SelectedValue, Setting)
            If myLED IsNot Nothing Then
                CurrentRadio.LEDmodes.Value = myLED.Value
            End If
            Update4.Checked = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Label20_Click(sender As Object, e As EventArgs)

    End Sub


    ''' <summary>
    ''' Only flags group 4 as pending; the chosen item is not read here.
    ''' </summary>
    Private Sub SleepModeListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SleepModeListBox.SelectedIndexChanged
        Try
            Update4.Checked = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Records the selected node's index and its parent's index, which the context-menu handlers
    ''' use. Selecting a top-level node leaves the stored branch index unchanged.
    ''' </summary>
    Private Sub FreqTree_AfterSelect_1(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles FreqTree.AfterSelect
        Try
            Dim MyTree As TreeView = DirectCast(sender, TreeView)
            If MyTree IsNot Nothing Then
                Dim i As Integer = MyTree.SelectedNode.Index
                If i >= 0 Then
                    CurrentChannelNodeClicked = i
                    If MyTree.SelectedNode.Parent IsNot Nothing Then
                        CurrentChannelBranchClicked = MyTree.SelectedNode.Parent.Index

                    End If
                End If

            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub FreqTree_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles FreqTree.KeyDown

    End Sub

    Private Sub FreqTree_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles FreqTree.KeyPress
        Try
            Dim MyTree As TreeView = FreqTree
            If CurrentChannelNodeClicked >= 0 And CurrentChannelBranchClicked < MyTree.Nodes.Count() Then
                If CurrentChannelNodeClicked < MyTree.Nodes(CurrentChannelBranchClicked).Nodes.Count Then

                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Setting both indexes to -1 stops the menu handlers from editing a node after focus leaves
    ''' the tree: each of them needs a node index of 0 or more.
    ''' </summary>
    Private Sub FreqTree_Leave(sender As Object, e As EventArgs) Handles FreqTree.Leave
        CurrentChannelNodeClicked = -1
        CurrentChannelBranchClicked = -1
    End Sub

    ''' <summary>
    ''' Opens the tree's context menu on hover, but only when a node is selected and a menu is
    ''' attached.
    ''' </summary>
    Private Sub FreqTree_MouseHover(sender As Object, e As EventArgs) Handles FreqTree.MouseHover
        'use this event to find out when IN the treeview we can display the contex menustrip
        Try

            Dim MyTree As TreeView = DirectCast(sender, TreeView)
            If MyTree IsNot Nothing AndAlso
            MyTree.SelectedNode IsNot Nothing AndAlso
            MyTree.ContextMenuStrip IsNot Nothing Then
                MyTree.ContextMenuStrip.Visible = True
                MyTree.ContextMenuStrip.Enabled = True
                MyTree.ContextMenuStrip.Show()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the stored node index is 2. The node's text becomes the first letter of the
    ''' clicked item, upper-cased; for example, "narrow" gives "N". Unlike the bandwidth handler, it
    ''' ticks no Update box.
    ''' </summary>
    Private Sub FreqCMS_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        Try
            Dim MyTree As TreeView = FreqTree
            Dim myString As String = e.ClickedItem.Text()
            If CurrentChannelNodeClicked = 2 And myString.Count > 0 Then
                If CurrentChannelBranchClicked < MyTree.Nodes.Count() Then
                    If CurrentChannelNodeClicked < MyTree.Nodes(CurrentChannelBranchClicked).Nodes.Count Then
                        Dim thechar As Char = Strings.Left(myString, 1).ToUpper()
                        MyTree.Nodes(CurrentChannelBranchClicked).Nodes(CurrentChannelNodeClicked).Text = thechar
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Bandwidth_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        Try
            Dim MyTree As TreeView = FreqTree
            Dim myString As String = e.ClickedItem.Text()
            ' Any selected node takes the first letter of the clicked item, upper-cased. As with a
            ' typed frequency, the channel is marked and Update1 ticked, so Store sends it.
            If CurrentChannelNodeClicked >= 0 And myString.Count > 0 Then
                If CurrentChannelBranchClicked < MyTree.Nodes.Count() Then
                    If CurrentChannelNodeClicked < MyTree.Nodes(CurrentChannelBranchClicked).Nodes.Count Then
                        ' For example, clicking "wide" sets the node text to "W". The string from
                        ' Left is turned into a Char, which keeps its one character.
                        Dim thechar As Char = Strings.Left(myString, 1).ToUpper()
                        MyTree.Nodes(CurrentChannelBranchClicked).Nodes(CurrentChannelNodeClicked).Text = thechar
                        ' Node 0 of the same branch is the one checked, whichever node was edited.
                        MyTree.Nodes(CurrentChannelBranchClicked).Nodes(0).Checked = True
                        Update1.Checked = True
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub FreqTree_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles FreqTree.PreviewKeyDown
        Try
            Dim myBranch As Integer, myValue As Integer

            Dim MyTree As TreeView = FreqTree
            If MyTree IsNot Nothing Then
                myValue = MyTree.SelectedNode.Index
                If myValue >= 0 Then
                    If MyTree.SelectedNode.Parent IsNot Nothing Then
                        myBranch = MyTree.SelectedNode.Parent.Index
                    End If
                End If
                If myValue = 2 Then
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MenuBar_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuBar.ItemClicked

    End Sub

    ''' <summary>
    ''' Changes the view mode through ChangeProgramMode.
    ''' </summary>
    Private Sub ExpertMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExpertMenuItem.Click
        ProgramOperation = viewMODES.EXPERT
        ChangeProgramMode()
    End Sub

    Private Sub BasicMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BasicMenuItem.Click
        ProgramOperation = viewMODES.BASIC
        ChangeProgramMode()
        ' Set after ChangeProgramMode, so this label is shown in Basic mode whatever the mode
        ' change did to it.
        BitsOrPortLabel.Visible = True


    End Sub

    ''' <summary>
    ''' Shows the IPv4 addresses from TelnetClient.FindMyIPv4List in a message box: the count first,
    ''' then one address per line. For example, two addresses give "Interface count:2" and two
    ''' lines. Any exception is swallowed, so nothing is shown.
    ''' </summary>
    Private Sub MyIPMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MyIPMenuItem.Click
        'Checks and reports on the inteaface(s) resources
        Try
            Dim msg As String = ""
            Dim arry As ArrayList
            arry = TelnetClient.FindMyIPv4List()
            msg = "Interface count:" & arry.Count.ToString & vbCrLf
            Dim st As String
            For Each Address As String In arry
                st = Address
                msg = msg & st & vbCrLf
            Next
            MsgBox(msg)
        Catch ex As Exception
        End Try

    End Sub

End Class
