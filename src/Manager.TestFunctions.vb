' Event handlers for the main radio-manager form: menu actions, radio-setting controls, the
' repeater grid, the channel frequency tree and the factory/test tab. Most setting controls only
' tick one of the pending-update boxes (Update2, Update4, Update5, Update6, Update9), and
' ClearUpdateChecks resets them after a load or defaults rebuild. Radio setups are written with
' SaveRadioData and read back through XMLsaver, then the tabs are rebuilt from CurrentRadio by
' BuildFeatureTabs. BuildFreqTree fills FreqTree with one node per channel holding RX and TX
' children, which the test and band-scope code read back by position. Test and factory controls
' talk to the radio by queuing AT-style commands with PutInCommandQueue, mostly only while
' MyCommPipe reports a connection.
Imports System.xml
Imports System.Xml.Serialization
Imports System.text
Partial Public Class Manager
    Inherits System.Windows.Forms.Form
#Region "Main Form Menu Subs"
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        ' Me.ProductVersion is the WinForms form property taken from the assembly's version
        ' attributes.
        MsgBox("Radio Manager" & ".  Version " & Me.ProductVersion)
    End Sub
#End Region

#Region "Radio Behavior Checkbox events"
    Private Sub PowerOutputSetting_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PowerOutputSetting.ValueChanged
        ' Every handler in this region only ticks Update4, marking the radio-behaviour group as
        ' changed; the tick stays until ClearUpdateChecks runs.
        Update4.Checked = True
    End Sub
    Private Sub MaxPacket_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaxPacket.ValueChanged
        Update4.Checked = True
    End Sub
    Private Sub IOModeCombo_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IOModeCombo.SelectedIndexChanged
        Update4.Checked = True
    End Sub
    Private Sub EchoCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Update4.Checked = True
    End Sub
    Private Sub RemoteAccessCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoteAccessCheck.CheckedChanged
        Update4.Checked = True
    End Sub
    Private Sub LEDsOFF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Update4.Checked = True
    End Sub
    Private Sub LEDsButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Update4.Checked = True
    End Sub
