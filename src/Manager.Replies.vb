' Turns each reply from the radio into updates of the form's controls and of the CurrentRadio
' model. A reply is a command name plus a parameter string. ProcessACommand handles one reply. It
' matches the name against fixed AT-style commands and two names the model defines. Any other name
' goes to every object in the model's command list. WriteButton_Click is the reverse path: for
' each ticked UPDATE box it calls that section's store routine, and it may queue ATSV when older
' firmware needs it. OnLineButton_Click sets the connection state machine through ComState and
' CurrentOperation. The key handlers keep the ID boxes to upper-case hex.
Partial Public Class Manager
    Inherits System.Windows.Forms.Form

#Region "Process a command response"
    ''' <summary>
    ''' Handles one reply. Cmd is trimmed and upper-cased first. An empty Cmd returns False without
    ''' counting or dispatching. Every other reply is counted once and returns True, whether or not
    ''' a branch used it.
    ''' </summary>
    Public Function ProcessACommand(TheModelNumber As Integer, Cmd As String, ParmS As String) As Boolean
        Dim TempFreq As Frequency
        Dim ReturnVal As Boolean = True
        Cmd = UCase(Trim(Cmd))
        If Cmd.Count = 0 Then
            Return False
        End If
        ParmS = Trim(ParmS)

        Dim TheValue As Integer
        Dim ParmValue As Integer
        Dim RecStr As String = ""
        Dim P1 As Integer = 0
        Dim CmdValue As Boolean = True
        Dim FreqCount As Integer
        Dim D As Integer
        Dim Size As Integer = 0

        ' CmdValue is the on/off reading used by the check-box commands. It is True only when
        ' ParmS reads as the number 1. For example "1" gives True, while "0", "" or "2" give
        ' False.
        If Val(ParmS) = 1 Then CmdValue = True Else CmdValue = False
        Size = 0

        ' Three values are derived from the trimmed ParmS. Size is its length, and branches treat
        ' Size > 0 as "the reply carried a value". TheValue is the number only when the whole
        ' string is numeric, so "12" gives 12 and "W" gives 0. ParmValue reads just the first
        ' character, so "3 145.0" gives 3.
        If Len(ParmS) > 0 Then
            If IsNumeric(ParmS) Then
                TheValue = Val(ParmS)
            Else
                TheValue = 0
            End If
            Size = ParmS.Length
            ParmValue = Val(Mid(ParmS, 1, 1))
        Else
            TheValue = 0
            ParmValue = 0
            Size = 0
        End If
        ' The count is taken before dispatch, so a reply no branch uses is still counted.
        CommandCount = CommandCount + 1
        ' Cases are tested top to bottom. A model-defined name such as CommandBAND that equals a
        ' later literal takes the earlier branch.
        Select Case Cmd
            Case "MODEL"
                Try
                    ' The model is looked up from the parameter text, and any exception in the
                    ' lookup is swallowed. Feature tabs are rebuilt only when a model was found.
                    CurrentRadio = GetRadioModel(ParmS)
                    If CurrentRadio Is Nothing Then Exit Try Else BuildFeatureTabs(CurrentRadio)
                Catch ex As Exception
                End Try
                If CurrentRadio IsNot Nothing Then
                    BuildFeatureTabs(CurrentRadio)
                End If
            ' A band reply is three words: band name, lower MHz, upper MHz. For "X 2300 2450"
            ' BandBox shows X, and the range text reads "Band: 2300MHz - 2450MHz". The label then
            ' reads "2300-2450". Each limit goes through Convert.ToSingle, so "2300.0" is stored
            ' as "2300".
            Case CurrentRadio.CommandBAND
                If Size > 0 Then
                    'X band is set
                    BandBox.Enabled = True
                    BandBox.Visible = True
                    BandLabel.Enabled = True
                    BandLabel.Visible = True
                    BandBox.Text = GetWordInString(ParmS, 1)
                    CurrentRadio.LowerBandFreq.Value = Convert.ToSingle(GetWordInString(ParmS, 2)).ToString
                    CurrentRadio.UpperBandFreq.Value = Convert.ToSingle(GetWordInString(ParmS, 3)).ToString
                    FreqRangeText.Text = "Band: " & CurrentRadio.LowerBandFreq.Value & "MHz - " & CurrentRadio.UpperBandFreq.Value & "MHz"
                    FreqRangeText.ForeColor = Color.Black

                    BandFreqLabel.Enabled = True
                    BandFreqLabel.Visible = True
                    BandFreqLabel.Text = CurrentRadio.LowerBandFreq.Value & "-" & CurrentRadio.UpperBandFreq.Value
                Else
                    'the X band has been disabled
                    BandBox.Enabled = False
                    BandLabel.Enabled = False
                    BandFreqLabel.Visible = False
                End If

            Case "PING"
                ' P1 and RecStr start as 0 and an empty string. Whatever ParseRPRresponse leaves
                ' in them is shown as the replying unit and its signal level.
                ParseRPRresponse(P1, RecStr)
                PingResult.Visible = True
                PingResult.Text = "OK. From " & P1.ToString & " (" & RecStr & "dBm)"

            Case "ATSL"
                If Size > 0 Then
                    SerialBox.Text = ParmS
                    CurrentRadio.SerialNumber.Value = ParmS
                Else
                    SerialBox.Text = "??"
                    ' An empty reply marks the serial number as unknown, with -1 in the model and
                    ' "??" on screen.
                    CurrentRadio.SerialNumber.Value = -1
                End If

            Case CurrentRadio.CommandIFBW.ToUpper
                If Size > 0 Then
                    ' Only "W" or "N" change the bandwidth of the frequency returned by
                    ' GetFrequency. Any other text leaves it as it was.
                    CurrentRadio.GetFrequency(TempFreq)
                    If TempFreq IsNot Nothing Then
                        If ParmS = "W" Then TempFreq.Bandwidth = Frequency.BANDWIDTHTYPES.WIDE
                        If ParmS = "N" Then TempFreq.Bandwidth = Frequency.BANDWIDTHTYPES.NARROW
                    End If
                End If

            Case "ATSM"
                CurrentRadio.SleepModes.ChangeValue(TheValue.ToString)

            Case "ATVR"
                If Size > 0 Then
                    VersionBox.Text = ParmS
                    CurrentRadio.FirmwareVersion.Value = ParmS.Trim
                Else
                    VersionBox.Text = ""
                    CurrentRadio.FirmwareVersion.Value = ""
                End If
            Case "ATHP"
                If Size > 0 Then
                    ChannelNumber.Value = TheValue
                    CurrentRadio.Channel.Value = TheValue
                End If

            Case "ATBD"
                If Size > 0 Then
                    ' The baud reply is used directly as the list index. An empty reply selects
                    ' the first entry.
                    Serial1BaudList.SelectedIndex = TheValue
                Else
                    Serial1BaudList.SelectedIndex = 0
                End If

            Case "ATR2"
                If TheValue <= OTABaudList.Items.Count And Size > 0 Then
                    If CurrentRadio.OTAbaud IsNot Nothing Then
                        CurrentRadio.OTAbaud.ChangeValue(TheValue)
                        ' The combo is positioned by the description of the stored baud setting,
                        ' not by the reply number.
                        PositionCombo(OTABaudList, CurrentRadio.OTAbaud.Descr)
                    End If
                End If

            Case "ATBC"
                If Size > 0 Then
                    BCLcheck.Checked = CmdValue
                End If

            Case "ATCH"
                If Size > 0 Then
                    HW_Flow_Control.Checked = CmdValue
                End If

            Case "ATNS"
                If Size > 0 Then
                    StopBitsUD.Value = TheValue
                End If
            Case "ATND"
                ' Values outside the control's Minimum..Maximum are dropped here rather than
                ' assigned, because assigning them would raise from the control.
                If Size > 0 And TheValue >= NumDataBits.Minimum And TheValue <= NumDataBits.Maximum Then
                    NumDataBits.Value = TheValue
                End If
            Case "ATGP"
                If Size > 0 And TheValue >= GroupNum.Minimum And TheValue <= GroupNum.Maximum Then
                    GroupNum.Value = TheValue
                End If

            Case "ATNB"
                If Size > 0 Then
                    If TheValue < ComParity.Items.Count Then
                        ComParity.SelectedIndex = TheValue
                    End If
                End If


            Case "ATF" 'IN A LIST OF Frequencies
                If Size > 0 Then ParseFrequencies()
                FreqCount = CurrentRadio.Channels.Count

            Case "ATMY"
                If Size > 0 Then
                    MyIDBox.Text = ParmS
                    UnitIdText.Text = MyIDBox.Text
                    CurrentRadio.MyID.Value = ParmS
                End If
            Case "SLOTNUM"
                ' Only 1..9999 is accepted, so a reply of 0 leaves the previous slot number.
                If Size > 0 And TheValue > 0 And TheValue <= 9999 Then
                    SlotNumber.Value = TheValue
                End If
            Case "SLOTQTY"
                If Size > 0 And TheValue > 0 And TheValue <= 99 Then
                    SlotQty.Value = TheValue
                End If
            Case "ATDT"
                If Size > 0 Then TOIDbox.Text = ParmS
            Case "ATMK"
                If Size > 0 Then
                    AddrMask.Text = MakeMask(ParmS)
                    CurrentRadio.IDMask.Value = ParmS
                End If
            Case "TOID"
                If Size > 0 Then
                    CurrentRadio.TOID.Value = ParmS
                    TOIDbox.Text = ParmS
                End If
            Case "ATX"
                ' A single-line reply holds one repeater entry. Its first character is the entry
                ' number, and the rest is the entry text. For "1 145.000", ParmValue is 1 and
                ' ParmS becomes "145.000". Otherwise the whole repeater table is parsed.
                If Size > 0 And NewComms.TotalLines < 2 Then 'NOT EXPECTING MORE THAN ONE LINE
                    ParmS = Trim(Strings.Right(ParmS, Len(ParmS) - 1))
                    ParseRepeaterEntry(ParmValue, ParmS)
                Else
                    ParseRepeaterTable()
                End If
                ' The view moves from BASIC to EXPERT when the repeater setup needs it, and it is
                ' never moved back here.
                If (ProgramOperation = viewMODES.BASIC) And IsExpertRepeater() Then ProgramOperation = viewMODES.EXPERT
            Case "ATX1" 'GET FIRST TRANSVERTER
                If Size > 0 Then
                    ParseRepeaterEntry(1, ParmS)
                End If
            Case "ATX2" 'GET SECOND TRANSVERTER
                If Size > 0 Then ParseRepeaterEntry(2, ParmS)

            Case "ATIO"
                ' The reply is an index and must be no more than the last item index of
                ' IOModeCombo.
                If TheValue <= (IOModeCombo.Items.Count - 1) And Size > 0 Then
                    IOModeCombo.SelectedIndex = TheValue
                End If

            Case "ATXR"
                If Size > 0 Then
                    If CurrentRadio.RepeterEnabled IsNot Nothing Then
                        CurrentRadio.RepeterEnabled.Value = CmdValue
                    End If
                End If


            Case "ATPO"
                If Size > 0 And TheValue >= PowerOutputSetting.Minimum And TheValue <= PowerOutputSetting.Maximum Then
                    PowerOutputSetting.Value = TheValue
                    CurrentRadio.RFpowerSetting.Value = TheValue
                End If

            Case "ATR3"
                If Size > 0 Then SerTimeout.Value = TheValue

            Case "ATRV"
                If Size > 0 Then
                    If CurrentRadio.RemoteAccess IsNot Nothing Then
                        CurrentRadio.RemoteAccess.Value = TheValue.ToString
                    End If
                End If
            Case "NMEAOUT"
                If Size > 0 Then
                    CurrentRadio.GPSfeatures.NMEAout.SetBinaryOneValue(CmdValue)
                End If
            Case "ATTT"
                If Size > 0 Then
                    If CurrentRadio.MaxPacketSize IsNot Nothing Then
                        CurrentRadio.MaxPacketSize.Value = TheValue
                    End If
                End If
            Case "STAT3"
                If Size > 0 Then CompileDate.Text = ParmS
            Case "GPS"
                CurrentRadio.GPSfeatures.GPSmodes.ChangeValue(TheValue)
                PositionCombo(GPSmode, CurrentRadio.GPSfeatures.GPSmodes.Descr)

            Case "MANDOWN"
                If Size > 0 Then
                    ManDownTimer.Value = TheValue
                Else
                    ManDownTimer.Value = 0
                End If

            Case "SLOTTIME"
                If Size > 0 And TheValue >= SlotTimeBox.Minimum And TheValue <= SlotTimeBox.Maximum Then
                    SlotTimeBox.Value = TheValue
                End If
            Case "NMEARATE"
                If Size > 0 And TheValue >= NMEArateUD.Minimum And TheValue <= NMEArateUD.Maximum Then
                    NMEArateUD.Value = TheValue
                End If
            Case "DATAMUTE"
                If Size > 0 Then
                    DataMuteCheck.Checked = CmdValue
                End If

            Case "TDMATIME"
                If Size > 0 Then
                    FrameTime.Value = TheValue
                End If
            Case "TXRATE"
                If Size > 0 Then PositionUpDown(TXrateUD, TheValue)

            Case "ATSV"
                If Size > 0 Then
                    ConnectedInCommandMode = False
                End If
            Case "PREFIX"
                If Size > 0 Then
                    WPLPrefix.Text = ParmS
                End If

            Case "IDLERATE"
                If Size > 0 Then StoreNumericValue(IdleRate, TheValue)
            Case "TRIGDX"
                If Size > 0 Then StoreNumericValue(TrigDXbox, TheValue)
            Case "TRIGSPEED"
                If Size > 0 Then StoreNumericValue(TrigSpeedUD, TheValue)
            Case "PROX"
                If Size > 0 Then StoreNumericValue(ProxTrigger, TheValue)
            Case "TRIGBITS"
                ' Each bit D of TheValue sets trigger bit D. A set bit becomes ACTIVEHIGH and a
                ' clear bit becomes NOTUSED. For example, 5 sets bits 0 and 2 active high and
                ' clears bits 1 and 3.
                If Size > 0 And Not CurrentRadio.GPSfeatures Is Nothing Then
                    For D = 0 To CurrentRadio.GPSfeatures.TrigBits.Count - 1
                        If (2 ^ D And TheValue) = 0 Then
                            CurrentRadio.GPSfeatures.TrigBits.Item(D).value = BITFUNCTION.NOTUSED
                        Else
                            CurrentRadio.GPSfeatures.TrigBits.Item(D).value = BITFUNCTION.ACTIVEHIGH
                        End If
                    Next
                    ShowTrigBitInfo(CurrentRadio)
                End If
            Case "TRIGEX"
                If Size > 0 Then
                    ' TRIGEX and TRIGPOL change only their set bits and leave clear bits alone. A
                    ' later TRIGBITS reply resets every bit again, so it has to arrive first. With
                    ' TRIGBITS 5 then TRIGPOL 4, bit 0 stays active high and bit 2 becomes active
                    ' low.
                    For D = 0 To CurrentRadio.GPSfeatures.TrigBits.Count - 1
                        If (2 ^ D And TheValue) > 0 Then
                            CurrentRadio.GPSfeatures.TrigBits.Item(D).value = BITFUNCTION.EXCEPTION
                        End If
                    Next
                    ShowTrigBitInfo(CurrentRadio)
                End If

            Case "KEYPHRASE"
                ' A key phrase needs at least two characters, and a shorter reply clears the box.
                ' Ticking Update7 makes the next write send the phrase back.
                If Size > 1 Then
                    KeyPhrase.Text = ParmS
                    Update7.Checked = True
                Else
                    KeyPhrase.Text = ""
                End If

            Case "TRIGPOL"
                If Size > 0 Then
                    For D = 0 To CurrentRadio.GPSfeatures.TrigBits.Count - 1
                        If (2 ^ D And TheValue) > 0 Then
                            CurrentRadio.GPSfeatures.TrigBits.Item(D).value = BITFUNCTION.ACTIVELOW
                        End If
                    Next
                    ShowTrigBitInfo(CurrentRadio)
                End If

            Case "ATR9"
                If Size > 0 Then
                    Balance.Value = TheValue
                End If
                ' The calibration controls are enabled even when the reply is empty, keeping
                ' whatever value they already held.
                Balance.Enabled = True

            Case "ATRL"
                If Size > 0 Then
                    LowBalance.Value = TheValue
                End If
                LowBalance.Enabled = True
            Case "ATRH"
                If Size > 0 Then
                    HighBalance.Value = TheValue
                End If
                HighBalance.Enabled = True
            Case "AT$P"
                If Size > 0 Then
                    PowerCalibration.Value = TheValue
                End If
                PowerCalibration.Enabled = True
            Case "ATR0"
                If Size > 0 Then
                    modulation.Value = TheValue
                End If
                modulation.Enabled = True
            Case "ATRA"
                If Size > 0 Then
                    CarrierDetectThreshold.Value = TheValue
                End If
                CarrierDetectThreshold.Enabled = True
            Case "ATR8"
                If Size > 0 Then
                    FreqOffset.Value = TheValue
                End If
                FreqOffset.Enabled = True
            Case "ATFR"
                ' The RX frequency in MHz; the band scope's channel sweep shows it (LastRXfreq is in Hz).
                If Size > 0 Then LastRXfreq = StringToDouble(ParmS) * 1000000.0
            Case "ATRQ"
                If Size > 0 Then
                    RSSIval.Text = ParmS
                    ' The Tag marks that an RSSI reading has arrived.
                    RSSIval.Tag = True 'reading rssi value occurred
                    RSSIval.Enabled = True
                End If

            ' +++ is matched here so it does nothing and never reaches the generic lookup in Case
            ' Else.
            Case "+++"

            Case "CALVALUE"
                ' The parameter text is passed on as it stands, empty or not.
                DefaultValues.AddDefaultValueRow(ParmS)

            Case Else

                ' Commands without their own case are offered to every object in the radio's
                ' command list together with Cmd and ParmS. SaveObjectValue decides which object,
                ' if any, takes the value. If no list comes back, the reply is ignored.
                Dim List As List(Of Object)
                Dim O As Object
                CurrentRadio.GetListOfCommands(List)
                If List IsNot Nothing Then
                    For Each O In List
                        CurrentRadio.SaveObjectValue(Cmd, O, ParmS)
                    Next
                End If
        End Select

        Return ReturnVal


    End Function
#End Region

#Region "Frequency Operations"

    ''' <summary>
    ''' Ticks the item that matches each trigger bit's function in that bit's checked list box. The
    ''' items are 0 not used, 1 active high, 2 active low and 3 exception. Other items are not
    ''' unticked here. Any exception stops the loop silently, leaving the bits already shown.
    ''' </summary>
    Public Sub ShowTrigBitInfo(ByRef rad As TornetoModel)
        Try
            For BN = 0 To rad.GPSfeatures.TrigBits.Count - 1
                If BN <= TrigCLBs.Count Then
                    Select Case rad.GPSfeatures.GetTrigbit(BN)
                        Case BITFUNCTION.NOTUSED
                            TrigCLBs(BN).SetItemChecked(0, True)
                        Case BITFUNCTION.ACTIVEHIGH
                            TrigCLBs(BN).SetItemChecked(1, True)
                        Case BITFUNCTION.ACTIVELOW
                            TrigCLBs(BN).SetItemChecked(2, True)
                        Case BITFUNCTION.EXCEPTION
                            TrigCLBs(BN).SetItemChecked(3, True)
                    End Select
                End If
            Next BN
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "COMM STRING OPERATIONS"
    Private Sub OnLineButton_Click(sender As Object, e As EventArgs) Handles OnLineButton.Click
        ' The terminal and the command queue are cleared before either direction, so no earlier
        ' command is sent after the click.
        TerminalWindow.Clear()
        FlushQueue()
        If MyCommPipe.Connected Then
            'DISCONNECT
            PutInCommandQueue("EXIT", "")
            ConnectedInCommandMode = False
            CurrentOperation = CurrentOperations.Disconnecting
        Else 'we want to connect
            'CHECK FOR SERVER WAITING FOR CONNECTION
            Try
                Select Case MyCommPipe.MyCommMethod
                    Case CommunicationPipe.CommunicationMethod.COMport
                        ComState = ConnectionMachinestates.StartConnection
                    Case CommunicationPipe.CommunicationMethod.TCPclient
                        ComState = ConnectionMachinestates.StartConnection
                    Case CommunicationPipe.CommunicationMethod.TCPserver
                        ' In server mode the button text shows whether the server is listening. A
                        ' click while it reads STOP_SERVER closes the pipe and returns to offline
                        ' instead of starting a connection.
                        If OnLineButton.Text = STOP_SERVER Then
                            ComState = ConnectionMachinestates.NoRadioOffline
                            MyCommPipe.Close()
                        Else
                            ComState = ConnectionMachinestates.StartConnection
                        End If
                End Select
            Catch ex As Exception

            End Try
        End If

    End Sub
