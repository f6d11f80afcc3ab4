' Loads one radio model's settings into the manager form and records which radio models the
' program knows. BuildFeatureTabs passes each setting of the given model to an Initialize helper;
' the helper's Boolean result decides whether the matching label is shown. The method then
' enables, shows or hides whole groups and tab pages, depending on which feature sets of the model
' (serial ports, repeater, personal locator, GPS, TDMA) are non-Nothing. View-mode rules for BASIC
' and EXPERT are applied last, so they override the earlier visibility settings, and then the
' previously selected tab is restored. The firmware version and band limits come from CurrentRadio
' rather than the model passed in, and the method stores results in the form-level fields
' TotalRepeaterEntries, TrigCLBs and CommandModeTimeout. InitializeRadioList rebuilds MyRadios
' from six Model routines, and the firmware menu handler runs the three update steps in sequence.
Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    '#######################################################################################################################################################################

    'Display user menus for each feature implemented on this unit

    '####################################################################################################################################################################
    Public Sub BuildFeatureTabs(ByVal Rad As TornetoModel)
        ' Only the first entry of Rad.ComPorts is loaded into the serial controls, and CompPort
        ' points to that entry.
        Dim CompPort As SerialComPort
        Dim KeepTab As Integer
        Dim Shown As Boolean

        ' Saves the selected tab index because the refresh sequence at the end switches to tab 0
        ' and must return the user to this tab.
        KeepTab = Interaction.SelectedIndex


        ' VB's And evaluates both sides, so VersionIsAtLeast runs even when the version string is
        ' blank. The box turns green only when the version is non-blank after trimming and is not
        ' below MinBootRev.
        If VersionIsAtLeast(CurrentRadio.FirmwareVersion.Value, CurrentRadio.MinBootRev) And CurrentRadio.FirmwareVersion.Value.Trim.Count > 0 Then
            VersionBox.BackColor = Color.LightGreen
        Else
            VersionBox.BackColor = Color.White
        End If

        '##########################################################################################################################################################

        ' GENERIC RAD
        '##########################################################################################################################################################

        ' Each label follows its initializer's result. A control's Visible reads False while its
        ' tab is not shown, so it cannot be copied into the label.
        MYIDlabel.Visible = InitializeHexTextBox(MyIDBox, Rad.MyID)

        TOIDlabel.Visible = InitializeHexTextBox(TOIDbox, Rad.TOID)

        AddrMaskLabel.Visible = InitializeHexTextBox(AddrMask, Rad.IDMask)

        ListenIDlabel.Visible = InitializeHexTextBox(ListenAddr, Rad.ListenID)

        InitializeCheckboxFeature(BCLcheck, Rad.GetFeature("ATBC"), False)
        InitializeCheckboxFeature(HW_Flow_Control, Rad.GetFeature("ATCH"), False)
        RemoteAccessCheck.Visible = InitializeCheckboxFeature(RemoteAccessCheck, Rad.GetFeature("ATRV"), True)


        InitializeCheckboxFeature(DataMuteCheck, Rad.GetFeature("DATAMUTE"), False)

        CarrDetLabel.Visible = InitializeUpDnIntFeature(CarrDetectLevel, Rad.CDthreshold)

        MaxPacketLabel.Visible = InitializeUpDnIntFeature(MaxPacket, Rad.MaxPacketSize)

        InitializeCheckboxFeature(BCLcheck, Rad.BusyChanLock, False)
        InitializeCheckboxFeature(RemoteAccessCheck, Rad.RemoteAccess, True)


        '####################################################################################################################################
        ' serial port 
        '###################################################################################################################### 
        If Rad.ComPorts IsNot Nothing Then
            ' Nothing and an empty list are handled differently: when ComPorts is Nothing the
            ' serial group is left as it was, and when it is empty the group is disabled.
            If Rad.ComPorts.Count > 0 Then
                SerialPortGroup.Enabled = True
                SerialPortGroup.Visible = True

                CompPort = Rad.ComPorts(0)
                SerialBaudLabel.Visible = InitializeDropCombo(Serial1BaudList, CompPort.BaudRate)


                ParityLabel.Visible = InitializeDropCombo(ComParity, CompPort.Parity)
                InitializeCheckboxFeature(HW_Flow_Control, CompPort.HardwareFlowControl, False)
                InitializeCheckboxFeature(CharEcho, CompPort.Echo, False)
                ' Shown holds one result so the timeout label and its units label appear or
                ' disappear together.
                Shown = InitializeUpDnIntFeature(SerTimeout, CompPort.Timeout)
                SerTimeoutLabel.Visible = Shown
                SerTimeoutUnits.Visible = Shown
                DataBitsLabel.Visible = InitializeUpDnIntFeature(NumDataBits, CompPort.NumDataBits)
                StopBitsLabel.Visible = InitializeUpDnIntFeature(StopBitsUD, CompPort.StopBits)

                ' Rad.ComPorts(0) is the same entry as CompPort, so these controls also describe
                ' the first port.
                CDoperationLabel.Visible = InitializeDropCombo(CDoperationCombo, Rad.ComPorts(0).CDOperation)

                Shown = InitializeUpDnIntFeature(CTSthresholdUD, Rad.ComPorts(0).CTSthreshold)
                CTSthresholdLabel.Visible = Shown
                CTSthrLabel.Visible = Shown

                IOModeLabel.Visible = InitializeDropCombo(IOModeCombo, Rad.ComPorts(0).IOmode)
            Else
                ' Only Enabled changes here, and the unconditional SerialPortGroup.Enabled = True
                ' further down sets it back to True before the method returns.
                SerialPortGroup.Enabled = False

            End If
        End If

        '########################################################################################################################################################################

        InitializeUpDnIntFeature(ChannelNumber, Rad.Channel)

        '########################################################################################################################################################################

        PositionCombo(ModelNumBox, Rad.ModelNumber.Value)


        '#########################################################################################################################################################################
        ' OTA
        '#########################################################################################################################################################################        
        OTAlabel.Visible = InitializeDropCombo(OTABaudList, Rad.OTAbaud)

        '#########################################################################################################################################################################
        ' crypto
        '##########################################################################################################################################################################
        EncryptionLabel.Visible = InitializeDropCombo(EncryptionDD, Rad.Crypto)

        '########################################################################################################################################################################
        ' LEDs
        '###########################################################################################################################################################
        LEDlabel.Visible = InitializeDropCombo(LEDcombo, Rad.LEDmodes)

        '########################################################################################################################################################
        ' sleep
        '###########################################################################################################################################################
        SleepModeLabel.Visible = InitializeDropCombo(SleepModeListBox, Rad.SleepModes)

        '############################################################################################################
        ' power settign
        '############################################################################################################
        POlabel.Visible = InitializeUpDnIntFeature(PowerOutputSetting, Rad.RFpowerSetting)

        '###########################################################################################################
        ' GROUP
        GroupLabel.Visible = InitializeUpDnIntFeature(GroupNum, Rad.GroupNumber)


        '############################################################################################################################################# 
        'REPEATER
        '############################################################################################################################################
        If Rad.Repeater IsNot Nothing Then
            ' This form-level field holds the repeater table size, and it is zero when the model
            ' has no repeater.
            TotalRepeaterEntries = Rad.Repeater.TableEntries.Count
        Else
            TotalRepeaterEntries = 0
        End If

        'this only works if the repeater enable bin feature is run first as its used in populating the table
        SetCheckboxBinFeature(RepeatEnable, Rad.RepeterEnabled, False)
        SetCheckboxBinFeature(SingleHopCB, Rad.SingleHop, False)

        RptDelayLabel.Visible = InitializeUpDnIntFeature(RepeaterDelayUD, Rad.RepeaterDelay)

        ' The warning appears only when repeating is switched on while the form is in BASIC view,
        ' where the repeater grid stays hidden.
        If Rad.RepeterEnabled.Value = True And ProgramOperation = viewMODES.BASIC Then
            RepeaterWarningBox.Visible = True
        Else
            RepeaterWarningBox.Visible = False
        End If


        ' These groups are enabled whatever the model contains, and they are enabled again after
        ' the TDMA section.
        FreqGroup.Enabled = True
        OTAgroup.Enabled = True
        AdvancedGroup1.Enabled = True


        ' The encryption group stays visible in both branches, so a model without Crypto shows the
        ' group disabled instead of removing it.
        If Rad.Crypto IsNot Nothing Then
            EncryptionGroup.Enabled = True
            EncryptionGroup.Visible = True
        Else
            EncryptionGroup.Enabled = False
            EncryptionGroup.Visible = True
        End If

        ' The personal-locator group is enabled and shown, and the man-down timer loaded, only
        ' when the model has PersonalLocFeatures.
        If Rad.PersonalLocFeatures IsNot Nothing Then
            Interaction.TabPages("PLtab").show()
            PLGroupBox.Enabled = True
            PLGroupBox.Visible = True
            InitializeUpDnIntFeature(ManDownTimer, Rad.PersonalLocFeatures.ManDownTime)
            Interaction.TabPages("PLtab").Show()
            OFFbutton.Visible = True
        Else
            Interaction.TabPages("PLtab").hide()
            Interaction.TabPages("PLtab").Hide()
            PLGroupBox.Visible = False
            PLGroupBox.Enabled = False
            OFFbutton.Visible = False
        End If

        Dim j As Integer
        Dim strTemp1, strTemp2 As String
        Dim ListPopulator() As String

        If Rad.Repeater IsNot Nothing Then
            If Rad.Repeater.TableEntries IsNot Nothing Then
                RepeatEnable.Checked = Rad.RepeterEnabled.Value
                RepeatEnable.Visible = True
                RepeatEnable.Enabled = True
                RepeaterGrid.Enabled = True
                ' The grid is shown only when the table has entries; the view-mode line near the
                ' end then sets Visible again.
                RepeaterGrid.Visible = Rad.Repeater.TableEntries.Count > 0


                ' The old rows are removed first so that rebuilding for another model, or
                ' rebuilding twice, does not leave duplicate rows.
                RepeaterGrid.Rows.Clear()
                ' An exception while filling the grid is caught and ignored, so the grid keeps
                ' whatever rows were added before the failure.
                Try
                    If Rad.Repeater.TableEntries.Count > 0 Then
                        For j = 0 To Rad.Repeater.TableEntries.Count - 1
                            ' Each table entry becomes one row of two cells, From first and To
                            ' second, and each cell is built from an ID and its mask. For example,
                            ' three table entries give three rows.
                            strTemp1 = MakeRepeaterEntry(Rad.Repeater.TableEntries(j).ToID, Rad.Repeater.TableEntries(j).ToMask)
                            strTemp2 = MakeRepeaterEntry(Rad.Repeater.TableEntries(j).FromID, Rad.Repeater.TableEntries(j).FromMask)
                            ListPopulator = New String() {strTemp2, strTemp1}
                            RepeaterGrid.Rows.Add(ListPopulator)
                        Next
                        ' After filling, the grid is put into cell selection mode and its
                        ' selection is cleared, so no cell starts out highlighted.
                        RepeaterGrid.SelectionMode = DataGridViewSelectionMode.CellSelect
                        RepeaterGrid.ClearSelection()
                    End If

                Catch ex As Exception

                End Try
            End If
        Else
            ' The grid and enable box are hidden only when Repeater is Nothing; when Repeater
            ' exists but TableEntries is Nothing, their state is left unchanged.
            RepeaterGrid.Visible = False
            RepeaterGrid.Enabled = False
            RepeatEnable.Visible = False
            RepeatEnable.Enabled = False
        End If


        '############################################################################################################################################
        'FREQ RANGE
        '################################################################################################################################################
        BuildFreqTree(Rad)


        'GPS stuff
        'check for any positon features
        If Rad.GPSfeatures IsNot Nothing Then
            ' Here the GPS groups need both GPSfeatures and GPSmodes. The next block sets the same
            ' Enabled and Visible properties from GPSfeatures alone, so its values are the ones
            ' that remain.
            If Rad.GPSfeatures.GPSmodes IsNot Nothing Then
                PositionGroup.Enabled = True
                GPSfunctionGroup.Enabled = PositionGroup.Enabled
                GPSmodeGroup.Enabled = PositionGroup.Enabled
                GPSfunctionGroup.Enabled = PositionGroup.Enabled
                PositionGroup.Visible = True
                GPSmodeGroup.Visible = True
                GPSfunctionGroup.Visible = True
                DigInBox.Visible = True
            Else
                PositionGroup.Enabled = False
                GPSfunctionGroup.Enabled = False
                GPSmodeGroup.Enabled = False
                GPSfunctionGroup.Enabled = False
                PositionGroup.Visible = False
                GPSmodeGroup.Visible = False
                GPSfunctionGroup.Visible = False
                DigInBox.Visible = False
            End If
        Else
            PositionGroup.Enabled = False
            GPSfunctionGroup.Enabled = False
            GPSmodeGroup.Enabled = False
            GPSfunctionGroup.Enabled = False
            PositionGroup.Visible = False
            GPSmodeGroup.Visible = False
            GPSfunctionGroup.Visible = False
            DigInBox.Visible = False
        End If

        ' With any GPS features present, all GPS groups and the GX tab are turned on, and each GPS
        ' setting is loaded into its control.
        If Rad.GPSfeatures IsNot Nothing Then
            PositionGroup.Enabled = True
            GPSmodeGroup.Enabled = True
            GPSfunctionGroup.Enabled = True
            PositionGroup.Visible = True
            GPSmodeGroup.Visible = True
            GPSfunctionGroup.Visible = True
            DigInBox.Visible = True
            Interaction.TabPages("GXtab").Show()
            'the GPS modes
            InitializeDropCombo(GPSmode, Rad.GPSfeatures.GPSmodes)

            'then everything else
            InitializeTextBox(WPLPrefix, Rad.GPSfeatures.WPTprefix)
            InitializeUpDown(NMEArateUD, Rad.GPSfeatures.NMEArate)
            InitializeUpDown(TXrateUD, Rad.GPSfeatures.TXrate)
            InitializeUpDown(IdleRate, Rad.GPSfeatures.IDLErate)
            ProxTriggerLabel.Visible = InitializeUpDown(ProxTrigger, Rad.GPSfeatures.ProxTrigger)

            TrigDXlabel.Visible = InitializeUpDown(TrigDXbox, Rad.GPSfeatures.TrigDx)

            TrigSpeedLabel.Visible = InitializeUpDown(TrigSpeedUD, Rad.GPSfeatures.TrigSpeed)

            'Initialize the list of names for each trigger variable
            In0List.Items.Clear()
            ' The four input choices are rebuilt on every call, and the Clear above stops them
            ' from piling up across calls.
            In0List.Items.Add("Unused")
            In0List.Items.Add("Active +")
            In0List.Items.Add("Active -")
            In0List.Items.Add("Exception")


            ' TrigCLBs is rebuilt only when at least one trigger bit exists. It always starts with
            ' In0List and then adds Trig1CLB and Trig2CLB according to the bit count, up to three
            ' boxes. For example, a count of 2 lists In0List and Trig1CLB and hides Trig2CLB and
            ' its caption.
            If Rad.GPSfeatures.TrigBits.Count > 0 Then
                TrigCLBs = New List(Of CheckedListBox)
                TrigCLBs.Clear()
                Dim ClbTemp As New CheckedListBox
                '0 always
                ClbTemp = In0List
                ' Removing the handler before adding it keeps exactly one ItemCheck subscription
                ' when this method runs again; RemoveHandler does nothing if the handler was not
                ' attached.
                RemoveHandler ClbTemp.ItemCheck, AddressOf TrigCheckBox_ItemChecked
                AddHandler ClbTemp.ItemCheck, AddressOf TrigCheckBox_ItemChecked
                TrigCLBs.Add(ClbTemp)

                'check for the rest
                If Rad.GPSfeatures.TrigBits.Count >= 2 Then
                    ClbTemp = New CheckedListBox
                    ClbTemp = Trig1CLB

                    ClbTemp.Visible = True
                    RemoveHandler ClbTemp.ItemCheck, AddressOf TrigCheckBox_ItemChecked
                    AddHandler ClbTemp.ItemCheck, AddressOf TrigCheckBox_ItemChecked
                    TrigCLBs.Add(ClbTemp)
                    In1text.Visible = True
                Else
                    Trig1CLB.Visible = False
                    In1text.Visible = False
                End If


                If Rad.GPSfeatures.TrigBits.Count >= 3 Then
                    ClbTemp = New CheckedListBox
                    ClbTemp = Trig2CLB
                    ClbTemp.Visible = True
                    RemoveHandler ClbTemp.ItemCheck, AddressOf TrigCheckBox_ItemChecked
                    AddHandler ClbTemp.ItemCheck, AddressOf TrigCheckBox_ItemChecked
                    TrigCLBs.Add(ClbTemp)
                    In2Text.Visible = True
                Else
                    Trig2CLB.Visible = False
                    In2Text.Visible = False
                End If

                ' ShowTrigBitInfo is called after TrigCLBs holds every box that is in use for this
                ' model.
                ShowTrigBitInfo(Rad)

            End If


            ' The NMEA mask is loaded for any model with GPS features, even when it has no trigger
            ' bits.
            InitializeCheckedListFeatures(NMEAListBox, Rad.GPSfeatures.NMEAmask)
        Else
            ' The GPS groups are disabled and the GX tab hidden; their Visible values were already
            ' set to False by the earlier GPS block.
            PositionGroup.Enabled = False
            GPSmodeGroup.Enabled = False
            GPSfunctionGroup.Enabled = False
            DigInBox.Visible = False
            Interaction.TabPages("GXtab").Hide()
        End If

        '############################################################################################################################################
        'TDMA
        '##############################################################################################################################################
        If Rad.TDMAsettings IsNot Nothing Then
            ' The TDMA group is enabled and its four values are loaded only when the model has
            ' TDMA settings; otherwise the group is only disabled.
            TDMAsettings.Enabled = True
            SlotTimeLabel.Visible = InitializeUpDown(SlotTimeBox, Rad.TDMAsettings.SlotTime)

            TDMAtimeLabel.Visible = InitializeUpDown(FrameTime, Rad.TDMAsettings.EpochTime)

            SlotQtyCaption.Visible = InitializeUpDown(SlotQty, Rad.TDMAsettings.SlotQuantity)

            SlotNumLabel.Visible = InitializeUpDown(SlotNumber, Rad.TDMAsettings.SlotNumber)

        Else
            TDMAsettings.Enabled = False
        End If

        'group always enabled
        AdvancedGroup1.Enabled = True
        FreqGroup.Enabled = True
        OTAgroup.Enabled = True
        ' This runs even when ComPorts was empty, so the serial group ends up enabled in every
        ' case.
        SerialPortGroup.Enabled = True

        ' Both band edges must be positive. For example, lower 450 and upper 470 give "Band:
        ' 450MHz - 470MHz" and the label text "450-470". When the test fails, FreqRangeText keeps
        ' its previous text.
        If CurrentRadio.LowerBandFreq.IntValue > 0 And CurrentRadio.UpperBandFreq.IntValue > 0 Then
            FreqRangeText.Text = "Band: " & CurrentRadio.LowerBandFreq.Value & "MHz - " & CurrentRadio.UpperBandFreq.Value & "MHz"
            FreqRangeText.ForeColor = Color.Black
            BandFreqLabel.Enabled = True
            BandFreqLabel.Visible = True
            BandFreqLabel.Text = CurrentRadio.LowerBandFreq.Value & "-" & CurrentRadio.UpperBandFreq.Value
        Else
            BandFreqLabel.Enabled = False
            BandFreqLabel.Visible = False
            BandFreqLabel.Text = ""
        End If


        ' Outside EXPERT view, the radio buttons are set from the mask: "0000" selects receive-all
        ' and any other value selects RXme. In EXPERT view neither button is changed.
        If ProgramOperation <> viewMODES.EXPERT Then
            If Rad.IDMask.Value = "0000" Then
                RXallButton.Checked = True

            Else
                RXmeButton.Checked = True
            End If
        End If

        ' The view-mode lines come after all the feature checks, so they override earlier
        ' visibility, for example the repeater grid's row-count rule and the mask label set at the
        ' top.
        WMXMenuItem.Visible = ProgramOperation = viewMODES.EXPERT
        RepeatCaption.Visible = ProgramOperation = viewMODES.EXPERT
        RepeaterGrid.Visible = ProgramOperation = viewMODES.EXPERT
        PingResult.Visible = False

        ' The two receive buttons appear only in BASIC view, and the address mask box and its
        ' label are hidden only in BASIC view.
        RXallButton.Visible = ProgramOperation = viewMODES.BASIC
        RXmeButton.Visible = ProgramOperation = viewMODES.BASIC
        AddrMask.Visible = Not ProgramOperation = viewMODES.BASIC
        AddrMaskLabel.Visible = Not ProgramOperation = viewMODES.BASIC
        If Rad.CommandModeTimeout IsNot Nothing Then
            ' The stored value is divided by 1000 and CInt rounds to the nearest even integer, so
            ' 30000 gives 30 and 2500 gives 2. A model without this setting gets 60.
            CommandModeTimeout = CInt(Rad.CommandModeTimeout.Value / 1000)
        Else
            CommandModeTimeout = 60
        End If

        ' The selection is moved to the first tab, the tab control and form are repainted, and
        ' then the saved index is restored, so the user ends on the tab they had open.
        Interaction.SelectedIndex = 0
        Interaction.Refresh()
        Me.Refresh()
        Interaction.SelectedIndex = KeepTab
        Me.Refresh()

    End Sub

    Public Sub InitConfigWindows(ByVal Prod As Integer)

    End Sub

    ''' <summary>
    ''' MyRadios is cleared first so repeated calls do not duplicate entries. Each of the six models
    ''' is a new instance, filled in by its Model routine before it is added, so no two list entries
    ''' share an object.
    ''' </summary>
    Friend Sub InitializeRadioList()

        MyRadios.Clear()
        Dim RadioToAdd As TornetoModel

        RadioToAdd = New TornetoModel
        ModelRVM7(RadioToAdd)
        MyRadios.Add(RadioToAdd)

        RadioToAdd = New TornetoModel
        ModelRVM7GX(RadioToAdd)
        MyRadios.Add(RadioToAdd)

        RadioToAdd = New TornetoModel
        ModelSM(RadioToAdd)
        MyRadios.Add(RadioToAdd)

        RadioToAdd = New TornetoModel
        ModelM8(RadioToAdd)
        MyRadios.Add(RadioToAdd)

        RadioToAdd = New TornetoModel
        ModelPL(RadioToAdd)
        MyRadios.Add(RadioToAdd)

        RadioToAdd = New TornetoModel
        ModelPT(RadioToAdd)
        MyRadios.Add(RadioToAdd)

    End Sub

    Private Sub UpdateFirmwareToolStripMenuItem_Click(ByVal sender As System.Object, _
      ByVal e As System.EventArgs) Handles UpdateFirmwareToolStripMenuItem.Click

        ' The steps run in order. An exception in any of them skips the remaining steps and is
        ' shown in a message box.
        Try

            MyFirmwareUpdate.InitializeForms()

            MyFirmwareUpdate.GetFileName()

            MyFirmwareUpdate.ReadBinFromFile()
        Catch ex As Exception
            MsgBox("Error. " & ex.Message)
        End Try

    End Sub
End Class
