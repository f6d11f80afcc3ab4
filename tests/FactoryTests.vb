''' <summary>
''' The factory and test functions, the Tech Table, Personal Locator OFF and About, from the main
''' window against the stand-in radio. (File > Exit closes the one main window the tests share.)
''' </summary>
Public Class FactoryTests
    Private Shared Function Sent(r As RadioStub.Radio, from As Integer) As String()
        Return r.Commands.ToArray.Skip(from).ToArray
    End Function

    <Fact>
    Public Sub FactoryBoxSendsTestChannelAndCalibrationCommands()
        Dim r = ConnectToRadio()
        Dim m = MainWindow()
        ' Below Ctrl + double-click on the Interaction tab, which turns the box on.
        OnUi(Sub()
                 m.Interaction.SelectedTab = m.InteractionTab
                 m.FactoryBox.Visible = True
                 ' Each test-signal button sends one ATTD code, so the expected list below follows
                 ' this click order: random 1, CW 7, square 3, preamble 8.
                 m.TXrandomButton.PerformClick()
                 m.CWbutton.PerformClick()
                 m.TXsquarebutton.PerformClick()
                 m.TXpreambleButton.PerformClick()
             End Sub)
        ' The Unkey button is red while a test signal is keyed, and this is checked before Unkey
        ' is clicked.
        Assert.Equal(Drawing.Color.Red, OnUi(Function() m.UnkeyButton.BackColor))
        OnUi(Sub()
                 m.UnkeyButton.PerformClick()
                 m.PO10button.PerformClick()
                 m.PO100button.PerformClick()
             End Sub)
        ' Idle waits until the queue is empty and the radio is back in command mode, so all six
        ' commands have their answers before the log and RadioIsTransmitting are read.
        Idle()
        Assert.False(RadioIsTransmitting)
        ' The list has nothing between ATTD 8 and ATPO 10, which shows that Unkey adds no command
        ' of its own to the log.
        Assert.Equal({"ATTD 1", "ATTD 7", "ATTD 3", "ATTD 8", "ATPO 10", "ATPO 100"}, Sent(r, 2))

        ' The test channel, up to the last one, sends ATHP n and ATFX n and shows that channel.
        Dim n0 = r.Commands.Count
        ' Choosing channel 6 sends ATHP 6 then ATFX 6, and the Mid button then selects channel 2
        ' the same way.
        OnUi(Sub() m.TestChannel.Value = 6)
        Idle()
        OnUi(Sub() m.MidButton.PerformClick())
        Idle()
        Assert.Equal({"ATHP 6", "ATFX 6", "ATHP 2", "ATFX 2"}, Sent(r, n0))
        ' Setting 6 again after Mid shows channel 6's frequencies. FreqTree node 5 is the sixth
        ' channel, with RX in its first child and TX in its second.
        OnUi(Sub() m.TestChannel.Value = 6)
        Assert.Equal("RX  " & OnUi(Function() m.FreqTree.Nodes(5).Nodes(0).Text), OnUi(Function() m.RXfreq.Text))
        Assert.Equal("TX  " & OnUi(Function() m.FreqTree.Nodes(5).Nodes(1).Text), OnUi(Function() m.TXfreq.Text))
        ' Lets the re-selection's commands finish before Send All queues its own.
        Idle()

        ' Send All writes every channel.
        OnUi(Sub() m.SendAllButton.PerformClick())
        Idle()
        For ch = 1 To 6
            ' The radio numbers channels 1 to 6 and the tree 0 to 5, hence ch - 1. Val compares
            ' numbers, so different text formats of the same frequency still match.
            Assert.Equal(Val(OnUi(Function() m.FreqTree.Nodes(ch - 1).Nodes(0).Text)), Val(r.RX(ch)))
        Next

        ' Read fills and enables the calibration boxes without writing back; an edit sends its value.
        n0 = r.Commands.Count
        r.Table("ATR8") = "-5"
        OnUi(Sub() m.ReadFactoryButton.PerformClick())
        Idle()
        Assert.Equal(-5D, OnUi(Function() m.FreqOffset.Value))
        ' Read sends only these nine queries, with no writes, so filling the boxes does not send
        ' their values back.
        Assert.Equal({"ATRT", "ATR9", "ATRL", "ATRH", "AT$P", "ATR8", "ATR0", "ATRA", "ATRQ"}, Sent(r, n0))
        Assert.Equal(r.Level().ToString, OnUi(Function() m.RSSIval.Text))
        OnUi(Sub()
                 ' Each box gets focus before its value changes, as in a user's edit. These edits
                 ' reach the radio (ATR9 12, ATR8 -3), while the fill from Read sent nothing.
                 m.Balance.Focus()
                 m.Balance.Value = 12
                 m.FreqOffset.Focus()
                 m.FreqOffset.Value = -3
             End Sub)
        Idle()
        Assert.Equal("12", r.Table("ATR9"))
        Assert.Equal("-3", r.Table("ATR8"))

        ' Clicking RSSI asks for the level; ATSV stores and the radio leaves command mode.
        OnUi(Sub()
                 ' Blanking the label first proves that the click filled it anew, rather than
                 ' leaving the value from Read.
                 m.RSSIval.Text = ""
                 GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                     Invoke(m.RSSIval, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
             End Sub)
        Idle()
        Assert.Equal(r.Level().ToString, OnUi(Function() m.RSSIval.Text))
        OnUi(Sub() m.SaveFactoryButton.PerformClick())
        WaitFor(Function() ComState = ConnectionMachinestates.NoRadioOffline)
        Assert.Equal("ATSV", r.Commands.Last)
        Assert.False(r.InCommandMode)
        OnUi(Sub() m.FactoryBox.Visible = False)
        Disconnect(r)
    End Sub

    <Fact>
    Public Sub TechTableSendsClickedRowsAndFillsFromCalvalue()
        Dim r = ConnectToRadio()
        Dim m = MainWindow()
        Dim t = OnUi(Function() WindowsApplication1.My.MyProject.Forms.DefaultValues)
        ' Calls the grid's protected OnCellContentClick for column 2 of a row, as a click on that
        ' row's button cell would.
        Dim click = Sub(row As Integer) GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                            Invoke(t.ValuesGrid, {New DataGridViewCellEventArgs(2, row)})
        OnUi(Sub()
                 m.Interaction.SelectedTab = m.InteractionTab
                 m.FactoryBox.Visible = True
                 m.TechTableButton.PerformClick()
                 ' Row 0 writes ATR0 = 9. Clicking the CALVALUE row adds a row 2 holding ATR9 and
                 ' the radio's current ATR9 value, as the assertion below shows.
                 t.ValuesGrid.Rows.Add("ATR0", "9")
                 t.ValuesGrid.Rows.Add("CALVALUE")
                 click(0)
                 click(1)
             End Sub)
        Idle()
        Assert.Equal("9", r.Table("ATR0"))
        Assert.Equal({"ATR9", r.Table("ATR9")}, OnUi(Function() {CStr(t.ValuesGrid.Rows(2).Cells(0).Value), CStr(t.ValuesGrid.Rows(2).Cells(1).Value)}))
        ' Clicked rows turn LightSkyBlue, and WhiteButton turns them white again.
        Assert.Equal(Drawing.Color.LightSkyBlue, OnUi(Function() t.ValuesGrid.Rows(1).Cells(0).Style.BackColor))
        OnUi(Sub() t.WhiteButton.PerformClick())
        Assert.Equal(Drawing.Color.White, OnUi(Function() t.ValuesGrid.Rows(0).Cells(0).Style.BackColor))
        OnUi(Sub()
                 t.Close()
                 m.FactoryBox.Visible = False
             End Sub)
        Disconnect(r)
    End Sub

    <Fact>
    Public Sub PersonalLocatorSendOffDropsTheLink()
        ' The OFF command is tried with a Personal Locator model. After it the window must be
        ' off-line and the pipe closed, which the wait checks together.
        Dim r = ConnectToRadio("RV-M7-PL")
        Dim m = MainWindow()
        OnUi(Sub()
                 m.Interaction.SelectedTab = m.PLtab
                 m.OFFbutton.PerformClick()
             End Sub)
        WaitFor(Function() ComState = ConnectionMachinestates.NoRadioOffline And Not m.MyCommPipe.Connected)
        Assert.Equal("OFF", r.Commands.Last)
        Disconnect(r)
    End Sub

    <Fact>
    Public Sub HelpAboutShowsNameAndVersion()
        Dim m = MainWindow()
        Dim a = OnUi(Function() WindowsApplication1.My.MyProject.Forms.AboutBox1)
        OnUi(Sub() m.AboutMenuItem.PerformClick())
        Assert.True(OnUi(Function() a.Visible))
        ' The expected text is built from Application.ProductVersion, so the test holds for any
        ' version number.
        Assert.Equal("Radio Manager.  Version " & Application.ProductVersion, OnUi(Function() a.AboutText.Text))
        OnUi(Sub() a.OKButton.PerformClick())
    End Sub
End Class
