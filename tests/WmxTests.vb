''' <summary>
''' The WMX packet console, Serial Viewer and Terminal window on a pass-through link (Connect) to the
''' stand-in radio, and the WMX frame rules they rest on.
''' </summary>
Public Class WmxTests
    ''' <summary>
    ''' Code page 28591 maps each character U+0000 to U+00FF to the one byte of the same value, so
    ''' the ChrW strings below turn into exactly the bytes on the wire, and back.
    ''' </summary>
    Private Shared ReadOnly Latin As Text.Encoding = Text.Encoding.GetEncoding(28591)

    ''' <summary>The stand-in on a free port, the main window connected to it outside command mode.</summary>
    Private Shared Function PassThrough() As RadioStub.Radio
        ' StartRadio only selects the TCP client at the radio's port; the On-Line button then
        ' connects without entering command mode, which the wait on OnlineNot_CM confirms.
        Dim r = StartRadio()
        Dim m = MainWindow()
        OnUi(Sub() m.OnLineButton.PerformClick())
        WaitFor(Function() ComState = ConnectionMachinestates.OnlineNot_CM)
        Return r
    End Function

    ''' <summary>
    ''' Shared by OpenWmx and CloseWmx: the view before OpenWmx switched to Expert, so CloseWmx can
    ''' return to Basic; the assembly turns off parallel tests, so one field is enough.
    ''' </summary>
    Private Shared ViewBefore As Integer

    ''' <summary>File > WMX in Expert view, as the user opens it.</summary>
    Private Shared Function OpenWmx() As WMX
        Dim m = MainWindow()
        Dim w = OnUi(Function()
                         ViewBefore = ProgramOperation
                         ' Expert must come first, because in Basic view the WMX menu item is not
                         ' available, as the first test below checks.
                         m.ExpertToolStripMenuItem.PerformClick()
                         m.WMXMenuItem.PerformClick()
                         Return WindowsApplication1.My.MyProject.Forms.WMX
                     End Function)
        ' Waiting for an enabled Send button as well as visibility keeps a test from clicking Send
        ' before the form has enabled it.
        WaitFor(Function() w.Visible And w.SendButton.Enabled)
        Return w
    End Function

    ''' <summary>Hides the WMX form, puts the view back and drops the link.</summary>
    Private Shared Sub CloseWmx(w As WMX, r As RadioStub.Radio)
        Dim m = MainWindow()
        OnUi(Sub()
                 w.Hide()
                 ' Only Basic needs restoring; if the view was already Expert, OpenWmx changed
                 ' nothing.
                 If ViewBefore = viewMODES.BASIC Then m.BasicToolStripMenuItem.PerformClick()
             End Sub)
        Disconnect(r)
    End Sub

    ''' <summary>Sends with the Send button and waits for the reply row.</summary>
    Private Shared Sub SendAndWait(w As WMX)
        ' Counting rows first lets any new row count as the reply, whatever earlier sends left;
        ' the newest row is at index 0, which is why callers read Row(w, 0).
        Dim rows = OnUi(Function() w.RxMessageView.Rows.Count)
        OnUi(Sub() w.SendButton.PerformClick())
        WaitFor(Function() w.RxMessageView.Rows.Count > rows)
    End Sub

    ''' <summary>Source (its unused ID bytes, NULs, left out), type, data, #bytes and RSSI of a received row.</summary>
    Private Shared Function Row(w As WMX, i As Integer) As String()
        Dim v As String() = OnUi(Function() {"Source", "Control", "Data", "Count", "RSSI"}.Select(
                                         Function(c) CStr(w.RxMessageView.Rows(i).Cells(c).Value)).ToArray)
        ' Unused ID bytes in the Source cell are NULs; trimming them lets a row compare equal to a
        ' plain ID such as "0001".
        v(0) = v(0).TrimEnd(ChrW(0))
        Return v
    End Function

    ''' <summary>
    ''' Reaches a non-public instance method, here a private event handler, by reflection on the
    ''' object's own type; callers run it inside OnUi because the handlers touch controls.
    ''' </summary>
    Private Shared Sub CallPrivate(o As Object, name As String, ParamArray args As Object())
        o.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(o, args)
    End Sub

    <Fact>
    Public Sub SendsCommandAndDataPacketsAndListsTheReplies()
        Dim r = PassThrough()
        Dim m = MainWindow()
        Dim w = OpenWmx()
        OnUi(Sub() m.BasicToolStripMenuItem.PerformClick())
        Assert.False(OnUi(Function() m.WMXMenuItem.Available))
        OnUi(Sub() m.ExpertToolStripMenuItem.PerformClick())
        OnUi(Sub()
                 w.TXcommandButton.Checked = True
                 w.MessageText.Text = "ATVR"
                 w.DestinationBox.Text = "0001"
             End Sub)
        ' Clearing what the radio has received makes the assertion below see this one frame only.
        r.Received.Clear()
        SendAndWait(w)
        ' A command packet is SOH, type 'D', destination 0001, the '!', '"' and '#' fields, STX,
        ' the text, then DLE ETX EOT.
        Assert.Equal(Latin.GetBytes(ChrW(1) & "D0001!0""#0" & ChrW(2) & "ATVR" & ChrW(&H10) & ChrW(3) & ChrW(4)), r.Received.ToArray)
        ' Control holds the reply's type character as a number, 69 for 'E', and Count is the data
        ' length: D45 CR LF OK CR LF is 3 + 2 + 2 + 2 = 9 bytes.
        Assert.Equal({"0001", "69", "D45" & vbCrLf & "OK" & vbCrLf, "9", r.Level().ToString}, Row(w, 0))

        OnUi(Sub() w.BinaryTestButton.Checked = True)
        r.Received.Clear()
        SendAndWait(w)
        ' An escaped byte goes out as FF then 255 minus the byte: 03 as FF FC, 04 as FF FB, 0D as
        ' FF F2, FF as FF 00, while 00, 0A, 7F, FA and FE go unchanged.
        Dim sent = ChrW(10) & ChrW(&HFF) & ChrW(&HFC) & ChrW(0) & "RAV" & ChrW(&H7F) & ChrW(250) & ChrW(254) & ChrW(255) & ChrW(0) & ChrW(0) &
            ChrW(255) & ChrW(&HFB) & ChrW(255) & ChrW(&HF2) & ChrW(255) & ChrW(0) & ChrW(255) & ChrW(0) & "EON"
        ' The binary test packet goes out with type '@' instead of 'D'.
        Assert.Equal(Latin.GetBytes(ChrW(1) & "@0001!0""#0" & ChrW(2) & sent & ChrW(&H10) & ChrW(3) & ChrW(4)), r.Received.ToArray)
        ' Undoing those escapes gives 18 bytes, which come back as the reply row's data with type
        ' 66 ('B') and RSSI 0.
        Dim data = ChrW(10) & ChrW(3) & ChrW(0) & "RAV" & ChrW(&H7F) & ChrW(250) & ChrW(254) & ChrW(255) & ChrW(0) & ChrW(4) & ChrW(13) &
            ChrW(255) & ChrW(255) & "EON"
        Assert.Equal({"0001", "66", data, "18", "0"}, Row(w, 0))
        CloseWmx(w, r)
    End Sub

    <Fact>
    Public Sub AutoSendGoesThroughTheIdsInHexAndBackToFirst()
        Dim r = PassThrough()
        Dim w = OpenWmx()
        OnUi(Sub()
                 w.TXcommandButton.Checked = True
                 w.MessageText.Text = "ATMY"
                 w.FirstID.Text = "0010"
                 w.LastID.Text = "0011"
                 w.AutoInterval.Value = 100
             End Sub)
        r.Received.Clear()
        ' Collects, in order, the destination of every command frame received, the text between
        ' SOH 'D' and '!'.
        Dim ids = Function() Text.RegularExpressions.Regex.Matches(Latin.GetString(r.Received.ToArray), ChrW(1) & "D(\w*)!").
            Cast(Of Text.RegularExpressions.Match).Select(Function(x) x.Groups(1).Value).ToArray
        OnUi(Sub() w.StartAuto.PerformClick())
        WaitFor(Function() ids().Length >= 4)
        ' StartAuto toggles: the first click started sending, this one stops it once at least four
        ' frames have arrived.
        OnUi(Sub() w.StartAuto.PerformClick())
        ' From FirstID 0010 the sends step to LastID 0011 and then wrap back to FirstID, so the
        ' first four destinations alternate.
        Assert.Equal({"0010", "0011", "0010", "0011"}, ids().Take(4))
        CloseWmx(w, r)
    End Sub

    <Fact>
    Public Sub SerialViewerShowsReceivedBytesInTheirColoursAndTheSentFrame()
        Dim r = PassThrough()
        Dim w = OpenWmx()
        Dim v = OnUi(Function()
                         ' With binary debug on, the Serial Viewer fills with the traffic;
                         ' clearing it first leaves only this exchange.
                         w.BinaryDebugCheck.Checked = True
                         Dim sv = WindowsApplication1.My.MyProject.Forms.SerialViewer
                         sv.ClearButton.PerformClick()
                         w.TXdataButton.Checked = True
                         w.DestinationBox.Text = "0003"
                         ' 0x85 is the only byte of its value in the frame, so its cell can be
                         ' picked out among the 110 0x41 cells.
                         w.MessageText.Text = New String("A"c, 110) & ChrW(&H85)
                         Return sv
                     End Function)
        SendAndWait(w)
        OnUi(Sub()
                 ' Row 1 of the RX grid holds each byte in hex and row 2 the same byte in decimal,
                 ' so 0x85 must sit above 133.
                 Dim rx = v.DataGridViewRX.Rows(1).Cells.Cast(Of DataGridViewCell)
                 Assert.Equal("133", v.DataGridViewRX.Rows(2).Cells(rx.First(Function(c) CStr(c.Value) = "0x85").ColumnIndex).Value)
                 ' Data bytes show on white, while the ETX and EOT that close a frame show on
                 ' yellow.
                 Assert.All(rx.Where(Function(c) CStr(c.Value) = "0x41"), Sub(c) Assert.Equal(Drawing.Color.White, c.Style.BackColor))
                 Assert.All(rx.Where(Function(c) CStr(c.Value) = "0x3" Or CStr(c.Value) = "0x4"), Sub(c) Assert.Equal(Drawing.Color.Yellow, c.Style.BackColor))
                 Assert.Contains("0x85", v.DataGridViewTX.Rows(1).Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)))
                 ' Switched off again so later tests start without binary debug.
                 w.BinaryDebugCheck.Checked = False
             End Sub)
        CloseWmx(w, r)
    End Sub

    <Fact>
    Public Sub TerminalWindowShowsWhatArrivesAndSendsKeys()
        Dim r = PassThrough()
        Dim m = MainWindow()
        Dim t = OnUi(Function()
                         ' A left double-click on the main window's terminal pane, given through
                         ' its private handler, brings up MyTerminal; after the PPP button the
                         ' wait needs the radio in command mode and an OK shown.
                         CallPrivate(m, "TerminalWindow_MouseDoubleClick", m.TerminalWindow, New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
                         MyTerminal.PPPbutton.PerformClick()
                         Return MyTerminal
                     End Function)
        WaitFor(Function() t.Visible And r.InCommandMode And t.TerminalText.Text.Contains("OK"))
        ' Types each character through the terminal's private KeyPress handler, as if pressed in
        ' its text box.
        Dim keys = Sub(s As String)
                       OnUi(Sub()
                                For Each c In s
                                    CallPrivate(t, "TerminalText_KeyPress", t.TerminalText, New KeyPressEventArgs(c))
                                Next
                            End Sub)
                   End Sub
        OnUi(Sub()
                 t.ClearButton.PerformClick()
                 t.LocalEchoCB.Checked = True
                 t.ShowHexBox.Checked = True
             End Sub)
        keys("ATMY" & vbCr)
        ' With hex shown, the reply to ATMY reads 31 32 33 34 0D 0A 4F 4B 0D 0A, that is 1234 CR
        ' LF OK CR LF, and local echo puts the typed ATMY first.
        WaitFor(Function() t.TerminalText.Text.EndsWith("31 32 33 34 0D 0A 4F 4B 0D 0A "))
        Assert.StartsWith("ATMY", OnUi(Function() t.TerminalText.Text))
        ' The radio records the command without its CR.
        Assert.Equal("ATMY", r.Commands.Last)

        Dim shown = OnUi(Function() t.TerminalText.Text)
        ' While paused the terminal text must stay as it was, even though the reply D45 reaches
        ' the main window's pane.
        OnUi(Sub() t.Pause.PerformClick())
        keys("ATVR" & vbCr)
        WaitFor(Function() m.TerminalWindow.Text.Contains("D45"))
        Assert.Equal(shown, OnUi(Function() t.TerminalText.Text))
        OnUi(Sub()
                 t.Pause.PerformClick()
                 t.ClearButton.PerformClick()
                 Assert.Equal("", t.TerminalText.Text)
                 t.LocalEchoCB.Checked = False
                 t.ShowHexBox.Checked = False
             End Sub)
        FreshTerminal()
        Disconnect(r)
    End Sub

    <Fact>
    Public Sub ReceivedFramesUnescapeDataAndTakeOptionalFields()
        OnUi(Sub()
                 ' Bytes go in one at a time through InputWMXchars before the form is ever shown.
                 Dim w As New WMX
                 ' All fields and an RSSI; FF-escaped 03 and FF, and a DLE that does not end the data.
                 For Each b In Latin.GetBytes(ChrW(1) & "E12!3456""7#2$85" & ChrW(2) & "a" & ChrW(&HFF) & ChrW(&HFC) & ChrW(&HFF) & ChrW(0) &
                                               ChrW(&H10) & "b" & ChrW(&H10) & ChrW(3) & "9A" & ChrW(4) &
                                               ChrW(1) & "B12!3456""" & ChrW(2) & "c" & ChrW(&H10) & ChrW(3) & ChrW(4))
                     w.InputWMXchars(b)
                 Next
                 w.Show()
                 Assert.Equal(8, w.RxMessageView.Columns.Count)
                 ' The first frame is row 1: source after '!' is 3456, '$85' shows as RSSI -85,
                 ' and unescaping gives a, 03, FF, DLE, b, five bytes, since a DLE not followed by
                 ' ETX stays data.
                 Assert.Equal({"3456", "69", "a" & ChrW(3) & ChrW(255) & ChrW(&H10) & "b", "5", "-85"}, Row(w, 1))
                 ' The second frame, newest and so row 0, ends its header after the '"' field;
                 ' with no '$' field its RSSI shows 0.
                 Assert.Equal({"3456", "66", "c", "1", "0"}, Row(w, 0))
                 w.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub FrameSplitAcrossReadsIsJoinedAndAStalledOneDropped()
        Dim r = PassThrough()
        Dim w = OpenWmx()
        Dim rows = OnUi(Function() w.RxMessageView.Rows.Count)
        ' The first 9 bytes end just after the '"'; this frame has empty '"' and '#' fields and
        ' its '$70' shows as RSSI -70.
        Dim frame = Latin.GetBytes(ChrW(1) & "B0!0005""#$70" & ChrW(2) & "split" & ChrW(&H10) & ChrW(3) & "00" & ChrW(4))
        r.Send(frame.Take(9).ToArray)
        ' A 200 ms gap between the halves must still yield one row, so a frame is joined across
        ' reads.
        Threading.Thread.Sleep(200)
        r.Send(frame.Skip(9).ToArray)
        WaitFor(Function() w.RxMessageView.Rows.Count = rows + 1)
        Assert.Equal({"0005", "66", "split", "5", "-70"}, Row(w, 0))

        Dim errors = OnUi(Function() w.ErrCount.Text)
        r.Send(frame.Take(9).ToArray)
        ' Left without its tail, the partial frame is dropped and counted in ErrCount; the tail
        ' sent afterwards has no SOH and must add no row within 500 ms.
        WaitFor(Function() w.ErrCount.Text <> errors)
        r.Send(frame.Skip(9).ToArray)
        Threading.Thread.Sleep(500)
        Assert.Equal(rows + 1, OnUi(Function() w.RxMessageView.Rows.Count))
        CloseWmx(w, r)
    End Sub

    <Fact>
    Public Sub ProcessWmxTakesDataCharactersAsTheirCodes()
        OnUi(Sub()
                 Dim w As New WMX
                 ' A string frame with only the '!' field and an FF FC escape in its data must be
                 ' accepted; the form is disposed without ever being shown.
                 Assert.True(w.ProcessWMX(ChrW(1) & "B1!2" & ChrW(2) & "Hello WMX" & ChrW(&HFF) & ChrW(&HFC) & ChrW(&H10) & ChrW(3) & ChrW(4)))
                 w.Dispose()
             End Sub)
    End Sub
End Class
