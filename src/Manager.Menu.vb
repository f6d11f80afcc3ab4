' Handles the Manager form's menu and control events: loading a setup file, saving the current
' radio, starting a firmware update and copying serial-port settings into MyCommPipe. Saving first
' calls UpdateRadioValues, which runs ReadFreqTree to copy the frequencies edited in FreqTree back
' into CurrentRadio, so tree edits end up in the saved file. The firmware path checks the
' connection, the bootloader type and the firmware version, then fills MyFirmwareUpdate before
' calling its setup methods in a fixed order. Many setting-change handlers only tick one of the
' UpdateN check boxes. CurrentRadio, MyCommPipe, ManagerDataDir and LastStoreDirectory are the
' state these handlers share.
Imports System.ComponentModel
Imports System.Xml.XPath
Imports System.Diagnostics.FileVersionInfo


Partial Public Class Manager
    Inherits System.Windows.Forms.Form


    Private Sub LoadSetupMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadSetupMenuItem.Click
        OpenFileDialog1.AddExtension = True
        OpenFileDialog1.DefaultExt = FileExtension
        OpenFileDialog1.Title = "Load Radio Setup Information"
        OpenFileDialog1.FileName = ""  'clear out bad filename
        OpenFileDialog1.Filter = "Radio Congif (RDAT,RDAX)|*.rdat;*.rdax;*.RDAT;*.RDAX| All Files (*.*)|*.*"
        OpenFileDialog1.InitialDirectory = ManagerDataDir
        If OpenFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        ' This tests the dialog's CheckFileExists setting, which is True by default for
        ' OpenFileDialog, rather than the chosen file; with it on, the dialog itself will only
        ' return OK for an existing file.
        If OpenFileDialog1.CheckFileExists = True Then
            Dim j As Integer = InStrRev(OpenFileDialog1.FileName, "\")
            If j > 0 Then
                ConfigFileText.Text = Strings.Right(OpenFileDialog1.FileName, OpenFileDialog1.FileName.Length - j)
            Else
                ConfigFileText.Text = OpenFileDialog1.FileName
            End If
            ' InitDefaultGrid is called only after LoadRadioModelxml returns, so it runs against
            ' the newly loaded setup.
            LoadRadioModelxml(OpenFileDialog1.FileName)
            DefaultValues.InitDefaultGrid()
        End If
    End Sub

    ''' <summary>
    ''' SaveSetup reports its own errors in a message box, so any exception that still reaches this
    ''' handler is discarded.
    ''' </summary>
    Private Sub SaveSetupMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSetupMenuItem.Click
        Try
            SaveSetup(CurrentRadio)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Any failure in here, such as a file that cannot be written, is shown in a message box.
    ''' </summary>
    Friend Sub SaveSetup(ByRef rd As TornetoModel)
        ' The save dialog suggests the trimmed serial number as the file name and opens in the
        ' last folder used. It falls back to ManagerDataDir when LastStoreDirectory holds one
        ' character or fewer.
        Try
            ' Runs before the dialog is shown, so values edited in the frequency tree are already
            ' copied into the model when it is written.
            UpdateRadioValues(rd)
            SaveFileDialog1.FileName = Trim(SerialBox.Text)
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = FileExtension
            SaveFileDialog1.OverwritePrompt = True
            SaveFileDialog1.Title = "Save Radio Setup Information"
            SaveFileDialog1.Filter = "Radio config files (*.rdax)| *.rdax"
            If LastStoreDirectory.Length > 1 Then
                SaveFileDialog1.InitialDirectory = LastStoreDirectory
            Else
                SaveFileDialog1.InitialDirectory = ManagerDataDir
            End If
            If SaveFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            If Len(SaveFileDialog1.FileName) > 0 Then
                ' The save time is stamped on the model before SaveRadioData so that it is written
                ' into the file.
                rd.DateSaved = Now()
                ' WriteValue pushes the text currently in MyIDBox into its first binding's data
                ' source. An edit that has not yet been committed by the box losing focus is
                ' therefore still saved.
                If MyIDBox.DataBindings.Count > 0 Then
                    MyIDBox.DataBindings.Item(0).WriteValue()
                End If
                SaveRadioData(SaveFileDialog1.FileName, rd)
                ' Characters are trimmed from the end of the saved path until it ends in a
                ' backslash, so "D:\radios\A12.rdax" becomes "D:\radios\". A path with no
                ' backslash shrinks to an empty string, and the next save then falls back to
                ' ManagerDataDir.
                LastStoreDirectory = SaveFileDialog1.FileName
                Dim found As Boolean = False
                While (LastStoreDirectory.Length > 0) And (found = False)
                    If Strings.Right(LastStoreDirectory, 1) <> "\" Then
                        LastStoreDirectory = Strings.Left(LastStoreDirectory, LastStoreDirectory.Length - 1)
                    Else
                        found = True
                    End If
                End While
            End If
        Catch ex As Exception
            MsgBox("Error. The radio setup was not saved. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns without reading the tree when rd or its Channels is Nothing. ReadFreqTree itself
    ''' works on CurrentRadio, not on rd. Any exception is discarded.
    ''' </summary>
    Public Sub UpdateRadioValues(ByRef rd As TornetoModel)
        Try
            If rd Is Nothing Then Exit Sub
            If rd.Channels Is Nothing Then Exit Sub

            ReadFreqTree()
        Catch ex As Exception

        End Try
        Try

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Top-level node j of FreqTree holds channel j (zero-based) and is looked up with
    ''' GetFrequency(j + 1). Its child 0 holds the RX frequency, child 1 the TX frequency and the
    ''' optional child 2 the bandwidth.
    ''' </summary>
    Public Sub ReadFreqTree()
        If CurrentRadio Is Nothing Then Exit Sub
        If CurrentRadio.Channel Is Nothing Then Exit Sub
        Dim Temp1 As String
        ' The loop is bounded by the channel count, not the node count. A missing node or text
        ' that can't be converted to a number throws, the catch skips the rest of that channel,
        ' and the loop moves on to the next one.
        For j As Integer = 0 To CurrentRadio.Channels.Count - 1
            Try
                Temp1 = Str(FreqTree.Nodes(j).Nodes(0).Text).Trim
                Dim newch As Frequency = Nothing
                ' newch is tested after the call; if it is still Nothing, that channel is left
                ' unchanged.
                CurrentRadio.GetFrequency(j + 1, newch)
                If newch IsNot Nothing Then
                    ' The RX value is stored on Channels(j) as well as on newch.
                    CurrentRadio.Channels(j).RXfreq = Convert.ToDouble(Temp1)
                    Temp1 = Trim(FreqTree.Nodes(j).Nodes(1).Text)
                    newch.TXfreq = Convert.ToDouble(Temp1)
                    Temp1 = Str(FreqTree.Nodes(j).Nodes(0).Text).Trim
                    newch.RXfreq = Convert.ToDouble(Temp1)
                    ' Bandwidth comes from the first character of the third child, in any case:
                    ' "wide" gives WIDE, "n" gives NARROW, and any other letter or a missing third
                    ' child gives UNKNOWN. Empty text makes First throw, and the catch leaves the
                    ' bandwidth unchanged.
                    If FreqTree.Nodes(j).Nodes.Count > 2 Then
                        Temp1 = FreqTree.Nodes(j).Nodes(2).Text.Trim.First
                        Temp1 = Temp1.ToUpper
                        Select Case Temp1
                            Case Is = "W"
                                newch.Bandwidth = Frequency.BANDWIDTHTYPES.WIDE
                            Case Is = "N"
                                newch.Bandwidth = Frequency.BANDWIDTHTYPES.NARROW
                            Case Else
                                newch.Bandwidth = Frequency.BANDWIDTHTYPES.UNKNOWN
                        End Select
                    Else
                        newch.Bandwidth = Frequency.BANDWIDTHTYPES.UNKNOWN
                    End If

                End If
            Catch ex As Exception

            End Try
        Next

    End Sub

    Private Sub WMXMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WMXMenuItem.Click
        WMX.Show()
    End Sub

    ''' <summary>
    ''' Does nothing while disconnected. A radio whose bootloader isn't BOOT_NONE and whose
    ''' non-blank firmware version is at least MinBootRev opens the updater directly. Every refusal
    ''' message still opens the updater when Retry is chosen, and Cancel ends the handler.
    ''' </summary>
    Private Sub UpdateFirmwareMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateFirmwareMenuItem.Click
        Dim GoForm1 As Boolean = False
        Dim GoForm2 As Boolean = False
        Try


            If MyCommPipe.Connected = False Then Exit Sub
            If CurrentRadio.BootLoader = BOOTLOADERS.BOOT_NONE Then
                If (MsgBox("Sorry. This model does not support firmware updating " & vbCrLf & " via RadioManager.  Click Cancel to cancel/stop.", MsgBoxStyle.RetryCancel)) = MsgBoxResult.Retry Then GoForm2 = True

            Else
                ' On a String, Count counts characters, so a version made only of spaces fails
                ' this test and falls through to the branches below.
                If VersionIsAtLeast(CurrentRadio.FirmwareVersion.Value, CurrentRadio.MinBootRev) And CurrentRadio.FirmwareVersion.Value.Trim.Count > 0 Then
                    GoForm1 = True
                ElseIf CurrentRadio.FirmwareVersion.Value <> "" Then
                    If (MsgBox("Error.  Cannot update firmware. " & vbCrLf & "Devices must have firmware version " & CurrentRadio.MinBootRev & " or later to upload. " & vbCrLf & " Your product has firmare version " & CurrentRadio.FirmwareVersion.Value, MsgBoxStyle.RetryCancel)) = MsgBoxResult.Retry Then GoForm2 = True

                Else
                    If (MsgBox("Error. You must discover radio and read firmware version first.", MsgBoxStyle.RetryCancel)) = MsgBoxResult.Retry Then GoForm2 = True

                End If
            End If
            ' The updater form is shown first, and then its properties are set. InitializeForms,
            ' GetFileName and ReadBinFromFile run only after the boot method, firmware version and
            ' directory are in place.
            If GoForm1 Or GoForm2 Then
                MyFirmwareUpdate.Show()
                ' Serial settings are copied over only for a COM-port link; every other link sets
                ' OperationalBaud to 0.
                If MyCommPipe.MyCommMethod = CommunicationPipe.CommunicationMethod.COMport Then
                    MyFirmwareUpdate.OperationalBaud = MyCommPipe.COMbaud
                    MyFirmwareUpdate.Operationalbits = MyCommPipe.COMbits
                    MyFirmwareUpdate.Operationalstop = MyCommPipe.COMstop
                    MyFirmwareUpdate.OperationalParity = MyCommPipe.COMparity
                Else 'set any baud
                    MyFirmwareUpdate.OperationalBaud = 0
                End If

                MyFirmwareUpdate.TargetBootMethod = CurrentRadio.BootLoader
                MyFirmwareUpdate.TargetFirmwareVer = CurrentRadio.FirmwareVersion.Value
                MyFirmwareUpdate.DirectoryName = ManagerDataDir
                MyFirmwareUpdate.InitializeForms()
                MyFirmwareUpdate.GetFileName()

                MyFirmwareUpdate.ReadBinFromFile()
            End If

        Catch ex As Exception
            MsgBox("Error. " & ex.Message)
        End Try
    End Sub

    Private Sub ExitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click
        Try
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AboutMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutMenuItem.Click
        AboutBox1.Show()
    End Sub

    ''' <summary>
    ''' Each change of the COMbits control is copied straight into MyCommPipe.
    ''' </summary>
    Private Sub COMbits_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles COMbits.ValueChanged
        Try
            MyCommPipe.COMbits = COMbits.Value
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Works only while connected. It queues the OFF command rather than sending it, and marks the
    ''' current operation as Disconnecting.
    ''' </summary>
    Private Sub OFFbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OFFbutton.Click
        Try
            If MyCommPipe.Connected = False Then Exit Sub
            PutInCommandQueue("OFF", "")
            CurrentOperation = CurrentOperations.Disconnecting
            Exit Sub
        Catch ex As Exception

        End Try

    End Sub

    Private Sub NMEAListBox_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles NMEAListBox.HandleCreated

    End Sub

    ''' <summary>
    ''' Clicking the list ticks Update5, in the same way as the other setting handlers below tick
    ''' their own UpdateN box.
    ''' </summary>
    Private Sub NMEAListBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NMEAListBox.MouseClick
        Try
            Update5.Checked = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub NMEAListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NMEAListBox.SelectedIndexChanged

    End Sub


    Private Sub StopUD_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopUD.ValueChanged
        MyCommPipe.COMstop = StopUD.Value
    End Sub

    ''' <summary>
    ''' Parity is copied only when an item is selected and its text is not empty, so clearing the
    ''' selection keeps the last parity.
    ''' </summary>
    Private Sub ParityCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParityCombo.SelectedIndexChanged
        Try
            If ParityCombo.SelectedIndex >= 0 Then
                If ParityCombo.Text.Count > 0 Then
                    MyCommPipe.COMparity = ParityCombo.Text
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub In0List_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles In0List.SelectedIndexChanged

    End Sub

    Private Sub In0List_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles In0List.Validating

    End Sub

    Private Sub Trig1CLB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Trig1CLB.SelectedIndexChanged

    End Sub

    Private Sub EncryptionDD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EncryptionDD.SelectedIndexChanged
        Try
            Update7.Checked = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub KeyPhrase_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeyPhrase.TextChanged
        Try
            Update7.Checked = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if it is attached to an event at run time. The
    ''' selected server item is passed to MyCommPipe as ServerAddrHint.
    ''' </summary>
    Public Sub ServerIP_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            If Me.TCPServerIP.SelectedIndex >= 0 Then
                MyCommPipe.ServerAddrHint = TCPServerIP.SelectedItem
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub FileMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileMenu.Click

    End Sub

    ''' <summary>
    ''' The firmware item is looked up by the name "UpdateFirmwareMenuItem", and the handler exits
    ''' if no item has that name. Each time the menu opens, the item's Enabled state is set to match
    ''' whether MyCommPipe is connected.
    ''' </summary>
    Private Sub FileMenu_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileMenu.DropDownOpened
        Try
            If FileMenu.DropDownItems("UpdateFirmwareMenuItem") Is Nothing Then Exit Sub
            If ProgramOperation = viewMODES.EXPERT Then
                FileMenu.DropDownItems("UpdateFirmwareMenuItem").Visible = True
            Else
                FileMenu.DropDownItems("UpdateFirmwareMenuItem").Visible = True
            End If
            If MyCommPipe.Connected Then
                FileMenu.DropDownItems("UpdateFirmwareMenuItem").Enabled = True
            Else
                FileMenu.DropDownItems("UpdateFirmwareMenuItem").Enabled = False
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Changing the carrier-detect level ticks Update4.
    ''' </summary>
    Private Sub CarrDetectLevel_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarrDetectLevel.ValueChanged
        Update4.Checked = True
    End Sub

    Private Sub COMBaudBox_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COMBaudBox.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Both this handler and RepeaterDelayUD's handler tick the same Update9 box.
    ''' </summary>
    Private Sub SingleHopCB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SingleHopCB.CheckedChanged
        Update9.Checked = True
    End Sub

    Private Sub RepeaterDelayUD_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepeaterDelayUD.ValueChanged
        Update9.Checked = True
    End Sub
End Class
