' Form logic that tracks which groups of radio settings were edited and turns the current model's
' settings into queued commands. Edit handlers set one of the Update1–Update10/UpdatePL1
' checkboxes (Update1 channels, Update2 addressing, Update3 serial, Update8 triggers, and so on),
' and ClearUpdateChecks resets them all after a read. The Store routines read values from
' CurrentRadio, and in places straight from form controls, and pass them to PutInCommandQueue in a
' fixed order. Choosing a model in ModelNumBox finds the matching entry in MyRadios by model
' number, makes it CurrentRadio and rebuilds the feature tabs. FreqTree holds one top node per
' channel, and the check marks on its first two children flag that channel for storing.
Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Success flag, error log and both terminal views are reset before the read so its output
    ''' starts clean; update marks are cleared only after ReadAllSettings returns, which discards
    ''' any set before or during the read, and CurrentOperation is set last.
    ''' </summary>
    Private Sub ReadButton_Click(sender As System.Object, e As System.EventArgs) Handles ReadButton.Click
        Successful = True
        ErrorLog = ""
        TerminalWindow.Clear()
        MyTerminal.Clear()

        ReadAllSettings(ModelNumBox.SelectedIndex)

        ClearUpdateChecks()
        CurrentOperation = CurrentOperations.Reading
    End Sub

    Private Sub ChannelNumber_ValueChanged(sender As System.Object, e As System.EventArgs) Handles ChannelNumber.ValueChanged
        ' ChannelNumber is 1-based and tree nodes are 0-based, so value 3 expands Nodes(2); the
        ' bound check avoids indexing past the tree, while the channel value and Update1 mark are
        ' still set when it fails.
        If ChannelNumber.Value <= FreqTree.Nodes.Count Then
            FreqTree.CollapseAll()
            Dim x As Int32 = (ChannelNumber.Value - 1)
            FreqTree.Nodes(x).Expand()
        End If
        CurrentRadio.Channel.Value = ChannelNumber.Value
        Update1.Checked = True

    End Sub



    ''' <summary>
    ''' Setting SelectedIndex raises ModelNumBox_SelectedIndexChanged, which does the actual model
    ''' switch; returns False when no radio matches or an exception occurs, and radmod is not
    ''' changed despite being ByRef.
    ''' </summary>
    Function ChangeRadioModel(ByRef radmod As String) As Boolean
        Try
            Dim x As Int32 = FindRadioByDescription(radmod)
            If x >= 0 Then
                Me.ModelNumBox.SelectedIndex = x
                Return True
            End If
        Catch ex As Exception

        End Try
        Return False

    End Function

    Private Sub ModelNumBox_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ModelNumBox.SelectedIndexChanged
        Try

            ' SelectedItem is passed to a String parameter, so the item's text is compared against
            ' each radio's ModelNumber value.
            Dim x As Int32 = FindRadioByDescription(ModelNumBox.SelectedItem)
            If x >= 0 Then
                FirmwareVersion = "-" 'this is done so that when model number changes on terminal window, we don't get the OLD settings revert back to our radio
                ' Defaults grid is reset before CurrentRadio changes, and BuildFeatureTabs must
                ' follow the assignment so the tabs are built from the new model.
                DefaultValues.InitDefaultGrid()
                CurrentRadio = MyRadios(x)
                BuildFeatureTabs(CurrentRadio)
            End If
        Catch ex As Exception
            ' On any failure the first radio becomes current; setting index 0 raises this handler
            ' again when the index actually changes.
            CurrentRadio = MyRadios(0)
            ModelNumBox.SelectedIndex = 0
        End Try
    End Sub

    ''' <summary>
    ''' Linear scan returning the index of the first radio whose ModelNumber value equals r, so
    ''' duplicates resolve to the earliest entry; returns -1 when nothing matches or an exception
    ''' occurs.
    ''' </summary>
    Function FindRadioByDescription(ByVal r As String) As Int32
        Try

            Dim x As Int32 = 0
            For Each rad As TornetoModel In MyRadios

                ' Radios with no ModelNumber are skipped but still counted, keeping x aligned with
                ' the positions in MyRadios and ModelNumBox.
                If rad.ModelNumber IsNot Nothing AndAlso rad.ModelNumber.Value = r Then Return x
                x += 1
            Next


        Catch ex As Exception

        End Try
        Return -1
    End Function
    Private Sub OTABaudList_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        Update4.Checked = True

    End Sub
    ''' <summary>
    ''' Unmarks every settings group, so nothing is flagged for storing until a control changes
    ''' again.
    ''' </summary>
    Sub ClearUpdateChecks()
        Update1.Checked = False
        Update2.Checked = False
        Update3.Checked = False
        Update4.Checked = False
        Update5.Checked = False
        Update6.Checked = False
        Update7.Checked = False
        Update8.Checked = False
        Update9.Checked = False
        Update10.Checked = False
        UpdatePL1.Checked = False
    End Sub

    Private Sub TOIDbox_MaskInputRejected(sender As System.Object, e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles TOIDbox.MaskInputRejected

    End Sub

    Private Sub AddrMask_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles AddrMask.KeyDown


    End Sub

    ''' <summary>
    ''' Filters keystrokes in the address mask: input is upper-cased, so 'a' passes as 'A', while
    ''' 'g' becomes 'G', is not in the allowed set and is swallowed by setting Handled.
    ''' </summary>
    Private Sub AddrMask_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles AddrMask.KeyPress
        Dim keycode As Char = e.KeyChar
        keycode = UCase(keycode)
        Dim a As Integer = Asc(keycode)
        ' InStr returns the 1-based position, or 0 when absent, and the nonzero result is treated
        ' as True here; Backspace is allowed so the field can still be edited.
        If InStr("1234567890ABCDEF*", keycode) Or keycode = Convert.ToChar(Keys.Back) Then
            Update2.Checked = True

        Else

            e.Handled = True
        End If

    End Sub

    Private Sub AddrMask_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles AddrMask.KeyUp
    End Sub

    Private Sub AddrMask_MaskInputRejected(sender As System.Object, e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles AddrMask.MaskInputRejected

    End Sub

    Private Sub BCLcheck_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles BCLcheck.CheckedChanged
        Update2.Checked = True
    End Sub

    ''' <summary>
    ''' Serial-port controls in this group all mark Update3 so StoreSerialSettings output is flagged
    ''' together.
    ''' </summary>
    Private Sub Serial1BaudList_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles Serial1BaudList.SelectedIndexChanged
        Update3.Checked = True
    End Sub

    Private Sub StopBitsBox_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        Update3.Checked = True
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        Update3.Checked = True
    End Sub

    Private Sub ComParity_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComParity.SelectedIndexChanged
        Update3.Checked = True
    End Sub

    Private Sub HW_Flow_Control_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles HW_Flow_Control.CheckedChanged
        Update3.Checked = True
    End Sub

    Private Sub IOModeCombo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        Update3.Checked = True
    End Sub

    Private Sub SerTimeout_ValueChanged(sender As System.Object, e As System.EventArgs) Handles SerTimeout.ValueChanged
        Update3.Checked = True

    End Sub

    ''' <summary>
    ''' Editing a child label (a frequency) flags both children of its channel; editing a top-level
    ''' node only sets Update1. Failures, such as a channel with fewer than two children, are
    ''' ignored.
    ''' </summary>
    Private Sub FreqTree_AfterLabelEdit(sender As System.Object, e As System.Windows.Forms.NodeLabelEditEventArgs) Handles FreqTree.AfterLabelEdit
        Try
            Update1.Checked = True
            Dim childindex As Int32 = e.Node.Index
            If e.Node.Parent IsNot Nothing Then
                Dim parentindex As Int32 = e.Node.Parent.Index
                FreqTree.Nodes(parentindex).Nodes(0).Checked = True
                FreqTree.Nodes(parentindex).Nodes(1).Checked = True 'set the update checkbox for the receive frequency
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Queues the general-tab features in a fixed order; each argument is a feature object of
    ''' CurrentRadio, not a control value.
    ''' </summary>
    Sub StoreRadioSettings()
        'Store any general settings on the 
        'GENERAL tab

        PutInCommandQueue(CurrentRadio.MyID)

        PutInCommandQueue(CurrentRadio.TOID)

        PutInCommandQueue(CurrentRadio.IDMask)

        PutInCommandQueue(CurrentRadio.ListenID)

        Dim s As String = BoolToInt(BCLcheck.Checked)

        PutInCommandQueue(CurrentRadio.BusyChanLock)

        PutInCommandQueue(CurrentRadio.GroupNumber)

    End Sub

    ''' <summary>
    ''' Only the first serial port is stored; a model with no ports queues nothing.
    ''' </summary>
    Sub StoreSerialSettings()
        If CurrentRadio.ComPorts Is Nothing Then Return
        If CurrentRadio.ComPorts.Count = 0 Then Return
        PutInCommandQueue(CurrentRadio.ComPorts.Item(0).BaudRate)
        PutInCommandQueue(CurrentRadio.ComPorts.Item(0).StopBits)
        PutInCommandQueue(CurrentRadio.ComPorts.Item(0).NumDataBits)
        PutInCommandQueue(CurrentRadio.ComPorts.Item(0).HardwareFlowControl)
        PutInCommandQueue(CurrentRadio.ComPorts.Item(0).Timeout)
        PutInCommandQueue(CurrentRadio.ComPorts.Item(0).Parity)
        PutInCommandQueue(CurrentRadio.ComPorts.Item(0).Echo)

    End Sub
    ''' <summary>
    ''' Two paths depend on whether the Crypto feature has its own command. Without one, the
    ''' keyphrase alone carries the setting: a non-default Crypto value sends the typed phrase,
    ''' otherwise "0" is sent. The length is checked on the text as typed while the trimmed text is
    ''' sent; an out-of-range length only shows a message and queues nothing.
    ''' </summary>
    Sub StoreKeyphrase()
        Try

            If CurrentRadio.Crypto Is Nothing Then Return
            If CurrentRadio.Crypto.Command.Trim.Length = 0 Then
                If CurrentRadio.Crypto.Value <> CurrentRadio.Crypto.FeatureList(0).Value Then
                    If KeyPhrase.Text.Length >= CurrentRadio.Crypto.MinValue And KeyPhrase.Text.Length <= CurrentRadio.Crypto.MaxValue Then
                        PutInCommandQueue("KEYPHRASE", Trim(KeyPhrase.Text))
                    Else
                        MsgBox("Invalid Keyphrase. It must be " + CurrentRadio.Crypto.MinValue.ToString + "-" + CurrentRadio.Crypto.MaxValue.ToString + " characters.")

                    End If
                Else
                    PutInCommandQueue("KEYPHRASE", "0")
                End If
                Return
            End If

            ' With a command, Crypto itself is queued first, then the phrase only when Crypto is
            ' not at its first listed value and the box is not blank, so a blank phrase leaves the
            ' stored one untouched.
            PutInCommandQueue(CurrentRadio.Crypto)

            If CurrentRadio.Crypto.Value <> CurrentRadio.Crypto.FeatureList(0).Value And KeyPhrase.Text.Trim.Length > 0 Then

                If KeyPhrase.Text.Length >= CurrentRadio.Crypto.MinValue And KeyPhrase.Text.Length <= CurrentRadio.Crypto.MaxValue Then

                    PutInCommandQueue("KEYPHRASE", Trim(KeyPhrase.Text))
                Else
                    MsgBox("Invalid Keyphrase. It must be " + CurrentRadio.Crypto.MinValue.ToString + "-" + CurrentRadio.Crypto.MaxValue.ToString + " characters.")

                End If
            End If
        Catch ex As Exception

        End Try

    End Sub


    Sub StoreGPSmodeSetting()
        Try
            If CurrentRadio.GPSfeatures Is Nothing Then Return
            PutInCommandQueue(CurrentRadio.GPSfeatures.GPSmodes, CurrentRadio.GPSfeatures.GPSmodes.Value)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Prefix and NMEA rate come straight from the form controls, while NMEA output and mask come
    ''' from the model. Str gives non-negative numbers a leading space, so a true NMEAout becomes "
    ''' 1" rather than "1".
    ''' </summary>
    Sub StoreGPSsettings()
        If CurrentRadio.GPSfeatures IsNot Nothing Then

            PutInCommandQueue(CurrentRadio.GPSfeatures.WPTprefix, WPLPrefix.Text)
            Dim s As String = Str(BoolToInt(CurrentRadio.GPSfeatures.NMEAout.Value))
            PutInCommandQueue(CurrentRadio.GPSfeatures.NMEAout, s)
            PutInCommandQueue(CurrentRadio.GPSfeatures.NMEArate, NMEArateUD.Value.ToString)
            PutInCommandQueue(CurrentRadio.GPSfeatures.NMEAmask, CurrentRadio.GPSfeatures.NMEAmask.Value.ToString)

        End If


    End Sub
    ''' <summary>
    ''' Does nothing while the repeat-enable control is disabled. In BASIC view the model's
    ''' single-hop and delay values are overwritten with False and 0 before they are queued.
    ''' </summary>
    Sub StoreRepeaterSettings()
        Dim s As String = ""
        Dim sHopl As String = ""
        Dim sHopr As String = ""
        Dim rt As String = ""
        Dim ff As String = ""
        Dim x As Int32
        If RepeatEnable.Enabled = False Then Return
        PutInCommandQueue("ATXR", CurrentRadio.RepeterEnabled.CommandProp)
        If ProgramOperation = viewMODES.BASIC Then
            CurrentRadio.SingleHop.Value = False
            If CurrentRadio.RepeaterDelay IsNot Nothing Then CurrentRadio.RepeaterDelay.Value = 0
        End If
        PutInCommandQueue(CurrentRadio.SingleHop)
        PutInCommandQueue(CurrentRadio.RepeaterDelay)
        For x = 1 To RepeaterGrid.RowCount
            ' Cells are left-padded to four characters, so "12" becomes "0012", and Right keeps
            ' only the last four, so "12345" becomes "2345"; ConvertMask fills the two output
            ' strings it is given by reference.
            s = Strings.Right("0000" + Trim(RepeaterGrid.Item(0, (x - 1)).Value), 4)
            ConvertMask(s, rt, ff)
            s = Strings.Right("0000" + Trim(RepeaterGrid.Item(1, (x - 1)).Value), 4)
            ConvertMask(s, sHopl, sHopr)
            ' Row numbers are 1-based and Trim drops the space Str adds, so the first row gives "1
            ' " followed by the four converted parts and a carriage return.
            PutInCommandQueue("ATX", Trim(Str(x)) + " " + rt + " " + ff + " " + sHopl + " " + sHopr + vbCr)

        Next x

    End Sub

    ''' <summary>
    ''' Thresholds are queued first, then checkbox states are copied into the trigger bits, masks
    ''' are rebuilt, and the three masks are sent as hex. GetTrigCheckBoxes writes into
    ''' CurrentRadio, so the masks match the checkboxes only when rad is CurrentRadio; an exception
    ''' stops the remaining commands.
    ''' </summary>
    Sub StoreTrigSettings(ByRef rad As TornetoModel)
        If rad.GPSfeatures Is Nothing Then Return
        Try

            PutInCommandQueue(rad.GPSfeatures.TrigDx)

            PutInCommandQueue(rad.GPSfeatures.TrigSpeed)
            PutInCommandQueue(rad.GPSfeatures.ProxTrigger)
            GetTrigCheckBoxes() 'Read all the new trigger settings from the checkboxlist
            rad.GPSfeatures.BuildTrigMasks()


            Dim hextrig As String = IntToHex(rad.GPSfeatures.TrigMask)
            PutInCommandQueue("TRIGBITS", hextrig)
            hextrig = IntToHex(rad.GPSfeatures.TrigPol)
            PutInCommandQueue("TRIGPOL", hextrig)
            hextrig = IntToHex(rad.GPSfeatures.TrigEx)
            PutInCommandQueue("TRIGEX", hextrig)
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Pairs trigger bit x with checked list x and stops at whichever list is shorter. A checked
    ''' item at position 0–3 sets NOTUSED, ACTIVEHIGH, ACTIVELOW or EXCEPTION in that order; other
    ''' positions and lists with nothing checked leave the bit unchanged, and if several items are
    ''' checked the last one wins.
    ''' </summary>
    Sub GetTrigCheckBoxes()
        Try


            Dim cb As System.Windows.Forms.CheckedListBox
            Dim cx As Int32
            Dim co As Object
            Dim cs As String

            If CurrentRadio.GPSfeatures Is Nothing Then Return
            If CurrentRadio.GPSfeatures.TrigBits Is Nothing Then Exit Sub

            For x As Int32 = 0 To CurrentRadio.GPSfeatures.TrigBits.Count - 1
                cx = 0
                If x >= TrigCLBs.Count Then Exit For
                cb = TrigCLBs.Item(x)
                For Each co In cb.CheckedItems
                    cx = cb.Items.IndexOf(co)
                    cs = cx.ToString()
                    If cx >= 0 Then
                        Select Case cx
                            Case 0
                                CurrentRadio.GPSfeatures.TrigBits(x).value = BITFUNCTION.NOTUSED
                            Case 1
                                CurrentRadio.GPSfeatures.TrigBits(x).value = BITFUNCTION.ACTIVEHIGH
                            Case 2
                                CurrentRadio.GPSfeatures.TrigBits(x).value = BITFUNCTION.ACTIVELOW
                            Case 3
                                CurrentRadio.GPSfeatures.TrigBits(x).value = BITFUNCTION.EXCEPTION
                        End Select
                    End If
                Next

            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Needs both TDMA and GPS features; DATAMUTE is looked up by name and queued before the rate
    ''' and slot values.
    ''' </summary>
    Sub StoreTDMAsettings()
        Try
            If CurrentRadio.TDMAsettings Is Nothing Then Return
            If CurrentRadio.GPSfeatures Is Nothing Then Return

            Dim d As Feature = CurrentRadio.GetFeature("DATAMUTE")
            PutInCommandQueue(d)
            PutInCommandQueue(CurrentRadio.GPSfeatures.TXrate)
            PutInCommandQueue(CurrentRadio.GPSfeatures.IDLErate)
            PutInCommandQueue(CurrentRadio.TDMAsettings.EpochTime)
            PutInCommandQueue(CurrentRadio.TDMAsettings.SlotNumber)
            PutInCommandQueue(CurrentRadio.TDMAsettings.SlotQuantity)
            PutInCommandQueue(CurrentRadio.TDMAsettings.SlotTime)

        Catch ex As Exception

        End Try

    End Sub

    Sub StoreManDown()
        ' Str adds a leading space to non-negative numbers, so a timer value of 30 is sent as "
        ' 30".
        PutInCommandQueue("MANDOWN", Str(ManDownTimer.Value))
    End Sub

    ''' <summary>
    ''' Any exception silently ends the routine, so features after the one that failed are not
    ''' queued.
    ''' </summary>
    Sub StoreAdvancedSettings()
        Try
            If CurrentRadio.ComPorts IsNot Nothing Then
                If CurrentRadio.ComPorts.Count > 0 Then

                    PutInCommandQueue(CurrentRadio.ComPorts.Item(0).IOmode)
                End If
            End If

            PutInCommandQueue(CurrentRadio.LEDmodes)

            PutInCommandQueue(CurrentRadio.RemoteAccess)


            PutInCommandQueue(CurrentRadio.RFpowerSetting)
            PutInCommandQueue(CurrentRadio.MaxPacketSize)
            PutInCommandQueue(CurrentRadio.OTAbaud)
            PutInCommandQueue(CurrentRadio.SleepModes)
            PutInCommandQueue(CurrentRadio.CDthreshold)

            PutInCommandQueue(CurrentRadio.ComPorts.Item(0).CDOperation)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Channel x maps to tree node x-1 and is stored when its first child is checked or StoreAll is
    ''' set. Each stored channel queues a channel select, RX and TX, and a bandwidth of N or W when
    ''' it is known and the model allows IF programming. Check marks are cleared only when
    ''' GetFrequency succeeds.
    ''' </summary>
    Sub StoreFrequencies(ByVal StoreAll As Boolean)
        'this routine will find any frequency settings that need to be stored according to the update checkbox of each channel
        'it will put the settings of each marked channel in the CommandQueue

        If CurrentRadio Is Nothing Then Exit Sub
        If CurrentRadio.Channel Is Nothing Then Exit Sub
        Dim p As Frequency
        Dim s As String
        For x As Int32 = 1 To FreqTree.Nodes.Count

            If (FreqTree.Nodes(x - 1).Nodes(0).Checked = True) Or StoreAll Then
                p = Nothing
                If CurrentRadio.GetFrequency(x, p) AndAlso p IsNot Nothing Then

                    PutInCommandQueue(CurrentRadio.Channel.Command, p.ChannelNumber.ToString())
                    PutInCommandQueue(Frequency.RXCommand, p.RXfreq.ToString())
                    PutInCommandQueue(Frequency.TXCommand, p.TXfreq.ToString())
                    If (p.Bandwidth <> Frequency.BANDWIDTHTYPES.UNKNOWN) And CurrentRadio.IFprogrammable Then
                        If p.Bandwidth = Frequency.BANDWIDTHTYPES.NARROW Then PutInCommandQueue(CurrentRadio.CommandIFBW, "N")
                        If p.Bandwidth = Frequency.BANDWIDTHTYPES.WIDE Then PutInCommandQueue(CurrentRadio.CommandIFBW, "W")
                    End If
                    FreqTree.Nodes(x - 1).Nodes(0).Checked = False 'clear the checkmark
                    FreqTree.Nodes(x - 1).Nodes(1).Checked = False 'clear the checkmark

                End If
                s = Trim(Str(FreqTree.Nodes(x - 1).Nodes(0).Text)) 'get the frequency value

            End If
        Next
        ' Reselects the current channel last, so storing channels 2 and 5 while 3 is selected
        ' queues 2, its frequencies, 5, its frequencies, then 3; this runs even when no channel
        ' was stored.
        PutInCommandQueue(CurrentRadio.Channel.Command, CurrentRadio.Channel.Value.ToString)
    End Sub

    Private Sub MyIDBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles MyIDBox.TextChanged

        ' Mirrors the unit ID into UnitIdText as it is typed.
        UnitIdText.Text = MyIDBox.Text
    End Sub

    Private Sub MyIDBox_Validated(sender As System.Object, e As System.EventArgs) Handles MyIDBox.Validated

        ' Normalised through ForceHexString once the field is validated, then the addressing group
        ' is marked.
        MyIDBox.Text = ForceHexString(MyIDBox.Text)
        Update2.Checked = True

    End Sub


    ''' <summary>
    ''' Marks every group, and both children of every channel node.
    ''' </summary>
    Private Sub StoreAllBut_Click(sender As System.Object, e As System.EventArgs) Handles StoreAllBut.Click
        Update1.Checked = True
        Update2.Checked = True
        Update3.Checked = True
        Update4.Checked = True
        Update5.Checked = True
        Update6.Checked = True
        Update7.Checked = True
        Update8.Checked = True
        Update9.Checked = True
        Update10.Checked = True
        UpdatePL1.Checked = True

        ' Assumes each channel node has at least two children, the same layout StoreFrequencies
        ' reads.
        For x As Int32 = 0 To (FreqTree.Nodes.Count - 1)
            FreqTree.Nodes(x).Nodes(0).Checked = True
            FreqTree.Nodes(x).Nodes(1).Checked = True 'set the update checkbox for the receive frequency

        Next x
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub Label24_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Rounds the TX rate down to a multiple of Increment: 250 with Increment 100 gives Int(2.5)=2,
    ''' so 200. A positive value below one increment rounds to 0 and is replaced with the frame
    ''' time; assigning Value raises this handler again, which then finds a value already rounded.
    ''' </summary>
    Private Sub TXrateUD_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXrateUD.ValueChanged
        Update6.Checked = True
        Dim m As Int32
        Try
            'following code forces TX rate to be a multiple of the increment value
            If (TXrateUD.Value > 0) Then
                m = (TXrateUD.Increment * Int((TXrateUD.Value / TXrateUD.Increment)))
                If m = 0 Then m = FrameTime.Value
            Else
                m = 0

            End If
            'check to make sure nothing is out of range
            If m >= 0 Then
                TXrateUD.Value = m
            End If
        Catch ex As Exception
            ' If assigning the rounded value throws, such as when it is outside the control's
            ' range, the frame time is used.
            TXrateUD.Value = FrameTime.Value

        End Try

        Try
            ValidateSettings()

            ' Zero is allowed; any other rate below the TDMA frame time only produces a warning,
            ' and the value is kept.
            If TXrateUD.Value < FrameTime.Value And TXrateUD.Value <> 0 Then
                MsgBox("TX Rate cannot be less than the TDMA Frame Time." + vbCr + "Decrease Frame Time or increase TX Rate")
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PositionGroup_Enter(sender As System.Object, e As System.EventArgs) Handles PositionGroup.Enter

    End Sub

    Private Sub TrigDXbox_ValueChanged(sender As System.Object, e As System.EventArgs) Handles TrigDXbox.ValueChanged
        Update8.Checked = True

    End Sub

    Private Sub TrigSpeedUD_ValueChanged(sender As System.Object, e As System.EventArgs) Handles TrigSpeedUD.ValueChanged
        Update8.Checked = True

    End Sub

    Private Sub ProxTrigger_ValueChanged(sender As System.Object, e As System.EventArgs) Handles ProxTrigger.ValueChanged
        Update8.Checked = True
    End Sub

    ''' <summary>
    ''' Makes the list act like a set of radio buttons. ItemCheck fires before the change takes
    ''' effect, and unchecking the others raises ItemCheck again, which the static flag ignores.
    ''' Setting NewValue to Checked means clicking an item that is already checked leaves it
    ''' checked.
    ''' </summary>
    Private Sub TrigCheckBox_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles In0List.ItemCheck
        Static IsRecursing As Boolean = False 'prevents recursive calls to itemcheck (which it does)

        If IsRecursing Then Exit Sub  'no recursing
        IsRecursing = True    'set to avoid recursion
        Dim checkedItem As Integer = e.Index 'gets which item just got checked
        Dim p As System.Windows.Forms.CheckedListBox = CType(sender, CheckedListBox)

        Dim i As Integer

        Try
            ' A copy is walked, because unchecking changes CheckedIndices (Mono throws on that).
            For Each i In p.CheckedIndices.Cast(Of Integer).ToArray 'clears all checkboxes
                p.SetItemCheckState(i, CheckState.Unchecked)
            Next 'i

            e.NewValue = CheckState.Checked  'checks this one that was checked
            Update8.Checked = True
        Catch ex As Exception

        End Try

        IsRecursing = False  'recursion flag, set to false
    End Sub

    Private Sub TOIDbox_Validated(sender As System.Object, e As System.EventArgs) Handles TOIDbox.Validated

        ' Validated runs after focus leaves the box, so the hex normalisation happens once per
        ' edit rather than on each keystroke.
        TOIDbox.Text = ForceHexString(TOIDbox.Text)
        Update2.Checked = True
    End Sub

    ''' <summary>
    ''' Selects the receive-mode button from the mask text, ignoring case: "ffff" selects RXme.
    ''' While the mask is hidden, more patterns count as receive-all ("0", "1000", "0000", "F000",
    ''' "****", "*") than while it is shown ("0000" and "****"); any other text leaves both buttons
    ''' unchanged.
    ''' </summary>
    Private Sub AddrMask_TextChanged(sender As System.Object, e As System.EventArgs) Handles AddrMask.TextChanged
        Update2.Checked = True
        If AddrMask.Visible = False Then


            If AddrMask.Text.ToUpper() = "FFFF" Then
                RXmeButton.Checked = True
            End If
            If AddrMask.Text.ToUpper() = "0" Or AddrMask.Text.ToUpper() = "1000" Or AddrMask.Text.ToUpper() = "0000" Or AddrMask.Text.ToUpper() = "F000" Or AddrMask.Text.ToUpper() = "****" Or AddrMask.Text.ToUpper() = "*" Then
                RXallButton.Checked = True
            End If
        Else
            If AddrMask.Text.ToUpper() = "FFFF" Then
                RXmeButton.Checked = True
            End If

            If AddrMask.Text.ToUpper() = "0000" Or AddrMask.Text.ToUpper() = "****" Then
                RXallButton.Checked = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Upper-cases the input, keeps 1–9 and A–F, turns '0' and '*' into '0' and drops everything
    ''' else: "a*1z" becomes "A01", and an empty string gives an empty mask.
    ''' </summary>
    Private Function MakeMask(ByVal m As String) As String
        Dim MaskChar As Char
        Dim strMask As String
        If m.Length > 0 Then
            m = m.ToUpper
            strMask = ""
            For x As Int32 = 1 To m.Length
                MaskChar = Mid(m, x, 1)
                If InStr("123456789ABCDEF", MaskChar) Then 'see if this is a valid character for an ID
                    strMask = strMask + MaskChar
                ElseIf InStr("0*", MaskChar) Then 'it must be a convertable char
                    strMask = strMask + "0"
                End If

            Next x
        Else
            strMask = ""
        End If
        MakeMask = strMask

    End Function

    Private Sub AddrMask_Validated(sender As System.Object, e As System.EventArgs) Handles AddrMask.Validated
        ' ForceHexString normalises the mask after editing; the TextChanged handler then runs
        ' again on the new text and updates the receive-mode buttons.
        AddrMask.Text = ForceHexString(AddrMask.Text)
        Update2.Checked = True

    End Sub

    ''' <summary>
    ''' Data-bit count is one of the serial settings, so it marks Update3 like the other port
    ''' controls.
    ''' </summary>
    Private Sub NumDataBits_ValueChanged(sender As System.Object, e As System.EventArgs) Handles NumDataBits.ValueChanged
        Update3.Checked = True
    End Sub



End Class
