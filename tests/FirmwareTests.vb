''' <summary>
''' File > Update Firmware: the form's bootload sequence sends a file by Xmodem to the stand-in
''' radio's bootloader, below the menu's file dialog.
''' </summary>
Public Class FirmwareTests
    <Fact>
    Public Sub UpdateFirmwareSendsTheFileToTheBootloader()
        Dim r = ConnectToRadio()
        Dim m = MainWindow()
        Dim data(299) As Byte
        Call New Random(6).NextBytes(data)
        Dim file = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "fw" & Process.GetCurrentProcess.Id & ".bin")
        System.IO.File.WriteAllBytes(file, data)
        Dim fw = OnUi(Function()
                          Dim f = m.MyFirmwareUpdate
                          f.Show()
                          f.TargetBootMethod = CurrentRadio.BootLoader
                          f.TargetFirmwareVer = CurrentRadio.FirmwareVersion.Value
                          f.InitializeForms()
                          f.FileNameToLoad = file
                          f.ReadBinFromFile()
                          f.SendFirmwareButton.PerformClick()
                          Return f
                      End Function)
        ' The form asks for the reset; the person at the radio gives it.
        WaitFor(Function() fw.BootStateText.Text = "Reset the radio.")
        Assert.True(OnUi(Function() fw.UploadInProgress))
        r.Reset()
        WaitFor(Function() fw.BootloaderState = FirmwareUpdate.BootStates.IDLE, 30)
        Assert.Equal(data, r.Firmware)
        Assert.Equal("Transfer SUCCESSFUL.", OnUi(Function() fw.TransferStatusText.Text))
        ' Close hides the form, and the main window then drops the link.
        OnUi(Sub() fw.Close())
        WaitFor(Function() ComState = ConnectionMachinestates.NoRadioOffline)
        Disconnect(r)
        System.IO.File.Delete(file)
    End Sub

    ''' <summary>
    ''' Change File with a firmware folder that cannot be made (it would lie beneath a file) opens
    ''' the file dialog in My Documents.
    ''' </summary>
    <Fact>
    Public Sub ChangeFileStartsInMyDocumentsWhenTheFolderCannotBeMade()
        Dim m = MainWindow()
        Dim file = System.IO.Path.GetTempFileName()
        Dim fw = OnUi(Function()
                          m.MyFirmwareUpdate.Show()
                          m.MyFirmwareUpdate.DirectoryName = System.IO.Path.Combine(file, "fw")
                          Return m.MyFirmwareUpdate
                      End Function)
        fw.BeginInvoke(New Action(Sub() fw.ChangeFileButton.PerformClick()))
        ' The dialog, closed, is a cancel; the model question that follows is closed as Cancel.
        For Each name In {"DialogForm", "MessageBoxForm"}
            Dim box = OpenWindow(name)
            If name = "DialogForm" Then
                Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\", OnUi(Function() fw.FirmwareFileDialog.InitialDirectory))
            End If
            OnUi(Sub() box.Close())
        Next
        WaitFor(Function() Not Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType.Name = "MessageBoxForm"))
        Assert.Equal("", OnUi(Function() fw.FileNameToLoad))
        OnUi(Sub() fw.Close())
        System.IO.File.Delete(file)
    End Sub
End Class