#End Region

    Private Sub StatusTextTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusTextTop.Click
    End Sub
    Private Sub StatusTextTop_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusTextTop.MouseHover
        ' Len of a Nothing string is 0 in VB, so an unset ErrorLog also gives the "No Errors" tip.
        If Len(ErrorLog) > 0 Then
            mytip.Active = True
            mytip.SetToolTip(StatusTextTop, ErrorLog)
        Else
            mytip.Active = True
            mytip.SetToolTip(StatusTextTop, "No Errors")
        End If
    End Sub

    Private Sub SaveRadioSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveRadioSetupToolStripMenuItem.Click

        ' The suggested file name is the trimmed serial number, and AddExtension with DefaultExt
        ' appends FileExtension when the user types no extension.
        SaveDialog1.FileName = Trim(SerialBox.Text)
        SaveDialog1.AddExtension = True
        SaveDialog1.DefaultExt = FileExtension
        SaveDialog1.OverwritePrompt = True
        SaveDialog1.Title = "Save Radio Setup Information"
        SaveDialog1.Filter = "Radio config files (*.rdax)| *.rdax"
        ' A stored folder of one character or less counts as unset, so the dialog opens in
        ' ManagerDataDir instead.
        If LastStoreDirectory.Length > 1 Then
            SaveDialog1.InitialDirectory = LastStoreDirectory
        Else
            SaveDialog1.InitialDirectory = ManagerDataDir
        End If
        Dim result As DialogResult = SaveDialog1.ShowDialog()
        ' Both checks must pass: a cancelled dialog or an empty name saves nothing and leaves
        ' LastStoreDirectory alone.
        If result = DialogResult.OK AndAlso Len(SaveDialog1.FileName) > 0 Then
            CurrentRadio.DateSaved = Now
            ' WriteValue pushes the ID box's current text into its bound source, so an edit not
            ' yet committed by leaving the box is included in the saved data.
            If MyIDBox.DataBindings.Count > 0 Then
                MyIDBox.DataBindings.Item(0).WriteValue()
            End If
            SaveRadioData(SaveDialog1.FileName, CurrentRadio)
            ' Starts from the full saved path and cuts characters off the end until the last one
            ' is a backslash, keeping just the folder; e.g. "C:\Radios\1234.rdax" becomes
            ' "C:\Radios\". A name with no backslash is cut to "", so the next save falls back to
            ' ManagerDataDir.
            LastStoreDirectory = SaveDialog1.FileName
            Dim done As Boolean = False
            While ((LastStoreDirectory.Length > 0) And (Not done))
                If (Strings.Right(LastStoreDirectory, 1) <> "\") Then
                    LastStoreDirectory = Strings.Left(LastStoreDirectory, LastStoreDirectory.Length - 1)
                Else
                    done = True
                End If
            End While
        End If
    End Sub
    ''' <summary>
    ''' Restores a TornetoModel from the XML file, switches the form to that model number, merges
    ''' the file's settings into CurrentRadio and rebuilds the tabs. The merge applies to whatever
    ''' CurrentRadio is after ChangeRadioModel returns, and nothing is merged when it is Nothing.
    ''' </summary>
    Function LoadRadioModelxml(ByRef fname As String) As Boolean
        Try
            Dim rxml As New XMLsaver
            Dim R As New TornetoModel
            rxml.RestoreXMLobject(fname, R)
            ChangeRadioModel(R.ModelNumber.Value)
            If CurrentRadio IsNot Nothing Then
                CurrentRadio.MergeSettings(R)
            End If
            ' Clears the pending-update marks after the tabs are rebuilt from the loaded values,
            ' so they are not flagged as user changes. All errors are swallowed, and a failed load
            ' leaves the current setup as it was.
            BuildFeatureTabs(CurrentRadio)
            ClearUpdateChecks()
        Catch ex As Exception
        End Try
    End Function

    Private Sub LoadConfigurationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenFileDialog1.AddExtension = True
        OpenFileDialog1.DefaultExt = ".ini"
        ' The dialog starts on the current configuration file name with ".ini" as the default
        ' extension.
        OpenFileDialog1.FileName = ManagerConfigFile
        OpenFileDialog1.Title = "Load Manager Configuration"
        Dim result As DialogResult = OpenFileDialog1.ShowDialog()
        ' CheckFileExists is the dialog's own option (on by default for OpenFileDialog), which
        ' makes the dialog refuse names of missing files; the And evaluates both sides, unlike
        ' AndAlso.
        If (result = DialogResult.OK) And (OpenFileDialog1.CheckFileExists) Then
            LoadConfig(OpenFileDialog1.FileName)
        End If
    End Sub

    Private Sub LoadSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub SaveSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub OTABaudList_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OTABaudList.SelectedIndexChanged
        Try
            Dim NewBaud As New Setting
            ' SelectedValue is assigned to a Setting; a value of another type throws, and the
            ' Catch then skips both the baud update and the Update4 tick.
            NewBaud = OTABaudList.SelectedValue
            If Not NewBaud Is Nothing Then
                CurrentRadio.OTAbaud.Value = NewBaud.Value
            End If
            Update4.Checked = True
        Catch ex As Exception
        End Try
    End Sub
    Private Sub NMEAout_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Update5.Checked = True
    End Sub
    ''' <summary>
    ''' A slot-time change ticks the timing group (Update6) and re-runs ValidateSettings so the
    ''' dependent timing values are rechecked at once.
    ''' </summary>
    Private Sub SlotTimeBox_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SlotTimeBox.ValueChanged
        Update6.Checked = True
        ValidateSettings()
    End Sub
    Private Sub SlotQty_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SlotQty.ValueChanged
        Update6.Checked = True
    End Sub

    Private Sub FrameTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrameTime.ValueChanged
        ' The up/down steps of the idle and transmit rate boxes are set to the frame time, so
        ' their arrows move in whole frames; e.g. a frame time of 2 makes each click change them
        ' by 2.
        IdleRate.Increment = FrameTime.Value
        TXrateUD.Increment = FrameTime.Value
        Update6.Checked = True
        ValidateSettings()
    End Sub
    Private Sub IdleRate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IdleRate.ValueChanged
        Try
            Update6.Checked = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Enabling repeat shows the warning only in BASIC view and enables the grid; if the grid is
    ''' hidden, every row's two cells are filled with "****". Disabling hides the warning and
    ''' disables the grid. Either way the repeater group (Update9) is marked changed.
    ''' </summary>
    Private Sub RepeatEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepeatEnable.CheckedChanged
        If RepeatEnable.Checked = True Then
            If (ProgramOperation = viewMODES.BASIC) Then
                RepeaterWarningBox.Visible = True
            Else
                RepeaterWarningBox.Visible = False
            End If
            RepeaterGrid.Enabled = True
            RepeatCaption.Enabled = True
            If RepeaterGrid.Visible = False Then
                For r As Integer = 1 To RepeaterGrid.RowCount
                    RepeaterGrid.Item(0, r - 1).Value = "****"
                    RepeaterGrid.Item(1, r - 1).Value = "****"
                Next
            End If
        Else
            RepeaterWarningBox.Visible = False
            RepeaterGrid.Enabled = False
            RepeatCaption.Enabled = False
            ' A hidden grid (basic view) has no current cell.
            If RepeaterGrid.CurrentCell IsNot Nothing Then RepeaterGrid.CurrentCell.Selected = False
        End If
        Update9.Checked = True
    End Sub
    Private Sub DefaultsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultsButton.Click
        Try
            ' Loads the defaults for the chosen model. The list entry is the object already
            ' edited, so the list is built again first. If the model is not found, the current
            ' radio is kept, and the tabs are still rebuilt.
            InitializeRadioList()
            ' SelectedItem.ToString throws when no model is selected, and the Catch then skips the
            ' tab rebuild and ClearUpdateChecks as well.
            Dim Rnumber As TornetoModel = FindRadioModel(ModelNumBox.SelectedItem.ToString)
            If Rnumber IsNot Nothing Then
                CurrentRadio = Rnumber
            End If
            BuildFeatureTabs(CurrentRadio)
            ClearUpdateChecks()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RepeaterGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles RepeaterGrid.CellContentClick

    End Sub
    Private Sub RepeaterGrid_CellLeave(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles RepeaterGrid.CellLeave
        ' Runs on each cell exit and again when focus leaves the grid, so entries are normalised
        ' both while moving between cells and on leaving the grid.
        ValidateRepeaterEntries()
    End Sub

    Private Sub RepeaterGrid_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles RepeaterGrid.CellValueChanged
        Update9.Checked = True
    End Sub
    ''' <summary>
    ''' Normalises both grid columns to four-character codes: commits the open edit, turns a lone
    ''' "*" into "****", then trims each value and keeps the rightmost four characters of "0000"
    ''' plus the value. E.g. "12" becomes "0012", "12345" becomes "2345", and an empty cell becomes
    ''' "0000".
    ''' </summary>
    Public Sub ValidateRepeaterEntries()
        Dim s As String
        ' EndEdit commits the cell being typed in, so the loop reads the typed text rather than
        ' the previous value.
        RepeaterGrid.EndEdit()
        For r As Integer = 1 To RepeaterGrid.RowCount
            If RepeaterGrid.Item(1, r - 1).Value = "*" Then
                RepeaterGrid.Item(1, r - 1).Value = "****"
            End If
            If RepeaterGrid.Item(0, r - 1).Value = "*" Then
                RepeaterGrid.Item(0, r - 1).Value = "****"
            End If
            ' CStr of an empty cell gives Nothing and Trim turns it into "", which is why blank
            ' cells end up as "0000".
            s = Strings.Right("0000" & Trim(CStr(RepeaterGrid.Item(1, r - 1).Value)), 4)
            RepeaterGrid.Item(1, r - 1).Value = s
            s = Strings.Right("0000" & Trim(CStr(RepeaterGrid.Item(0, r - 1).Value)), 4)
            RepeaterGrid.Item(0, r - 1).Value = s
        Next
    End Sub
    Private Sub Update9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Update9.CheckedChanged
    End Sub

    Private Sub EventCountersButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EventCountersButton.Click
        ' Both terminal views are cleared and FlushQueue is called before the request is queued,
        ' so the display starts empty for the reply; the other stats buttons differ only in the
        ' command text.
        TerminalWindow.Clear()
        MyTerminal.Clear()
        FlushQueue()
        PutInCommandQueue("Stat 2", "")
    End Sub
    Private Sub GPSstatsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GPSstatsButton.Click
        TerminalWindow.Clear()
        MyTerminal.Clear()
        FlushQueue()
        PutInCommandQueue("Stat 1", "")
    End Sub
    Private Sub BasicStatsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BasicStatsButton.Click
        TerminalWindow.Clear()
        MyTerminal.Clear()
        FlushQueue()
        PutInCommandQueue("Stat", "")
    End Sub

    Private Sub GroupNum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupNum.ValueChanged
        Try
            Update2.Checked = True
        Catch ex As Exception
        End Try
    End Sub



    Private Sub ClearUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearUpdates.Click
        ClearUpdateChecks()
    End Sub

    Private Sub RepeaterGrid_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepeaterGrid.Leave
        ValidateRepeaterEntries()
    End Sub

    ''' <summary>
    ''' Builds the channel tree from the model: one "Channel n" node per channel with RX and TX
    ''' child nodes holding the frequency text, plus a BW child in expert view for IF-programmable
    ''' models. It then attaches the frequency and bandwidth context menus. A Nothing model leaves
    ''' the tree untouched.
    ''' </summary>
    Public Sub BuildFreqTree(ByRef ch As TornetoModel)
        If (ch Is Nothing) Then Exit Sub
        Dim CF As Frequency
        Dim Ftext As String
        Dim ChannelCount As Integer = ch.Channels.Count
        FreqTree.Nodes.Clear()
        If (ch.Channels Is Nothing) Then
            Exit Sub
        End If

        ' The two context menus are created anew on every call and get their click handlers before
        ' any nodes refer to them.
        FreqCMS = New ContextMenuStrip
        BandwidthCMS = New ContextMenuStrip
        AddHandler FreqCMS.ItemClicked, AddressOf Me.FreqCMS_ItemClicked
        AddHandler BandwidthCMS.ItemClicked, AddressOf Me.Bandwidth_ItemClicked

        Try
            For ChanCount As Integer = 0 To ChannelCount - 1
                CF = ch.Channels.Item(ChanCount)
                ' Str puts a leading space before a positive number, so the label reads "Channel
                ' 1" with two spaces.
                Ftext = "Channel " & Str(ChanCount + 1)
                ' A negative channel number is replaced by the zero-based position; e.g. the third
                ' channel holding -1 becomes 2.
                If CF.ChannelNumber < 0 Then CF.ChannelNumber = ChanCount
                If ChanCount < FreqTree.Nodes.Count Then
                    ' Update the tree
                    If Not FreqTree.Nodes(ChanCount).Nodes(0).Text = CF.RXfreq.ToString Then
                        FreqTree.Nodes(ChanCount).Nodes(0).Text = CF.RXfreq.ToString
                        FreqTree.Nodes(ChanCount).Nodes(0).Checked = False
                    End If
                    If Not FreqTree.Nodes(ChanCount).Nodes(1).Text = CF.TXfreq.ToString Then
                        FreqTree.Nodes(ChanCount).Nodes(1).Text = CF.TXfreq.ToString
                        FreqTree.Nodes(ChanCount).Nodes(1).Checked = False
                    End If
                Else
                    FreqTree.Nodes.Add(Ftext)
                    FreqTree.Nodes(ChanCount).ImageIndex = 0
                    FreqTree.Nodes(ChanCount).SelectedImageIndex = 0
                    FreqTree.Nodes(ChanCount).Nodes.Add("RX")
                    FreqTree.Nodes(ChanCount).Nodes.Add("TX")
                    FreqTree.Nodes(ChanCount).Nodes(0).Text = CF.RXfreq.ToString
                    FreqTree.Nodes(ChanCount).Nodes(0).ImageIndex = FreqTree.ImageList.Images.IndexOfKey(IMG_RX)
                    FreqTree.Nodes(ChanCount).Nodes(0).SelectedImageIndex = FreqTree.ImageList.Images.IndexOfKey(IMG_RX)
                    FreqTree.Nodes(ChanCount).Nodes(0).Checked = False
                    FreqTree.Nodes(ChanCount).Nodes(1).Text = CF.TXfreq.ToString
                    FreqTree.Nodes(ChanCount).Nodes(1).ImageIndex = FreqTree.ImageList.Images.IndexOfKey(IMG_TX)
                    FreqTree.Nodes(ChanCount).Nodes(1).SelectedImageIndex = FreqTree.ImageList.Images.IndexOfKey(IMG_TX)
                    FreqTree.Nodes(ChanCount).Nodes(1).Checked = False
                    ' The BW child is added only in EXPERT view for IF-programmable models; its
                    ' text is N, ? or W, and any other bandwidth value leaves it empty.
                    If ((ch.IFprogrammable) And (ProgramOperation = viewMODES.EXPERT)) Then
                        Dim e As String = ""
                        FreqTree.Nodes(ChanCount).Nodes.Add("BW")
                        Select Case CF.Bandwidth
                            Case Frequency.BANDWIDTHTYPES.NARROW
                                e = "N"
                            Case Frequency.BANDWIDTHTYPES.UNKNOWN
                                e = "?"
                            Case Frequency.BANDWIDTHTYPES.WIDE
                                e = "W"
                        End Select
                        FreqTree.Nodes(ChanCount).Nodes(2).Text = e
                        FreqTree.Nodes(ChanCount).Nodes(2).ImageIndex = FreqTree.ImageList.Images.IndexOfKey(IMG_BANDWIDTH)
                        FreqTree.Nodes(ChanCount).Nodes(2).SelectedImageIndex = FreqTree.ImageList.Images.IndexOfKey(IMG_BANDWIDTH)
                        FreqTree.Nodes(ChanCount).Nodes(2).Checked = False
                    End If
                    ' After each new channel the tree is collapsed and only the first channel is
                    ' expanded, so the first channel is the only open one after the loop.
                    FreqTree.CollapseAll()
                    FreqTree.Nodes(0).Expand()
                End If
                FreqTree.Nodes(ChanCount).Nodes(0).ContextMenuStrip = FreqCMS
                FreqTree.Nodes(ChanCount).Nodes(1).ContextMenuStrip = FreqCMS
                ' Only channels with a third (BW) child get the bandwidth menu; the RX and TX
                ' children always share FreqCMS.
                If FreqTree.Nodes(ChanCount).Nodes.Count > 2 Then
                    FreqTree.Nodes(ChanCount).Nodes(2).ContextMenuStrip = BandwidthCMS
                End If
            Next

            ' The menu items are added after the loop, so an exception while building nodes leaves
            ' both menus with no items.
            FreqCMS.Items.Add("Enter Frequency")
            FreqCMS.Enabled = True
            FreqTree.CausesValidation = True

            BandwidthCMS.Items.Add("Wide (25kHz)")
            BandwidthCMS.Items.Add("Narrow (12.5kHz)")
            BandwidthCMS.Enabled = True
        Catch ex As Exception
        End Try
    End Sub
    Private Sub TerminalWindow_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TerminalWindow.MouseDoubleClick
        Try
            ' Double-clicking the terminal text opens the separate terminal form, creating it on
            ' first use and reusing it afterwards.
            If MyTerminal Is Nothing Then
                MyTerminal = New TerminalForm
            End If
            MyTerminal.Show()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub TerminalWindow_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerminalWindow.TextChanged


    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub WPLPrefix_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles WPLPrefix.KeyPress
        ' Both a key press and any text change in the prefix box tick Update5, so pasted text
        ' marks the group as well.
        Update5.Checked = True
    End Sub

    Private Sub WPLPrefix_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WPLPrefix.TextChanged
        Update5.Checked = True
    End Sub

    Private Sub VersionBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VersionBox.TextChanged

    End Sub

    Private Sub InteractionTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InteractionTab.Click
        UpdateTestSettings()
    End Sub
    Private Sub InteractionTab_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InteractionTab.DoubleClick
        ' Only a Ctrl+double-click toggles the factory box, and FactoryFunctions is kept equal to
        ' the box's visibility.
        If My.Computer.Keyboard.CtrlKeyDown Then
            If FactoryBox.Visible Then
                FactoryFunctions = False
                FactoryBox.Visible = False
            Else
                FactoryFunctions = True
                FactoryBox.Visible = True
            End If
        End If
    End Sub

    Private Sub TXrandomButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXrandomButton.Click
        ' Each transmit-test button queues ATTD with its own mode digit, records that the radio is
        ' transmitting and paints the unkey button red as a cue; nothing is sent without a
        ' connection.
        If MyCommPipe.Connected Then
            PutInCommandQueue("ATTD", "1")
            RadioIsTransmitting = True
            UnkeyButton.BackColor = Color.Red
        End If
    End Sub
    Private Sub CWbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CWbutton.Click
        If MyCommPipe.Connected Then
            PutInCommandQueue("ATTD", "7")
            RadioIsTransmitting = True
            UnkeyButton.BackColor = Color.Red
        End If
    End Sub
    Private Sub TXsquarebutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXsquarebutton.Click
        If MyCommPipe.Connected Then
            PutInCommandQueue("ATTD", "3")
            RadioIsTransmitting = True
            UnkeyButton.BackColor = Color.Red
        End If
    End Sub

    Private Sub UnkeyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnkeyButton.Click
        If MyCommPipe.Connected Then
            ' The two carriage returns are written straight to the pipe rather than queued, so
            ' they go out right away; the unkey button then takes TXsquarebutton's colour back.
            MyCommPipe.Write(vbCr)
            MyCommPipe.Write(vbCr)
            RadioIsTransmitting = False
            UnkeyButton.BackColor = TXsquarebutton.BackColor
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the channel range onto TestChannel and shows the RX and TX frequency text of the
    ''' chosen one-based channel from FreqTree. A channel beyond the tree's node count returns
    ''' before any label changes. The quick-select buttons show the RX text of the first channels.
    ''' </summary>
    Public Sub UpdateTestSettings()
        Dim chan As Integer
        TestChannel.Minimum = ChannelNumber.Minimum
        TestChannel.Maximum = ChannelNumber.Maximum
        chan = Convert.ToInt32(TestChannel.Value)
        If (chan > FreqTree.Nodes.Count) Then
            Exit Sub
        End If

        If FreqTree.Nodes.Count >= chan Then
            RXfreq.Text = "RX  " & FreqTree.Nodes(chan - 1).Nodes.Item(0).Text
            TXfreq.Text = "TX  " & FreqTree.Nodes(chan - 1).Nodes.Item(1).Text
        Else
            RXfreq.Text = "RX  undefined"
            TXfreq.Text = "TX  undefined"
        End If
        Try
            ' Buttons fill only when enough channels exist: with 4 channels the first three
            ' buttons get frequencies and CH4/Ch5 are blank, and all five need at least 5
            ' channels.
            If FreqTree.Nodes.Count >= 3 Then
                LowButton.Text = FreqTree.Nodes(0).Nodes.Item(0).Text
                MidButton.Text = FreqTree.Nodes(1).Nodes.Item(0).Text
                UpperButton.Text = FreqTree.Nodes(2).Nodes.Item(0).Text
            Else
                LowButton.Text = ""
                MidButton.Text = ""
                UpperButton.Text = ""
            End If
            If FreqTree.Nodes.Count >= 5 Then
                CH4button.Text = FreqTree.Nodes(3).Nodes.Item(0).Text
                Ch5button.Text = FreqTree.Nodes(4).Nodes.Item(0).Text
            Else
                CH4button.Text = ""
                Ch5button.Text = ""
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub TestChannel_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestChannel.ValueChanged
        Dim chan As Integer
        Dim s As String
        Dim freq As Single
        chan = Convert.ToInt32(TestChannel.Value)
        ' Values below 1 or from 99 up are treated as channel 1 for both the highlight and the
        ' commands sent.
        If chan < 1 Or chan >= 99 Then
            chan = 1
        End If
        LowButton.BackColor = Color.White
        MidButton.BackColor = Color.White
        UpperButton.BackColor = Color.White
        CH4button.BackColor = Color.White
        Ch5button.BackColor = Color.White
        ' The button for the chosen channel turns Azure and the rest white; channels above 5 leave
        ' every button white.
        Select Case chan
            Case 1
                LowButton.BackColor = Color.Azure
            Case 2
                MidButton.BackColor = Color.Azure
            Case 3
                UpperButton.BackColor = Color.Azure
            Case 4
                CH4button.BackColor = Color.Azure
            Case 5
                Ch5button.BackColor = Color.Azure
        End Select

        Try
            TerminalWindow.Text = ""
            MyTerminal.Clear()
            UpdateTestSettings()
            ' A TX label longer than its four-character prefix carries a frequency; e.g. "TX
            ' 450.125" gives s = " 450.125", which IsNumeric and Convert.ToSingle both accept
            ' despite the leading space.
            If TXfreq.Text.Length > 4 Then
                s = TXfreq.Text.Substring(3)
                ' ATHP and ATFX with the channel number are queued whenever connected, whether or
                ' not the frequency text turns out numeric.
                If MyCommPipe.Connected Then
                    PutInCommandQueue("ATHP", chan.ToString)
                    PutInCommandQueue("ATFX", chan.ToString)
                End If
                If s.Length >= 3 And IsNumeric(s) Then
                    freq = Convert.ToSingle(s)
                    ' The range text turns red when the TX frequency lies outside the model's band
                    ' limits, compared against their integer values, and black otherwise.
                    If (freq < CurrentRadio.LowerBandFreq.IntValue) Or (freq > CurrentRadio.UpperBandFreq.IntValue) Then
                        FreqRangeText.ForeColor = Color.Red
                    Else
                        FreqRangeText.ForeColor = Color.Black
                    End If
                End If

            End If
        Catch ex As Exception
        End Try

    End Sub


    Private Sub ReadFactoryButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadFactoryButton.Click
        TerminalWindow.Text = ""
        MyTerminal.Clear()
        UpdateTestSettings()
        ' The read commands are queued in a fixed order only in command mode; the terminal is
        ' cleared first so their replies are the only text shown.
        If ConnectedInCommandMode Then
            PutInCommandQueue("ATRT", "")
            PutInCommandQueue("ATR9", "")
            PutInCommandQueue("ATRL", "")
            PutInCommandQueue("ATRH", "")

            PutInCommandQueue("AT$P", "")
            PutInCommandQueue("ATR8", "")


            PutInCommandQueue("ATR0", "")
            PutInCommandQueue("ATRA", "")
            PutInCommandQueue("ATRQ", "")

        End If
    End Sub

    ''' <summary>
    ''' Sets the factory trim controls to a -127 to 127 range, with carrier detect at -127 to 0.
    ''' Balance starts at 100 and the low/high balances keep their values. Minimum and Maximum are
    ''' set before Value so the start value fits the range. These Value changes raise the
    ''' ValueChanged handlers below, but they send nothing because the controls are not focused.
    ''' </summary>
    Private Sub SetupFactoryObjects()
        modulation.Minimum = -127
        modulation.Maximum = 127
        modulation.Value = 0

        Balance.Minimum = -127
        Balance.Maximum = 127
        Balance.Value = 100

        LowBalance.Minimum = -127
        LowBalance.Maximum = 127

        HighBalance.Minimum = -127
        HighBalance.Maximum = 127

        FreqOffset.Minimum = -127
        FreqOffset.Maximum = 127
        FreqOffset.Value = 0

        PowerCalibration.Minimum = -127
        PowerCalibration.Maximum = 127
        PowerCalibration.Value = 0

        CarrierDetectThreshold.Minimum = -127
        CarrierDetectThreshold.Maximum = 0
        CarrierDetectThreshold.Value = -100
    End Sub
    Private Sub Balance_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Balance.ValueChanged
        TerminalWindow.Text = ""
        ' A command is sent only while the control is enabled and focused, the pipe is connected,
        ' and the connection state says command mode was found; the focus test keeps programmatic
        ' value changes from reaching the radio. ChangesSaved stays False until SaveFactoryButton
        ' queues ATSV.
        If (Balance.Enabled And Balance.Focused And MyCommPipe.Connected And ConnectedInCommandMode And (ComState = ConnectionMachinestates.DoSearchCMCommandModeFound)) Then
            PutInCommandQueue("ATR9", Balance.Value)
            ChangesSaved = False
        End If
    End Sub

    Private Sub HighBalance_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HighBalance.ValueChanged
        TerminalWindow.Text = ""
        If (HighBalance.Enabled And HighBalance.Focused And MyCommPipe.Connected And ConnectedInCommandMode And (ComState = ConnectionMachinestates.DoSearchCMCommandModeFound)) Then
            PutInCommandQueue("ATRH", HighBalance.Value)
            ChangesSaved = False
        End If
    End Sub
    Private Sub LowBalance_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LowBalance.ValueChanged
        TerminalWindow.Text = ""
        If (LowBalance.Enabled And LowBalance.Focused And MyCommPipe.Connected And ConnectedInCommandMode And (ComState = ConnectionMachinestates.DoSearchCMCommandModeFound)) Then
            PutInCommandQueue("ATRl", LowBalance.Value)
            ChangesSaved = False
        End If
    End Sub


    Private Sub FreqOffset_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FreqOffset.ValueChanged
        TerminalWindow.Text = ""
        If (FreqOffset.Enabled And FreqOffset.Focused And MyCommPipe.Connected And ConnectedInCommandMode And (ComState = ConnectionMachinestates.DoSearchCMCommandModeFound)) Then
            PutInCommandQueue("ATR8", FreqOffset.Value)
            ChangesSaved = False
        End If
    End Sub
    Private Sub modulation_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles modulation.ValueChanged
        TerminalWindow.Text = ""
        If (modulation.Enabled And modulation.Focused And MyCommPipe.Connected And ConnectedInCommandMode And (ComState = ConnectionMachinestates.DoSearchCMCommandModeFound)) Then
            PutInCommandQueue("ATR0", modulation.Value)
            ChangesSaved = False
        End If
    End Sub

    ''' <summary>
    ''' Unlike the trim controls, saving needs only a connection, not command mode, and marks the
    ''' changes as saved once ATSV is queued.
    ''' </summary>
    Private Sub SaveFactoryButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveFactoryButton.Click
        If (MyCommPipe.Connected()) Then
            PutInCommandQueue("ATSV", "")
            ChangesSaved = True
        End If
    End Sub

    Private Sub CarrierDetectThreshold_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarrierDetectThreshold.ValueChanged

    End Sub

    ''' <summary>
    ''' Disables every factory trim control; since each value handler tests Enabled, a disabled
    ''' control sends nothing even if its value changes.
    ''' </summary>
    Public Sub NoFactorySettings()
        Balance.Enabled = False
        LowBalance.Enabled = False
        HighBalance.Enabled = False
        modulation.Enabled = False
        FreqOffset.Enabled = False
        PowerCalibration.Enabled = False
        CarrierDetectThreshold.Enabled = False
    End Sub
    Private Sub PO10button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PO10button.Click
        ' The two power buttons queue ATPO with fixed values of 10 and 100 while connected.
        If MyCommPipe.Connected Then
            PutInCommandQueue("ATPO", "10")
        End If
    End Sub
    Private Sub PO100button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PO100button.Click
        If MyCommPipe.Connected Then
            PutInCommandQueue("ATPO", "100")
        End If
    End Sub
    Private Sub GroupBox4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Enter
        Try
            ' Entering the group box pops up the error log only when it holds more than two
            ' characters; an unset log throws on Length and is ignored.
            If ErrorLog.Length > 2 Then
                MsgBox(ErrorLog)
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click
        ' Both help items open the file named by HelpProvider1's HelpNamespace, one on its
        ' contents and one on its index.
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub IndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        Help.ShowHelpIndex(Me, HelpProvider1.HelpNamespace)
    End Sub
    Private Sub BandScopeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BandScopeButton.Click
        ' ChannelNumber is one-based, so channel n's RX text is at node n-1; a missing node falls
        ' back to a centre frequency of "450.000".
        Dim chan As Integer = Convert.ToInt32(ChannelNumber.Value)
        If (ConnectedInCommandMode = True) Then
            ' Opening the scope needs command mode and an OK on the warning; Cancel does nothing.
            If MsgBox("This function may erase the frequency stored in the radio. Do you wish to proceed.", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                Spectrum.Show()
                Try
                    Spectrum.CenterFreq.Text = FreqTree.Nodes(chan - 1).Nodes.Item(0).Text
                Catch ex As Exception
                    Spectrum.CenterFreq.Text = "450.000"
                End Try
            End If
        End If
    End Sub
    Public Sub RestoreFrequency()
        Dim chan As Integer = Convert.ToInt32(ChannelNumber.Value)
        If (ConnectedInCommandMode = True) Then
            Try
                ' Sends the selected channel's RX frequency back to the radio after a band scan,
                ' on that channel, which a channel sweep leaves elsewhere.
                ' The frequency text is trimmed and ends with a carriage return.
                PutInCommandQueue("ATHP", chan.ToString)
                ' The command text keeps its trailing space, and the frequency is read from the
                ' tree's RX node; a missing node lands in the Catch and shows the error message.
                PutInCommandQueue("ATFR ", Trim(FreqTree.Nodes(chan - 1).Nodes.Item(0).Text) + vbCr)
            Catch ex As Exception
                MsgBox("Error. Could not restore radio's receive frequency. Please check it.")
            End Try
        Else
            ' Without command mode nothing is queued and the same message asks the user to check
            ' the frequency by hand.
            MsgBox("Error. Could not restore radio's receive frequency. Please check it.")
        End If
    End Sub
End Class
