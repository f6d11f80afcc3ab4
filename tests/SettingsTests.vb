''' <summary>
''' The main window's settings jobs against the stand-in radio: Read, Store, Update All / Clear
''' Updates, Defaults, the model box and views, the frequency tree; then the rules they rest on.
''' </summary>
Public Class SettingsTests
    ''' <summary>
    ''' Clearing the status first means the final wait can only be met by a status this click
    ''' produces, not by one left over from an earlier job. The method waits up to 20 for the button
    ''' to be enabled, and then up to 240 for two things together: CurrentOperation back at None and
    ''' the status starting with the prefix. Success and failure texts can share that prefix, so
    ''' callers assert the full text afterwards.
    ''' </summary>
    Private Shared Sub Run(m As Manager, b As Button, status As String)
        OnUi(Sub() m.StatusTextTop.Text = "")
        WaitFor(Function() b.Enabled, 20)
        OnUi(Sub() b.PerformClick())
        WaitFor(Function() CurrentOperation = CurrentOperations.None And m.StatusTextTop.Text.StartsWith(status), 240)
    End Sub

    ''' <summary>
    ''' Brings the window on-line to a stand-in holding the given settings, and off-line after with
    ''' the first model selected again, as the window starts.
    ''' </summary>
    Private Shared Sub WithRadio(model As String, settings As String(), body As Action(Of RadioStub.Radio, Manager))
        ' The stub is connected for the model before it is seeded. Each entry must be "KEY=VALUE"
        ' with a single "=", and its two halves become a Table key and value, which a later Read
        ' returns.
        Dim r = ConnectToRadio(model)
        Try
            For Each kv In settings
                r.Table(kv.Split("="c)(0)) = kv.Split("="c)(1)
            Next
            body(r, MainWindow())
        Finally
            ' This runs even when an assertion in the body throws, so the next test always starts
            ' off-line with RV-M7 selected.
            Disconnect(r)
            OnUi(Sub() MainWindow().ModelNumBox.SelectedItem = "RV-M7")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the Checked state of the eleven update boxes in a fixed order. DoesNotContain(True)
    ''' on the result means none is ticked, and DoesNotContain(False) means all are ticked.
    ''' </summary>
    Private Shared Function Updates(m As Manager) As Boolean()
        Return OnUi(Function() {m.Update1, m.Update2, m.Update3, m.Update4, m.Update5, m.Update6, m.Update7, m.Update8, m.Update9, m.Update10, m.UpdatePL1}.Select(Function(c) c.Checked).ToArray)
    End Function

    <Fact>
    Public Sub ReadShowsTheRadiosSettings()
        ' The assertions below give the worked readings: ATBD=3 shows as "9600", ATNB=2 as parity
        ' "E", ATL=1 as "LEDs disabled", and ATNS=2 as 2 stop bits.
        WithRadio("RV-M7", {"ATPO=90", "ATXR=1", "ATL=1", "ATMY=4321", "TOID=2222", "ATBD=3", "ATNB=2", "ATNS=2", "ATBC=1"},
                  Sub(r, m)
                      ' Stub entry 2 is expected under the second top node (index 1) as "151.5",
                      ' with the trailing zeros dropped. The stub's entries count from 1 where the
                      ' tree's nodes count from 0.
                      r.RX(2) = "151.5000"
                      ' The Read runs while tab 1 is in view, and tab 0 is shown again before
                      ' checking. MyIDBox and its labels on tab 0 must therefore have been filled
                      ' although that tab was not showing.
                      OnUi(Sub() m.Interaction.SelectedIndex = 1)
                      Run(m, m.ReadButton, "Radio Read")
                      OnUi(Sub() m.Interaction.SelectedIndex = 0)
                      Assert.Equal("Radio Read was successful.", OnUi(Function() m.StatusTextTop.Text))
                      Assert.Equal({"4321", "2222", "9600", "E", "LEDs disabled", "151.5"}, OnUi(Function() {m.MyIDBox.Text, m.TOIDbox.Text, m.Serial1BaudList.Text, m.ComParity.Text, m.LEDcombo.Text, m.FreqTree.Nodes(1).Nodes(0).Text}))
                      ' NumericUpDown.Value is Decimal, hence the D suffixes.
                      Assert.Equal({90D, 2D}, OnUi(Function() {m.PowerOutputSetting.Value, m.StopBitsUD.Value}))
                      Assert.True(OnUi(Function() m.RepeatEnable.Checked And m.BCLcheck.Checked And m.MYIDlabel.Visible And m.TOIDlabel.Visible And m.SerialBaudLabel.Visible))
                      ' The model object CurrentRadio must hold the values as well, not only the
                      ' controls.
                      Assert.True(OnUi(Function() CurrentRadio.RFpowerSetting.Value = 90 And CurrentRadio.RepeterEnabled.Value))
                      Assert.DoesNotContain(True, Updates(m))
                  End Sub)
    End Sub

    <Fact>
    Public Sub ReadOfAGpsModelFillsTheGxTab()
        ' NMEAMASK=258 is 256 + 2, two bits set, which the list shows as GLL and RMC. TRIGBITS=7
        ' enables bits 0 to 2, TRIGPOL=1 sets bit 0's polarity, and TRIGEX=4 makes bit 2 the
        ' exception.
        WithRadio("RV-M7-GX", {"GPS=3", "NMEAMASK=258", "TRIGBITS=7", "TRIGPOL=1", "TRIGEX=4", "TXRATE=20", "SLOTTIME=200"},
                  Sub(r, m)
                      Run(m, m.ReadButton, "Radio Read")
                      Assert.Equal("Radio Read was successful.", OnUi(Function() m.StatusTextTop.Text))
                      Assert.Equal({"Radar", "GLL,RMC"}, OnUi(Function() {m.GPSmode.Text, String.Join(",", m.NMEAListBox.CheckedItems.Cast(Of BinaryFeature).Select(Function(b) b.Descr))}))
                      ' In bit order these give active-low for bit 0, active-high for bit 1 and
                      ' exception for bit 2. The check lists below show them as indices 2, 1 and
                      ' 3.
                      Assert.Equal({BITFUNCTION.ACTIVELOW, BITFUNCTION.ACTIVEHIGH, BITFUNCTION.EXCEPTION}, OnUi(Function() CurrentRadio.GPSfeatures.TrigBits.Select(Function(b) b.value).ToArray))
                      ' CheckedIndices(0) throws when nothing is ticked, so this also requires one
                      ' tick in each list.
                      Assert.Equal({2, 1, 3}, OnUi(Function() {m.In0List, m.Trig1CLB, m.Trig2CLB}.Select(Function(c) c.CheckedIndices(0)).ToArray))
                      Assert.Equal({20D, 200D}, OnUi(Function() {m.TXrateUD.Value, m.SlotTimeBox.Value}))
                  End Sub)
    End Sub

    <Fact>
    Public Sub StoreSendsTheTickedGroupsAndASecondReadShowsThem()
        WithRadio("RV-M7", {"ATXR=1"},
                  Sub(r, m)
                      Run(m, m.ReadButton, "Radio Read")
                      ' Only Update2 is ticked by hand. Store is still expected to send the power
                      ' and repeater changes made on tab 1, but not ATBD, whose control is left
                      ' alone.
                      OnUi(Sub()
                               m.Interaction.SelectedIndex = 1
                               m.PowerOutputSetting.Value = 80
                               m.RepeatEnable.Checked = False
                               m.Interaction.SelectedIndex = 0
                               m.MyIDBox.Text = "ABCD"
                               m.Update2.Checked = True
                           End Sub)
                      ' The command log is cleared so that the checks see only what this Store
                      ' sends.
                      r.Commands.Clear()
                      Run(m, m.WriteButton, "Radio write")
                      Assert.Equal("Radio write was successful.", OnUi(Function() m.StatusTextTop.Text))
                      Assert.Equal({"80", "0", "ABCD", "1000"}, {r.Table("ATPO"), r.Table("ATXR"), r.Table("ATMY"), r.Table("TOID")})
                      Assert.DoesNotContain("ATBD", r.Commands)
                      ' A successful Store leaves every update box unticked.
                      Assert.DoesNotContain(True, Updates(m))
                      ' The controls are changed after the Store so that the second Read can only
                      ' bring back 80 and ABCD from the stub.
                      OnUi(Sub()
                               m.PowerOutputSetting.Value = 50
                               m.MyIDBox.Text = "1111"
                           End Sub)
                      Run(m, m.ReadButton, "Radio Read")
                      Assert.Equal({"80", "ABCD"}, OnUi(Function() {m.PowerOutputSetting.Value.ToString, m.MyIDBox.Text}))
                      Assert.False(OnUi(Function() m.RepeatEnable.Checked))
                  End Sub)
    End Sub

    <Fact>
    Public Sub UpdateAllTicksEveryGroupAndClearUpdatesUnticksThem()
        WithRadio("RV-M7", {},
                  Sub(r, m)
                      Run(m, m.ReadButton, "Radio Read")
                      ' The log is cleared after the Read so that the counts below cover only the
                      ' Store.
                      r.Commands.Clear()
                      ' Update All only ticks boxes and sends nothing, so no status wait is needed
                      ' before asserting.
                      OnUi(Sub() m.StoreAllBut.PerformClick())
                      Assert.DoesNotContain(False, Updates(m))
                      ' Every top tree node's first child is ticked as well.
                      Assert.True(OnUi(Function() m.FreqTree.Nodes.Cast(Of TreeNode).All(Function(n) n.Nodes(0).Checked)))
                      Run(m, m.WriteButton, "Radio write")
                      Assert.Equal("Radio write was successful.", OnUi(Function() m.StatusTextTop.Text))
                      ' With everything ticked, six ATFR commands go out for RV-M7.
                      Assert.Equal(6, r.Commands.Where(Function(c) c.StartsWith("ATFR")).Count)
                      ' xUnit's Subset takes the superset first: all four default commands must be
                      ' among those sent.
                      Assert.Subset(r.Commands.ToHashSet, New HashSet(Of String)({"ATMY 1234", "ATBD 4", "ATIO 0", "ATX 4 0000 0000 0000 0000"}))
                      ' Only the first word of each command is compared, so MANDOWN is absent with
                      ' any parameter.
                      Assert.DoesNotContain("MANDOWN", r.Commands.Select(Function(c) c.Split(" "c)(0)))
                      OnUi(Sub() m.StoreAllBut.PerformClick())
                      ' The Clear Updates button only becomes usable once the ticks are in, so the
                      ' test waits for it before clicking.
                      WaitFor(Function() m.ClearUpdates.Enabled)
                      OnUi(Sub() m.ClearUpdates.PerformClick())
                      Assert.DoesNotContain(True, Updates(m))
                  End Sub)
    End Sub

    <Fact>
    Public Sub DefaultsPutsTheModelsDefaultsBack()
        WithRadio("RV-M7", {"ATPO=90", "ATMY=4321"},
                  Sub(r, m)
                      Run(m, m.ReadButton, "Radio Read")
                      ' Defaults talks to no radio, so the values are checked straight away. 100
                      ' and 1234 are the model's defaults here.
                      OnUi(Sub() m.DefaultsButton.PerformClick())
                      Assert.Equal({"100", "1234"}, OnUi(Function() {m.PowerOutputSetting.Value.ToString, m.MyIDBox.Text}))
                      Assert.True(OnUi(Function() CurrentRadio.RFpowerSetting.Value = 100 And CurrentRadio.MyID.Value = "1234"))
                      Assert.DoesNotContain(True, Updates(m))
                  End Sub)
    End Sub

    <Fact>
    Public Sub ModelBoxAndViewRebuildTheTabs()
        ' This test runs off-line on the window as it stands.
        Dim m = MainWindow()
        Try
            ' Picking a model from the box replaces CurrentRadio and rebuilds the tabs. The GX
            ' model shows "RavTrack PC/Base" and five top tree nodes.
            OnUi(Sub() m.ModelNumBox.SelectedItem = "RV-M7-GX")
            Assert.Equal({"RV-M7-GX", "RavTrack PC/Base", "5"}, OnUi(Function() {CurrentRadio.ModelNumber.Value, m.GPSmode.Text, m.FreqTree.Nodes.Count.ToString}))
            OnUi(Sub()
                     m.ModelNumBox.SelectedItem = "RV-M7-SM"
                     m.Interaction.SelectedIndex = 0
                     m.ExpertToolStripMenuItem.PerformClick()
                 End Sub)
            ' The Expert view adds a third child under each frequency node, which the next test
            ' reads as bandwidth, and shows AddrMask. The Basic view brings the count back to two
            ' and hides it.
            Assert.Equal({"RV-M7-SM", "EXPERT", "3", "True"}, OnUi(Function() {CurrentRadio.ModelNumber.Value, ProgramOperation.ToString, m.FreqTree.Nodes(0).Nodes.Count.ToString, m.AddrMask.Visible.ToString}))
            OnUi(Sub() m.BasicToolStripMenuItem.PerformClick())
            Assert.Equal({"BASIC", "2", "False"}, OnUi(Function() {ProgramOperation.ToString, m.FreqTree.Nodes(0).Nodes.Count.ToString, m.AddrMask.Visible.ToString}))
        Finally
            ' ProgramOperation and the selected model are shared by every test, so both are put
            ' back even on failure.
            OnUi(Sub()
                     m.BasicToolStripMenuItem.PerformClick()
                     m.ModelNumBox.SelectedItem = "RV-M7"
                 End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub FrequencyTreeEditAndBandwidthMenuAreStored()
        ' WithRadio only restores the model, so this outer Finally puts the view back to Basic.
        Try
            WithRadio("RV-M7-SM", {},
                      Sub(r, m)
                          ' Stub bandwidth 3 appears under top node 2, following the same offset
                          ' of one.
                          r.Bandwidth(3) = "N"
                          ' Expert view is chosen before the Read so that the bandwidth child
                          ' exists.
                          OnUi(Sub() m.ExpertToolStripMenuItem.PerformClick())
                          Run(m, m.ReadButton, "Radio Read")
                          Assert.Equal({"W", "N"}, OnUi(Function() {m.FreqTree.Nodes(0).Nodes(2).Text, m.FreqTree.Nodes(2).Nodes(2).Text}))
                          Dim menu = OnUi(Function()
                                              Dim node = m.FreqTree.Nodes(1).Nodes(0)
                                              node.Text = "151.5"
                                              ' OnAfterLabelEdit is protected, so it is raised
                                              ' through reflection, carrying the new label as a
                                              ' user edit would.
                                              GetType(TreeView).GetMethod("OnAfterLabelEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(m.FreqTree, {New NodeLabelEditEventArgs(node, "151.5")})
                                              ' The bandwidth child of the fourth node carries its
                                              ' own context menu, holding the Wide and Narrow
                                              ' choices.
                                              m.FreqTree.SelectedNode = m.FreqTree.Nodes(3).Nodes(2)
                                              Return m.FreqTree.SelectedNode.ContextMenuStrip
                                          End Function)
                          Assert.Equal({"Wide (25kHz)", "Narrow (12.5kHz)"}, OnUi(Function() menu.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray))
                          ' The protected OnItemClicked is raised on the menu with item 1, which
                          ' picks Narrow.
                          OnUi(Sub() GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(menu, {New ToolStripItemClickedEventArgs(menu.Items(1))}))
                          ' Either edit ticks Update1.
                          Assert.True(OnUi(Function() m.Update1.Checked))
                          r.Commands.Clear()
                          Run(m, m.WriteButton, "Radio write")
                          ' The edited label reaches stub entry 2 and the Narrow choice reaches
                          ' entry 4.
                          Assert.Equal({"151.5", "N"}, {r.RX(2), r.Bandwidth(4)})
                          ' Two ATFR commands go out, one for each edited entry, where Update All
                          ' sent six.
                          Assert.Equal(2, r.Commands.Where(Function(c) c.StartsWith("ATFR")).Count)
                      End Sub)
        Finally
            OnUi(Sub() MainWindow().BasicToolStripMenuItem.PerformClick())
        End Try
    End Sub

    ''' <summary>Each reply form lands in the setting the tabs and Store use.</summary>
    <Fact>
    Public Sub RepliesAreTakenIntoTheSettingsPerForm()
        ' No radio is involved: replies are fed straight into ProcessACommand.
        Dim m = MainWindow()
        OnUi(Sub()
                 m.ModelNumBox.SelectedItem = "RV-M7"
                 ' Worked replies: "UHF 400.5 470" splits into 400.5 and 470. ATXR=1 and ATHX=1
                 ' become True. ATBD=3 is kept as the code "3", which Read shows as 9600.
                 For Each kv In {"ATXR=1", "ATPO=90", "ATL=1", "BAND=UHF 400.5 470", "ATMK=00FF", "ATBD=3", "ATSM=2", "ATHX=1"}
                     m.ProcessACommand(0, kv.Split("="c)(0), kv.Split("="c)(1))
                 Next
             End Sub)
        Assert.Equal({"True", "90", "1", "400.5", "470", "00FF", "3", "2", "True"}, OnUi(Function() {CurrentRadio.RepeterEnabled.Value.ToString, CurrentRadio.RFpowerSetting.Value.ToString, CurrentRadio.LEDmodes.Value, CurrentRadio.LowerBandFreq.Value, CurrentRadio.UpperBandFreq.Value, CurrentRadio.IDMask.Value, CurrentRadio.ComPorts(0).BaudRate.Value, CurrentRadio.SleepModes.Value, CurrentRadio.SingleHop.Value.ToString}))
        ' The defaults are put back so that later tests do not start from these values.
        OnUi(Sub() m.DefaultsButton.PerformClick())
    End Sub

    ''' <summary>
    ''' Read asks for the trigger masks after the command list, TRIGBITS first; the replies reach the
    ''' check lists, and Store builds the same masks back from them.
    ''' </summary>
    <Fact>
    Public Sub TriggerMasksAreReadInOrderAndStoredFromTheCheckLists()
        Dim m = MainWindow()
        Try
            Dim queued = OnUi(Function()
                                  m.ModelNumBox.SelectedItem = "RV-M7-GX"
                                  ReadAllSettings(1)
                                  ' Only entries still marked as in the queue count.
                                  Return CommandQueue.Where(Function(q) q.EntryInQueue).Select(Function(q) q.CommandToSend).ToArray
                              End Function)
            ' Only the first entry and the last three are compared, so the command list between
            ' them may change without breaking this.
            Assert.Equal({"ATSL", "TRIGBITS", "TRIGPOL", "TRIGEX"}, queued.Take(1).Concat(queued.Skip(queued.Length - 3)).ToArray)
            Dim stored = OnUi(Function()
                                  ' The read queue is emptied first, so the later filter finds
                                  ' only the commands StoreTrigSettings adds.
                                  FlushQueue()
                                  m.ProcessACommand(0, "TRIGBITS", "7")
                                  m.ProcessACommand(0, "TRIGPOL", "1")
                                  m.ProcessACommand(0, "TRIGEX", "4")
                                  Dim shown = String.Join(",", {m.In0List, m.Trig1CLB, m.Trig2CLB}.Select(Function(c) c.CheckedIndices(0)))
                                  m.Update8.Checked = False
                                  m.In0List.SetItemChecked(3, True)
                                  ' Ticking item 3 of In0List ticks Update8 again and leaves 3 as
                                  ' its only tick.
                                  shown &= ";" & m.Update8.Checked & ";" & String.Join(",", m.In0List.CheckedIndices.Cast(Of Integer))
                                  m.StoreTrigSettings(CurrentRadio)
                                  Return shown & ";" & String.Join(" ", CommandQueue.Where(Function(q) {"TRIGBITS", "TRIGPOL", "TRIGEX"}.Contains(q.CommandToSend)).Select(Function(q) q.CommandToSend & "=" & q.ParameterToSend))
                              End Function)
            ' With bit 0 moved from active-low to exception, the masks become TRIGBITS 7
            ' (unchanged), TRIGPOL 1 to 0, and TRIGEX 4 + 1 = 5.
            Assert.Equal("2,1,3;True;3;TRIGBITS=7 TRIGPOL=0 TRIGEX=5", stored)
        Finally
            OnUi(Sub()
                     ' Whatever is still queued is dropped so that it cannot reach the next test.
                     FlushQueue()
                     m.ModelNumBox.SelectedItem = "RV-M7"
                 End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' The setting classes' own rules: an empty value shows unticked, a description is kept apart
    ''' from the value, a bit changed by number reaches the mask and its check list, an inverted
    ''' check box shows and writes the inverse, and a mask goes out in hex byte by byte.
    ''' </summary>
    <Fact>
    Public Sub SettingRulesForEmptyValuesDescriptionsBitsInversionAndHex()
        Dim m = MainWindow()
        ' The check box is made outside the Try so the Finally can take it off the window again.
        Dim cb As New CheckBox
        Try
            Dim got = OnUi(Function()
                               m.ModelNumBox.SelectedItem = "RV-M7-GX"
                               m.DefaultsButton.PerformClick()
                               ' An empty value must make BCLcheck show unticked once the tabs are
                               ' rebuilt.
                               CurrentRadio.BusyChanLock.Value = ""
                               m.BuildFeatureTabs(CurrentRadio)
                               Dim s As New Setting("", 1, False, "One")
                               s.DescriptionText = "Uno"
                               ' The expected "258:1,7" shows that both the mask value and the
                               ' NMEAListBox ticks follow the change.
                               CurrentRadio.GPSfeatures.NMEAmask.ChangeValue(8, True)
                               Dim ft As New BinaryFeature("ATHX", True, False, "Single Hop Repeat")
                               m.Controls.Add(cb)
                               ' The feature holds True, so the inverted box shows False. Ticking
                               ' it then writes False back.
                               SetCheckboxBinFeature(cb, ft, True)
                               Dim shown = cb.Checked
                               cb.Checked = True
                               ' Worked hex values: 200 gives "C8" and 261 gives "105", in upper
                               ' case with no padding.
                               Return {m.BCLcheck.Checked.ToString, s.DescriptionText & "=" & s.Value,
                                       CurrentRadio.GPSfeatures.NMEAmask.Value & ":" & String.Join(",", m.NMEAListBox.CheckedIndices.Cast(Of Integer)),
                                       shown & "," & ft.Value, IntToHex(200) & "," & IntToHex(261)}
                           End Function)
            Assert.Equal({"False", "Uno=1", "258:1,7", "False,False", "C8,105"}, got)
        Finally
            OnUi(Sub()
                     m.Controls.Remove(cb)
                     m.ModelNumBox.SelectedItem = "RV-M7"
                     ' The defaults are restored because this test changed CurrentRadio directly.
                     m.DefaultsButton.PerformClick()
                 End Sub)
        End Try
    End Sub

    ''' <summary>The ID box takes hex keys, keypad digits and the editing keys, and keeps other keys out.</summary>
    <Fact>
    Public Sub IdBoxTakesHexDigitsAndEditingKeys()
        Dim m = MainWindow()
        Dim taken = OnUi(Function() {Keys.B, Keys.D7, Keys.NumPad7, Keys.Back, Keys.Delete, Keys.Left, Keys.G, Keys.Space}.Select(
                             Function(k)
                                 Dim e As New KeyEventArgs(k)
                                 LinkTests.Raise(m.MyIDBox, "OnKeyDown", e)
                                 ' A key counts as taken when the handler leaves SuppressKeyPress
                                 ' False. The expected results accept B, D7, NumPad7, Back, Delete
                                 ' and Left, and reject G and Space.
                                 Return Not e.SuppressKeyPress
                             End Function).ToArray)
        ' The update ticks are cleared so that later tests start with none.
        OnUi(Sub() m.ClearUpdateChecks())
        Assert.Equal({True, True, True, True, True, True, False, False}, taken)
    End Sub
End Class