''' <summary>The Xmodem sender's rules, against a receiver each test scripts.</summary>
Public Class XmodemTests
    Const ACK As Byte = 6, NAK As Byte = &H15, CAN As Byte = &H18, EOT As Byte = 4

    <Fact>
    Public Sub CrcIsCrc16Xmodem()
        Dim x As New Xmodem
        Assert.Equal(&H31C3L, x.CRC16A(System.Text.Encoding.ASCII.GetBytes("##123456789"), 2, 9))
    End Sub

    ''' <summary>
    ''' Each frame is SOH, block, its complement, 128 bytes and the CRC high byte first; the file
    ''' ends with one 0x1A and then 0x00, and a file that fills its last block gets one more block.
    ''' </summary>
    <Fact>
    Public Sub LastBlockIsPaddedAndEveryFrameCarriesItsCrc()
        For Each size In {130, 256}
            Dim data = Enumerable.Range(0, size).Select(Function(i) CByte(i Mod 251)).ToArray
            Dim p As New XmodemPeer With {.Answer = Function(b) {ACK}}
            p.Send(data)
            Dim blocks = size \ 128 + 1
            Assert.Equal(blocks, p.Frames.Count)
            Dim all As New List(Of Byte)
            For n = 0 To blocks - 1
                Dim f = p.Frames(n)
                Dim crc = p.X.CRC16A(f, 3, 128)
                Assert.Equal({CByte(1), CByte(n + 1), CByte(254 - n)}, f.Take(3))
                Assert.Equal({CByte(crc >> 8), CByte(crc And 255)}, f.Skip(131))
                all.AddRange(f.Skip(3).Take(128))
            Next
            Assert.Equal(data.Concat({CByte(&H1A)}).Concat(New Byte(blocks * 128 - size - 2) {}), all)
            Assert.Equal({EOT}, p.Bytes)
            Assert.Equal("Transfer SUCCESSFUL.", p.X.StatusText)
        Next
    End Sub

    <Fact>
    Public Sub NakResendsTheSameBlock()
        Dim p As New XmodemPeer
        p.Answer = Function(b) If(p.Frames.Count = 2 And b.Length > 1, {NAK}, {ACK})
        p.Send(New Byte(199) {})
        Assert.Equal(3, p.Frames.Count)
        Assert.Equal(2, p.Frames(1)(1))
        Assert.Equal(p.Frames(1), p.Frames(2))
        Assert.Equal(1, p.X.TotalBlockErrors)
        Assert.Equal("Transfer SUCCESSFUL.", p.X.StatusText)
    End Sub

    ''' <summary>
    ''' A cancel on our side sends CAN CAN CAN, CAN CAN from the receiver ends the send with an
    ''' ACK, and an EOT never acknowledged is sent 10 times; none of them is a success.
    ''' </summary>
    <Fact>
    Public Sub CancelAndUnacknowledgedEotEndWithoutSuccess()
        Dim local As New XmodemPeer
        local.Answer = Function(b)
                           local.X.CancelTransfer = True
                           Return {ACK}
                       End Function
        local.Send(New Byte(199) {})
        Assert.Equal(1, local.Frames.Count)
        Assert.Equal({CAN, CAN, CAN}, local.Bytes)
        Assert.Equal("Transfer Failed.", local.X.StatusText)

        Dim remote As New XmodemPeer With {.Answer = Function(b) {CAN, CAN}}
        remote.Send(New Byte(199) {})
        Assert.Equal(1, remote.Frames.Count)
        Assert.Equal({ACK}, remote.Bytes)
        Assert.Equal("Remote Cancelled.", remote.X.StatusText)

        Dim silent As New XmodemPeer With {.Answer = Function(b) If(b.Length > 1, {ACK}, {})}
        silent.Send(New Byte(99) {})
        Assert.Equal(Enumerable.Repeat(EOT, 10), silent.Bytes)
        Assert.Equal("Transfer Failed.", silent.X.StatusText)
    End Sub

    ''' <summary>
    ''' Bytes that the receive thread hands in while the send thread takes them out all arrive, once
    ''' each and in order.
    ''' </summary>
    <Fact>
    Public Sub BytesHandedInFromAnotherThreadArriveInOrder()
        Dim x As New Xmodem
        Dim sent = Enumerable.Range(0, 200000).Select(Function(i) i Mod 100).ToArray
        ' As from a port, the bytes come while earlier ones are still being taken.
        Dim t As New Threading.Thread(Sub()
                                          For Each b In sent
                                              While x.BytesIn.Count > 100
                                                  Threading.Thread.Yield()
                                              End While
                                              x.NewCharIn(CByte(b))
                                          Next
                                      End Sub)
        t.Start()
        Dim got As New List(Of Integer)
        Do
            got.Add(x.GetIntCharIn(1000))
        Loop Until got.Last < 0
        Assert.Equal(sent.Concat({-1}), got)
    End Sub

    ''' <summary>
    ''' The program's receiver in CRC mode takes a file from the program's sender, which starts
    ''' after the first C and loses the first ACK: C is asked again until the first block, and the
    ''' block sent again is acknowledged and kept once.
    ''' </summary>
    <Fact>
    Public Sub ReceiverTakesAFileFromALateSenderThatLosesAnAck()
        Dim data = Enumerable.Range(0, 300).Select(Function(i) CByte(i Mod 251)).ToArray
        Dim s As New XmodemPeer With {.Answer = Function(b) b}
        Dim r As New XmodemPeer
        Dim lost = False
        r.Answer = Function(b)
                       If b(0) = ACK And Not lost Then lost = True : Return {}
                       Return b
                   End Function
        s.Join(r)
        r.Join(s)
        Dim got = Threading.Tasks.Task.Run(Function() r.X.XModemReceive(True))
        Threading.Thread.Sleep(300)
        s.X.SendBytes(data, data.Length, s.X.ChWriteFunction, Nothing)
        Assert.True(got.Wait(20000))
        WaitFor(Function() Not s.X.TransferInProgress)
        Assert.Equal(data.Concat({CByte(&H1A)}).Concat(New Byte(82) {}), got.Result)
        Assert.Equal("XModem CRC", s.X.ProtocolText)
        Assert.Equal("Transfer SUCCESSFUL.", s.X.StatusText)
    End Sub
End Class

''' <summary>
''' A receiver scripted by a test: Answer gives the bytes it returns for each frame or single byte
''' the sender writes. Send starts the sender, gives the C handshake and waits until it stops.
''' </summary>
Friend Class XmodemPeer
    Public ReadOnly X As New Xmodem
    Public ReadOnly Frames As New List(Of Byte())
    Public ReadOnly Bytes As New List(Of Byte)
    Public Answer As Func(Of Byte(), Byte())
    Private Peer As XmodemPeer

    ''' <summary>What this side writes, after Answer, goes in to the other side.</summary>
    Public Sub Join(ByVal other As XmodemPeer)
        X.ByteArrayWriteFunction = AddressOf WriteFrame
        X.ChWriteFunction = AddressOf WriteChar
        Peer = other
    End Sub

    Public Sub Send(ByVal data As Byte())
        X.ByteArrayWriteFunction = AddressOf WriteFrame
        X.SendBytes(data, data.Length, AddressOf WriteChar, Nothing)
        WaitFor(Function() X.StatusText.StartsWith("Wait Handshake"))
        X.NewCharIn(AscW("C"c))
        WaitFor(Function() Not X.TransferInProgress, 20)
    End Sub

    Private Function WriteFrame(ByRef b As Byte(), ByRef sz As Integer) As Boolean
        Frames.Add(b.Take(sz).ToArray)
        Return Heard(Frames.Last)
    End Function

    Private Function WriteChar(ByRef c As Char) As Boolean
        Bytes.Add(CByte(AscW(c)))
        Return Heard({CByte(AscW(c))})
    End Function

    Private Function Heard(ByVal b As Byte()) As Boolean
        Dim sink = If(Peer, Me)
        For Each a In Answer(b)
            sink.X.NewCharIn(a)
        Next
        Return True
    End Function
End Class
