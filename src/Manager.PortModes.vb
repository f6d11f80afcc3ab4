' Event handlers for the Manager form. Most of them react to a setting being edited by checking
' the matching UpdateN box. The connection panel switches between a serial COM layout, a TCP
' client layout and a TCP server layout by hiding controls and by moving or reusing others in
' their place. The host port and IP handlers write edits back into the shared HostPortNumber and
' HostIPaddress fields, which the layout routines read again on the next switch. Test-tab buttons
' pass commands to PutInCommandQueue, and most of them first check that MyCommPipe is connected.
Option Explicit On




Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Changing the GPS mode only flags Update10; nothing is sent from here.
    ''' </summary>
    Private Sub GPSmode_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPSmode.SelectedIndexChanged
        Update10.Checked = True
    End Sub
    Private Sub DataMuteCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataMuteCheck.CheckedChanged
        Update6.Checked = True
    End Sub
    ''' <summary>
    ''' Returns True unless the transmit-period check fails. Only model indexes 2 and 5 run that
    ''' check. Example: TXrateUD 2 and FrameTime 3 gives 2 &lt; 3 and 2 &gt; 0, so both controls
    ''' turn salmon, Update6 is cleared and the result is False. A TXrateUD of 0 skips the
    ''' comparison.
    ''' </summary>
    Public Function ValidateSettings() As Boolean
        'verify the frame time is less than the transmission period
        Dim BadValues As Boolean = False
        Try

            ' The model box's current background is kept so that controls highlighted on an
            ' earlier call can be restored to it.
            Dim normalcol As Color = ModelNumBox.BackColor
            Dim highlightCol As Color = Color.LightSalmon
            ValidateSettings = True

            'first decide if we need to check tx time ANDD sleep timeerror
            Select Case ModelNumBox.SelectedIndex
                ' Index 1 matches but does nothing, so BadValues stays False and the frame-time
                ' check is skipped for it.
                Case 1 'RM-3400
                Case 5 ' 3250
                    BadValues = True
                Case 2 'mscl   
                    BadValues = True

            End Select

            If BadValues Then
                'verify that the TX period is not shorter than the tx time .. |FT|TXRATE|
                If TXrateUD.Value < FrameTime.Value And TXrateUD.Value > 0 Then
                    TXrateUD.BackColor = highlightCol
                    FrameTime.BackColor = highlightCol
                    ' Clearing Update6 here means that group stays unflagged while its values
                    ' conflict.
                    Update6.Checked = False
                    ValidateSettings = False
                Else
                    TXrateUD.BackColor = normalcol
                    FrameTime.BackColor = normalcol

                End If
            End If

            ' When both rates are zero the warning is shown and the function leaves early. The
            ' result is still the value set by the check above; the early exit only skips hiding
            ' the warning.
            If TXrateUD.Value = 0 And IdleRate.Value = 0 Then
                NoReportWarning.Visible = True
                Exit Function
            End If
            NoReportWarning.Visible = False

        Catch ex As Exception

        End Try

    End Function
    Private Sub StopBitsUD_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StopBitsUD.ValueChanged

        Update3.Checked = True
    End Sub
    Private Sub TDMAsettings_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TDMAsettings.Enter


    End Sub

    Private Sub WMXToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WMXToolStripMenuItem.Click
        WMX.Show()
    End Sub

    Private Sub Manager_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick

    End Sub

    ''' <summary>
    ''' The terminal keeps fixed margins from the form edges. Example: a 1000 x 800 form gives a 535
    ''' x 365 terminal.
    ''' </summary>
    Private Sub Manager_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Try
            TerminalWindow.Width = Me.Width - 465
            TerminalWindow.Height = Me.Height - 435
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Keeps ManDownEnabled in step with the timer: any value above zero checks it and zero clears
    ''' it. Every change flags UpdatePL1.
    ''' </summary>
    Private Sub ManDownTimer_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ManDownTimer.ValueChanged
        If ManDownTimer.Value > 0 Then
            ManDownEnabled.Checked = True
        Else
            ManDownEnabled.Checked = False
        End If
        UpdatePL1.Checked = True
    End Sub

    ''' <summary>
    ''' Checking the box while the timer is 0 sets a default of 15. That raises
    ''' ManDownTimer_ValueChanged, which sets the box to the state it already has, so the two
    ''' handlers stop after one round. Unchecking it zeroes the timer the same way.
    ''' </summary>
    Private Sub ManDownEnabled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ManDownEnabled.CheckedChanged
        If ManDownEnabled.Checked Then
            If ManDownTimer.Value = 0 Then ManDownTimer.Value = 15
        Else
            If ManDownTimer.Value > 0 Then ManDownTimer.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' A rate of 0 sets the radio's NMEAout value to "0" and disables the sentence list; any other
    ''' rate sets "1". With no CurrentRadio loaded the handler exits before flagging Update5.
    ''' </summary>
    Private Sub NMEArateUD_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NMEArateUD.ValueChanged
        Try
            If CurrentRadio Is Nothing Then Exit Sub
            If CurrentRadio.GPSfeatures IsNot Nothing Then
                If CurrentRadio.GPSfeatures.NMEAout IsNot Nothing Then
                    If NMEArateUD.Value = 0 Then
                        CurrentRadio.GPSfeatures.NMEAout.Value = "0"
                        NMEAListBox.Enabled = False
                    Else
                        CurrentRadio.GPSfeatures.NMEAout.Value = "1"
                        NMEAListBox.Enabled = True
                    End If

                End If
            End If
            Update5.Checked = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The terminal is cleared on every change, but AT$P is queued only when the control has focus
    ''' and the link is in the command-mode-found state. Values set by code while another control
    ''' has focus are therefore not sent.
    ''' </summary>
    Private Sub PowerCalibration_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PowerCalibration.ValueChanged
        TerminalWindow.Text = ""
        If PowerCalibration.Focused And PowerCalibration.Enabled And MyCommPipe.Connected And ConnectedInCommandMode And ComState = ConnectionMachinestates.DoSearchCMCommandModeFound Then
            'put in the queue
            PutInCommandQueue("AT$P", PowerCalibration.Value)

        End If
    End Sub

    Private Sub ShowSerialViewerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SerialViewer.Show()
    End Sub

    Private Sub MenuStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub

    Private Sub ConfigureTCPIPConnectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' The selected entry is compared with the two TCP labels, and anything else is treated as a
    ''' COM port name. The comm method is set first, then the matching layout routine runs, then
    ''' values are copied into MyCommPipe. The COM branch reads COMBaudBox only after COMportMode
    ''' has refilled it.
    ''' </summary>
    Private Sub ComPortList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComPortList.SelectedIndexChanged
        'this could be a serial or TCP connection
        If MyCommPipe Is Nothing Then Exit Sub
        ManagerIOport = ComPortList.SelectedItem
        If ComPortList.SelectedItem = TCPCLIENT_TXT Then
            'rename the text box and combo box 
            MyCommPipe.SetCommMethod(CommunicationPipe.CommunicationMethod.TCPclient)
            TelnetMode()
            MyCommPipe.HostIP = HostIPaddress
            ' TCPportNumBox was just loaded from HostPortNumber by TelnetMode, so the pipe
            ' receives the stored port.
            MyCommPipe.HostPort = TCPportNumBox.Value


        ElseIf ComPortList.SelectedItem = TCPSERVER_TXT Then
            MyCommPipe.SetCommMethod(CommunicationPipe.CommunicationMethod.TCPserver)
            TCPServerMode()
            MyCommPipe.HostPort = TCPportNumBox.Value
        Else
            'set the controls back to match the com port 
            'rename the text box and combo box 

            MyCommPipe.SetCommMethod(CommunicationPipe.CommunicationMethod.COMport)
            COMportMode()

            'code to set the com port 
            MyCommPipe.COMbaud = StringToInt(COMBaudBox.Text)
            MyCommPipe.COMbits = COMbits.Value
            MyCommPipe.COMbaud = StringToInt(COMBaudBox.Text)
            MyCommPipe.COMstop = StopUD.Value
            MyCommPipe.COMport = ComPortList.SelectedItem
            MyCommPipe.COMparity = ParityCombo.Text
        End If
        ' The chosen method's enum name is recorded as text in ManagerCommMode.
        ManagerCommMode = MyCommPipe.MyCommMethod.ToString
    End Sub

    ''' <summary>
    ''' Restores the serial layout. HostPort_valuechanged is detached from COMbits because
    ''' TCPServerMode reuses COMbits as the port box and attaches that handler to it.
    ''' </summary>
    Sub COMportMode()
        COMBaudBox.Visible = True
        If TCPhostIP IsNot Nothing Then TCPhostIP.Visible = False
        If TCPServerIP IsNot Nothing Then TCPServerIP.Visible = False
        RemoveHandler COMbits.ValueChanged, AddressOf HostPort_valuechanged
        ' The baud handler stays detached while the list is cleared and refilled, so the
        ' SelectedIndex change below does not fire it.
        RemoveHandler COMBaudBox.SelectedIndexChanged, AddressOf COMBaudBox_SelectedIndexChanged
        If TCPportNumBox IsNot Nothing Then TCPportNumBox.Visible = False
        COMbits.Visible = True
        ' Setting the 5–8 range clamps any port number still held in COMbits before the saved bit
        ' count is loaded.
        COMbits.Minimum = 5
        COMbits.Maximum = 8
        COMbits.Value = MyCommPipe.COMbits
        BaudOrAddressLabel.Text = "Baud Rate"
        BitsOrPortLabel.Text = "Bits"
        AutoDetect.Visible = True
        DSRindicator.Visible = True
        CTSindicator.Visible = True
        CDindicator.Visible = True

        DSRindicator.Visible = True
        CTSindicator.Visible = True
        CDindicator.Visible = True

        COMBaudBox.Items.Clear()
        COMBaudBox.Items.Add("1200")
        COMBaudBox.Items.Add("2400")
        COMBaudBox.Items.Add("4800")
        COMBaudBox.Items.Add("9600")
        COMBaudBox.Items.Add("19200")
        COMBaudBox.Items.Add("38400")
        COMBaudBox.Items.Add("57600")
        COMBaudBox.Items.Add("115200")
        ' Index 0 is selected before the handler is re-attached; the saved baud is positioned at
        ' the end of this routine.
        COMBaudBox.SelectedIndex = 0
        AddHandler COMBaudBox.SelectedIndexChanged, AddressOf COMBaudBox_SelectedIndexChanged

        ParityCombo.Items.Clear()
        ParityCombo.Items.Add("N")
        ParityCombo.Items.Add("O")
        ParityCombo.Items.Add("E")
        ParityCombo.Items.Add("S")
        ParityCombo.SelectedIndex = 0
        ParityCombo.Visible = True

        StopUD.Minimum = 1
        StopUD.Maximum = 2
        StopUD.Visible = True

        'set the paritybits and stopbits
        If MyCommPipe.COMparity = "" Then MyCommPipe.COMparity = "N"
        PositionCombo(ParityCombo, MyCommPipe.COMparity)

        PositionUpDown(StopUD, MyCommPipe.COMstop)
        ' If PositionCombo returns a negative result for the saved baud, 9600 is selected instead.
        If PositionCombo(COMBaudBox, MyCommPipe.COMbaud.ToString) < 0 Then PositionCombo(COMBaudBox, "9600")
        'the rest of the controls are enabled
    End Sub

    ''' <summary>
    ''' Builds the TCP client layout. A host IP text box and a port box are created on first use,
    ''' placed at the baud box and bits box positions and given their parents. Each handler is
    ''' removed before its control is loaded and added back afterwards, so the initial fill does not
    ''' write back into the shared fields.
    ''' </summary>
    Sub TelnetMode()
        'use the COMbaudBox for the host IP address
        Dim s As Size
        Try
            If TCPhostIP Is Nothing Then TCPhostIP = New TextBox
            If TCPportNumBox Is Nothing Then TCPportNumBox = New NumericUpDown
            If TCPServerIP IsNot Nothing Then TCPServerIP.Visible = False
            RemoveHandler COMBaudBox.SelectedIndexChanged, AddressOf COMBaudBox_SelectedIndexChanged
            RemoveHandler TCPportNumBox.ValueChanged, AddressOf HostPort_valuechanged
            COMbits.Visible = False
            BaudOrAddressLabel.Text = "IP Address"
            AutoDetect.Visible = False
            DSRindicator.Visible = False
            CTSindicator.Visible = False
            CDindicator.Visible = False
            DSRindicator.Visible = False
            CTSindicator.Visible = False
            CDindicator.Visible = False
            ParityCombo.Visible = False
            StopUD.Visible = False
            COMBaudBox.Visible = False
            COMbits.Visible = False

            TCPportNumBox.Location = COMbits.Location
            TCPportNumBox.Visible = True
            s.Height = COMbits.Size.Height
            s.Width = 50
            TCPportNumBox.Size = s
            TCPportNumBox.Enabled = True

            TCPportNumBox.Parent = COMbits.Parent
            ' The port range is set before the stored HostPortNumber is assigned. A stored value
            ' outside 2–65500 raises an exception that the Catch absorbs, and the rest of this
            ' layout is then not applied.
            TCPportNumBox.Minimum = 2
            TCPportNumBox.Maximum = 65500
            TCPportNumBox.Value = (HostPortNumber)
            BitsOrPortLabel.Text = "Port Num"
            TCPportNumBox.TabIndex = 99


            AddHandler TCPportNumBox.ValueChanged, AddressOf HostPort_valuechanged


            RemoveHandler TCPhostIP.TextChanged, AddressOf HostIP_textchanged
            TCPhostIP.Text = HostIPaddress
            TCPhostIP.Location = COMBaudBox.Location
            TCPhostIP.Parent = COMBaudBox.Parent
            TCPhostIP.Visible = True
            TCPhostIP.Enabled = True
            TCPhostIP.TabIndex = 98

            AddHandler TCPhostIP.TextChanged, AddressOf HostIP_textchanged
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds the TCP server layout. The bits control itself becomes the port box, and a combo of
    ''' local IPv4 addresses takes the place of the baud box.
    ''' </summary>
    Sub TCPServerMode()
        Dim myIP As ArrayList
        Dim Interface_ As String
        Try
            If TCPportNumBox Is Nothing Then TCPportNumBox = New NumericUpDown
            COMbits.Visible = False
            BaudOrAddressLabel.Text = "My IP Addr."
            AutoDetect.Visible = False
            DSRindicator.Visible = False
            CTSindicator.Visible = False
            CDindicator.Visible = False
            DSRindicator.Visible = False
            CTSindicator.Visible = False
            CDindicator.Visible = False
            ParityCombo.Visible = False
            StopUD.Visible = False
            COMBaudBox.Visible = False


            ' The handler is removed from whichever control TCPportNumBox held before it is
            ' pointed at COMbits, so a separate box from client mode stops writing HostPortNumber.
            RemoveHandler TCPportNumBox.ValueChanged, AddressOf HostPort_valuechanged
            ' From here TCPportNumBox and COMbits are the same control. It is hidden above and
            ' made visible again below, and COMportMode later restores its 5–8 range.
            TCPportNumBox = COMbits
            TCPportNumBox.Visible = True
            TCPportNumBox.Enabled = True
            TCPportNumBox.Parent = COMbits.Parent
            TCPportNumBox.Minimum = 2
            TCPportNumBox.Maximum = 65500
            TCPportNumBox.Value = (HostPortNumber)
            BitsOrPortLabel.Text = "Port Num"
            TCPportNumBox.TabIndex = 99
            AddHandler TCPportNumBox.ValueChanged, AddressOf HostPort_valuechanged

            If TCPhostIP IsNot Nothing Then
                TCPhostIP.Visible = False
                TCPhostIP.Enabled = False
            End If
            If TCPServerIP Is Nothing Then TCPServerIP = New ComboBox
            RemoveHandler TCPServerIP.SelectedIndexChanged, AddressOf ServerIP_SelectionChanged
            TCPServerIP.Items.Clear()

            ' Each address returned by TelnetClient.FindMyIPv4List becomes one entry. The first
            ' entry is selected and passed to the pipe as ServerAddrHint; with no entries no hint
            ' is set.
            myIP = TelnetClient.FindMyIPv4List
            If myIP.Count > 0 Then
                For Each Interface_ In myIP
                    TCPServerIP.Items.Add(Interface_)
                Next
            End If
            If TCPServerIP.Items.Count > 0 Then
                TCPServerIP.SelectedIndex = 0
                MyCommPipe.ServerAddrHint = TCPServerIP.SelectedItem
            End If

            TCPServerIP.Location = COMBaudBox.Location
            TCPServerIP.Parent = COMBaudBox.Parent
            TCPServerIP.Size = COMBaudBox.Size
            Dim sz As Size = COMBaudBox.Size
            ' The address combo takes the baud box's size, minus one pixel of width.
            sz.Width = sz.Width - 1
            TCPServerIP.Size = sz

            TCPServerIP.Visible = True
            TCPServerIP.TabIndex = 98
            TCPServerIP.Enabled = True

            AddHandler TCPServerIP.SelectedIndexChanged, AddressOf ServerIP_SelectionChanged
            Me.Refresh()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Shared by whichever control currently serves as the port box. A sender that is not a
    ''' NumericUpDown fails the cast and is ignored by the Catch.
    ''' </summary>
    Sub HostPort_valuechanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim nup As NumericUpDown
        Try
            nup = sender
            HostPortNumber = nup.Value
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes the client host text into HostIPaddress, which TelnetMode and the ComPortList handler
    ''' read again.
    ''' </summary>
    Sub HostIP_textchanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim TB As TextBox
        Try
            TB = sender
            HostIPaddress = TB.Text
        Catch ex As Exception

        End Try
    End Sub
    Private Sub BasicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BasicToolStripMenuItem.Click
        Try
            ' ProgramOperation is set before ChangeProgramMode because the tabs are rebuilt in
            ' that call.
            ProgramOperation = viewMODES.BASIC
            ChangeProgramMode()
            ' Only basic mode re-shows BitsOrPortLabel. Expert mode leaves it as it is.
            BitsOrPortLabel.Visible = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ExpertToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpertToolStripMenuItem.Click
        Try

            ProgramOperation = viewMODES.EXPERT
            ChangeProgramMode()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the feature tabs for CurrentRadio and then clears the Update check boxes, in that
    ''' order.
    ''' </summary>
    Public Sub ChangeProgramMode()
        Try
            BuildFeatureTabs(CurrentRadio)
            ClearUpdateChecks()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub RXallButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RXallButton.CheckedChanged
        ' Compares type names, so a sender of the same type as AddrMask leaves the mask text
        ' alone. Otherwise "receive all" writes "0000". Update2 is flagged in every case.
        If sender.GetType.ToString <> AddrMask.GetType.ToString Then
            If RXallButton.Checked Then AddrMask.Text = "0000"

        End If
        Update2.Checked = True
    End Sub

    Private Sub RXmeButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RXmeButton.CheckedChanged
        If sender.GetType.ToString <> AddrMask.GetType.ToString Then
            ' "Receive me" writes "FFFF" under the same sender-type rule.
            If RXmeButton.Checked Then AddrMask.Text = "FFFF"
        End If
        Update2.Checked = True
    End Sub

    Private Sub Minus70dBmButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Minus70dBmButton.Click
        ' The command is sent only on a shift-click, while connected and while RadioIsTransmitting
        ' is False.
        If My.Computer.Keyboard.ShiftKeyDown Then
            If MyCommPipe.Connected() Then
                If RadioIsTransmitting Then Exit Sub
                ' AT$B is queued with an empty argument.
                PutInCommandQueue("AT$B", "")
            End If
        End If
    End Sub

    Private Sub Minus100dBmButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Minus100dBmButton.Click
        ' Same conditions as the -70 dBm button, but queues AT$A.
        If My.Computer.Keyboard.ShiftKeyDown Then
            If MyCommPipe.Connected() Then
                If RadioIsTransmitting Then Exit Sub
                PutInCommandQueue("AT$A", "")

            End If
        End If
    End Sub

    Private Sub DTRindicator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The upper, mid and low buttons set TestChannel to 3, 2 and 1; CH4 and Ch5 set 4 and 5.
    ''' </summary>
    Private Sub UpperButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpperButton.Click
        TestChannel.Value = 3
    End Sub

    Private Sub MidButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MidButton.Click
        TestChannel.Value = 2
    End Sub

    Private Sub LowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LowButton.Click
        TestChannel.Value = 1
    End Sub

    Private Sub FactoryBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FactoryBox.Enter


    End Sub

    Private Sub FactoryBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles FactoryBox.GotFocus

    End Sub

    Private Sub Minus70dBmButton_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Minus70dBmButton.DoubleClick

    End Sub
    Private Sub Minus100dBmButton_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Minus100dBmButton.DoubleClick

    End Sub

    Private Sub TechTableButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TechTableButton.Click
        DefaultValues.Show()


    End Sub

    Private Sub AdvancedGroup1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AdvancedGroup1.Enter

    End Sub

    Private Sub Update1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Update1.CheckedChanged

    End Sub
    ''' <summary>
    ''' Checks the first two child nodes under each top-level frequency node. A top node with fewer
    ''' than two children throws, and the Catch ends the loop at that node.
    ''' </summary>
    Private Sub Update1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Update1.MouseDown
        'enable all sub-tasks under frequencies
        Dim n As Integer
        Try
            For n = 0 To FreqTree.Nodes.Count - 1
                FreqTree.Nodes(n).Nodes(0).Checked = True
                FreqTree.Nodes(n).Nodes(1).Checked = True

            Next
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Interaction_GotFocus(sender As Object, e As EventArgs) Handles Interaction.GotFocus
        'pick up the settings from the TEST tab
        UpdateTestSettings()

    End Sub

    ''' <summary>
    ''' Queues ATTD with argument "8" and sets RadioIsTransmitting, which blocks the two dBm
    ''' buttons. The unkey button turns red.
    ''' </summary>
    Private Sub TXpreambleButton_Click(sender As Object, e As EventArgs) Handles TXpreambleButton.Click
        If MyCommPipe.Connected() Then
            PutInCommandQueue("ATTD", "8")
            RadioIsTransmitting = True
            UnkeyButton.BackColor = Color.Red
        End If
    End Sub

    Private Sub PingButton_Click(sender As Object, e As EventArgs) Handles PingButton.Click
        Dim PingID As Int16
        ' An empty box shows a prompt and leaves the ID at 0. Text that is not numeric or exceeds
        ' the Int16 range also gives 0.
        If PingIDbox.Text.Length = 0 Then
            MsgBox("Enter and ID to send the PING message to.")
            PingID = 0
        Else
            Try
                PingID = Convert.ToInt16(PingIDbox.Text)

            Catch ex As Exception
                PingID = 0
            End Try
        End If
        'send a private message over the radio to see if anyone responds
        Try
            ' Only IDs from 1 to 9998 are sent, and only while connected in command mode;
            ' otherwise the result label is hidden.
            If MyCommPipe.Connected And PingID < 9999 And PingID > 0 And ConnectedInCommandMode Then
                PingResult.Visible = True
                TerminalWindow.Text = ""
                PingResult.Text = "Sending..."
                ' The ID is zero-padded to four digits, so 42 is sent as "0042".
                PutInCommandQueue("PING", Strings.Right("0000" & PingID.ToString.Trim, 4))

            Else
                PingResult.Visible = False

            End If
        Catch ex As Exception

        End Try
    End Sub



    Private Sub RSSIval_MouseClick(sender As Object, e As MouseEventArgs) Handles RSSIval.MouseClick
        If MyCommPipe.Connected Then
            ' A click on the RSSI value queues ATRQ with no argument, but only while connected.
            PutInCommandQueue("ATRQ", "")
        End If
        'request an RSSI level
    End Sub

    Private Sub RSSIval_TextChanged(sender As Object, e As EventArgs) Handles RSSIval.TextChanged

    End Sub

    ''' <summary>
    ''' Calls StoreFrequencies with True.
    ''' </summary>
    Private Sub SendAllButton_Click(sender As Object, e As EventArgs) Handles SendAllButton.Click
        'this is supposed to be a forced frequency group setting
        StoreFrequencies(True)
    End Sub

    Private Sub Label11_Click(sender As Object, e As EventArgs) Handles Label11.Click

    End Sub

    Private Sub Label12_Click(sender As Object, e As EventArgs) Handles Label12.Click

    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub CH4button_Click(sender As Object, e As EventArgs) Handles CH4button.Click
        TestChannel.Value = 4
    End Sub

    Private Sub Ch5button_Click(sender As Object, e As EventArgs) Handles Ch5button.Click
        TestChannel.Value = 5
    End Sub

    ''' <summary>
    ''' Slot number edits flag the same group as the frame and rate settings, Update6.
    ''' </summary>
    Private Sub SlotNumber_ValueChanged(sender As Object, e As EventArgs) Handles SlotNumber.ValueChanged
        Update6.Checked = True
    End Sub

    ''' <summary>
    ''' The wide-button and SM handlers flag Update4.
    ''' </summary>
    Private Sub WideButton_CheckedChanged(sender As Object, e As EventArgs)
        Update4.Checked = True
    End Sub

    Private Sub AdvancedLabel_Click(sender As Object, e As EventArgs) Handles AdvancedLabel.Click
        DefaultValues.Show()

    End Sub

    Private Sub SM0_CheckedChanged(sender As Object, e As EventArgs)
        Update4.Checked = True
    End Sub

    Private Sub SM1_CheckedChanged(sender As Object, e As EventArgs)
        Update4.Checked = True
    End Sub

    Private Sub SM2_CheckedChanged(sender As Object, e As EventArgs)
        Update4.Checked = True
    End Sub

    Private Sub SM4_CheckedChanged(sender As Object, e As EventArgs)
        Update4.Checked = True
    End Sub

    ''' <summary>
    ''' Key phrase edits flag Update7.
    ''' </summary>
    Private Sub KeyPhrase_TextChanged(sender As Object, e As EventArgs)
        Update7.Checked = True
    End Sub

    Private Sub RepeaterGroup_Enter(sender As Object, e As EventArgs) Handles RepeaterGroup.Enter

    End Sub

    Private Sub Update6_CheckedChanged(sender As Object, e As EventArgs) Handles Update6.CheckedChanged

    End Sub

    Private Sub Label38_Click(sender As Object, e As EventArgs) Handles Label38.Click

    End Sub

    Private Sub Label39_Click(sender As Object, e As EventArgs) Handles Label39.Click

    End Sub

    ''' <summary>
    ''' Builds one message with the interface count on the first line and then one IPv4 address per
    ''' line, for example "Interface count:2" followed by two addresses.
    ''' </summary>
    Private Sub MyIPAddressToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MyIPAddressToolStripMenuItem.Click
        Dim myips As String = ""
        Dim myip As New ArrayList
        myip = TelnetClient.FindMyIPv4List

        Dim IPN As String
        myips = "Interface count:" & myip.Count.ToString & vbNewLine
        For Each IPN In myip
            myips = myips & IPN & vbNewLine
        Next

        MsgBox(myips)
    End Sub
End Class