#End Region

#Region "Serial Port Utilities"
    Private Sub TabPage1_Click(sender As Object, e As EventArgs) Handles TabPage1.Click

    End Sub
#Region "MAIN function"

    ''' <summary>
    ''' Resets ErrorLog and Successful, then runs the store routine of each ticked section in a
    ''' fixed order. Each tick is cleared so a second click does not resend it. Updates 1, 2, 3 and
    ''' 9 run on their tick alone, and the others also need the box to be enabled.
    ''' </summary>
    Private Sub WriteButton_Click(sender As Object, e As EventArgs) Handles WriteButton.Click
        Dim DoUpdate As Boolean = False
        ErrorLog = ""
        Dim NeedsReboot As Boolean = False
        TerminalWindow.Clear()

        Successful = True
        CurrentOperation = CurrentOperations.Writing

        If Update1.Checked Then
            CurrentOperation = CurrentOperations.Writing
            ' The frequency tree is read back into the model before frequencies are stored. Serial
            ' settings do the same before they are stored.
            ReadFreqTree()
            StoreFrequencies(False)
            Update1.Checked = False
            DoUpdate = True
        End If

        If Update2.Checked Then 'miscellaneous parameters
            Update2.Checked = False
            StoreRadioSettings()
            CurrentOperation = CurrentOperations.Writing
            DoUpdate = True
            ' Firmware older than B16 needs a save-and-restart after radio, serial or advanced
            ' settings. ATSV is queued once at the end, however many sections asked for it. Its
            ' reply clears ConnectedInCommandMode in ProcessACommand.
            If Not VersionIsAtLeast("B16") Then NeedsReboot = True
        End If
        If Update3.Checked Then
            Update3.Checked = False
            ReadFreqTree()
            StoreSerialSettings()
            CurrentOperation = CurrentOperations.Writing
            DoUpdate = True
            If Not VersionIsAtLeast("B16") Then NeedsReboot = True
        End If

        If Update4.Checked And Update4.Enabled Then

            Update4.Checked = False
            StoreAdvancedSettings()
            CurrentOperation = CurrentOperations.Writing
            DoUpdate = True
            If Not VersionIsAtLeast("B16") Then NeedsReboot = True
        End If

        If Update10.Checked And Update10.Enabled Then
            Update10.Checked = False
            StoreGPSmodeSetting()
            CurrentOperation = CurrentOperations.Writing
            DoUpdate = True
        End If

        If Update5.Checked And Update5.Enabled Then
            Update5.Checked = False
            StoreGPSsettings()
            CurrentOperation = CurrentOperations.Writing
            DoUpdate = True
        End If

        If Update6.Checked And Update6.Enabled Then
            Update6.Checked = False
            StoreTDMAsettings()
            CurrentOperation = CurrentOperations.Writing
            DoUpdate = True
        End If

        If Update7.Checked And Update7.Enabled Then 'keyphrase
            Update7.Checked = False
            StoreKeyphrase()
            CurrentOperation = CurrentOperations.Writing
            DoUpdate = True
        End If

        If Update8.Checked And Update8.Enabled Then
            Update8.Checked = False
            StoreTrigSettings(CurrentRadio)
            CurrentOperation = CurrentOperations.Writing
            DoUpdate = True
        End If

        If Update9.Checked Then
            Update9.Checked = False
            StoreRepeaterSettings()
            CurrentOperation = CurrentOperations.Writing
            DoUpdate = True
        End If

        If UpdatePL1.Checked And UpdatePL1.Enabled Then
            StoreManDown()
            UpdatePL1.Checked = False
            CurrentOperation = CurrentOperations.Writing
            DoUpdate = True
        End If

        ' When no section ran, CurrentOperation goes back to None, undoing the Writing state set
        ' at the start.
        If Not DoUpdate Then
            MsgBox("Nothing was selected for update. Click the UPDATE box or edit a parameter.")
            CurrentOperation = CurrentOperations.None
        ElseIf NeedsReboot Then
            PutInCommandQueue("ATSV", "")
        End If

    End Sub


#End Region
#End Region

#Region "User input control of controls"

    ''' <summary>
    ''' Serves both MyIDBox and ListenAddr. It filters by key, while MyIDBox_KeyPress upper-cases
    ''' the character, so typing a is accepted and shows as A. NumPad5, for example, is treated as
    ''' D5 and so as '5'.
    ''' </summary>
    Private Sub MyIDBox_KeyDown(sender As Object, e As KeyEventArgs) Handles MyIDBox.KeyDown, ListenAddr.KeyDown
        Try
            ' The key code is compared as a character, a keypad digit as its digit. Hex keys and the
            ' editing keys pass, and every other key is suppressed. An accepted key in either box
            ' ticks Update2.
            Dim C As Char = Convert.ToChar(If(e.KeyCode >= Keys.NumPad0 And e.KeyCode <= Keys.NumPad9, e.KeyCode - Keys.NumPad0 + Keys.D0, e.KeyCode))
            If Not ("ABCDEF0123456789").Contains(C) And Not {Keys.Back, Keys.Delete, Keys.Left, Keys.Right, Keys.Home, Keys.End}.Contains(e.KeyCode) Then
                e.SuppressKeyPress = True
            Else
                e.SuppressKeyPress = False
                Update2.Checked = True
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Upper-cases every typed character in the four address boxes. Only MyIDBox and ListenAddr
    ''' also pass through the hex filter.
    ''' </summary>
    Private Sub MyIDBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyIDBox.KeyPress, _
          TOIDbox.KeyPress, AddrMask.KeyPress, ListenAddr.KeyPress
        Try
            Dim C As Char = e.KeyChar
            Dim S As String = C
            S = S.ToUpper
            C = S(0)
            e.KeyChar = C
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Leaving the box ticks Update2 even when nothing was edited, so the next write resends the
    ''' radio settings.
    ''' </summary>
    Private Sub MyIDBox_Leave(sender As Object, e As EventArgs) Handles MyIDBox.Leave
        Update2.Checked = True
    End Sub

    Private Sub MyIDBox_MaskInputRejected(sender As Object, e As MaskInputRejectedEventArgs) Handles MyIDBox.MaskInputRejected

    End Sub


#End Region

End Class
