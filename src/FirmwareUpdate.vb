' Loads a firmware image from disk and sends it to a radio over the shared communication pipe
' using an Xmodem sender. The user picks a file through GetFileName, which checks the name against
' the current radio's firmware name. ReadBinFromFile then loads the bytes into BinaryData and
' ByteCount, and the send button moves BootloaderState from IDLE to STARTBOOTLOAD. BootTimer_Tick
' drives the rest: it switches the port to bootload settings, waits for the bootloader unless
' initialization is skipped, starts the transfer, polls it while refreshing the status boxes, and
' finally restores the operational port settings. Stop and close requests only set flags or
' states, which the timer acts on at its next tick.
Partial Public Class FirmwareUpdate
    Friend MAXFILEBYTES As Integer
    Friend FileNameToLoad As String
    Friend DirectoryName As String
    Friend FirmExtension As String
    ''' <summary>
    ''' Holds the contents of the last file read. Read it together with ByteCount: a failed read
    ''' zeroes ByteCount but leaves the previous array here, so ByteCount &gt; 0 is the test for a
    ''' usable image.
    ''' </summary>
    Friend BinaryData() As Byte
    Friend ByteCount As Integer
    Friend TargetBootMethod As BOOTLOADERS
    Friend TargetFirmwareVer As String


    Friend BytesTransferred As Integer
    ''' <summary>
    ''' Set by the stop button and read by the timer. In RESETRADIO it ends the wait, and in
    ''' SENDINGFILE it decides whether a finished transfer counts as cancelled or done.
    ''' STARTBOOTLOAD clears it for each new run.
    ''' </summary>
    Friend CancelUpload As Boolean
    Friend MyXmodem As New Xmodem
    ''' <summary>
    ''' The steps BootTimer_Tick walks through are STARTBOOTLOAD, then START_RESETRADIO and
    ''' RESETRADIO (or straight to STARTSENDING when initialization is skipped), HEARDBOOTLOADER,
    ''' STARTSENDING and SENDINGFILE. The run then ends in DONESENDING, FAILEDWAKUP or
    ''' BOOTCANCELLED, and GOTO_IDLE returns it to IDLE.
    ''' </summary>
    Enum BootStates
        IDLE
        STARTBOOTLOAD     ' User clicked button to start
        START_RESETRADIO
        RESETRADIO
        PAUSE_TO_WAKE
        WAKEBOOTLOADER
        PUTINCOMMANDMODE
        WAITCOMMANDMODE
        HEARDBOOTLOADER
        STARTSENDING
        SENDINGFILE
        DONESENDING
        FAILEDWAKUP
        BOOTCANCELLED
        GOTO_IDLE
    End Enum
    ''' <summary>
    ''' Shared between the event handlers and the timer. The send button may only move it from IDLE
    ''' to STARTBOOTLOAD, and closing the form forces GOTO_IDLE. All other changes happen inside
    ''' BootTimer_Tick.
    ''' </summary>
    Friend BootloaderState As BootStates
    ''' <summary>
    ''' RESETRADIO waits for this to become true before moving on. STARTBOOTLOAD clears it so that a
    ''' flag left over from an earlier run does not skip the wait.
    ''' </summary>
    Friend BootloaderHeard As Boolean
    Friend UploadInProgress As Boolean
    ''' <summary>
    ''' Serial settings to put back on the COM port after bootloading. ConfigureCommSettings(False)
    ''' compares the pipe against these four values and restores them.
    ''' </summary>
    Friend OperationalBaud As Integer
    Friend Operationalbits As Integer
    Friend Operationalstop As Integer
    Friend OperationalParity As String

    ''' <summary>
    ''' Copies the Xmodem sender's counters and status into the form's boxes, once per tick during
    ''' SENDINGFILE. If PercentDone falls outside the progress bar's Minimum..Maximum range, the
    ''' assignment throws and the catch absorbs it, so the lines after it are skipped.
    ''' </summary>
    Friend Function UpdateStatusInfo() As Boolean
        Try
            BytesSentBox.Text = MyXmodem.TotalBytesOut
            ProtocolBox.Text = MyXmodem.ProtocolText
            BlockErrBox.Text = MyXmodem.TotalBlockErrors.ToString
            BlockCountBox.Text = MyXmodem.TotalBlocksSent.ToString
            TransferStatusText.Text = MyXmodem.StatusText
            FileSizeTxt.Text = ByteCount.ToString & "(bytes)"
            TransferProgressBar.Value = MyXmodem.PercentDone
            ' Once the sender reports that no transfer is running, the bar is hidden and the
            ' sender's thread is stopped. SENDINGFILE makes its last call here just after it sees
            ' the transfer end, so this branch runs at the end of each send.
            If MyXmodem.TransferInProgress Then
                TransferProgressBar.Visible = True
            Else
                TransferProgressBar.Visible = False
                MyXmodem.StopThread()
            End If

        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' A close by the user only hides the form and cancels the close, so this instance and its
    ''' fields stay alive for reuse; an application exit or shutdown is let through. Any bootload
    ''' sequence is sent to GOTO_IDLE.
    ''' </summary>
    Private Sub FirmwareUpdate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            Me.Hide()
            BootloaderState = BootStates.GOTO_IDLE
            e.Cancel = (e.CloseReason = CloseReason.UserClosing)
        Catch ex As Exception

        End Try
        
    End Sub

    Private Sub FirmwareUpdate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FileNameToLoad = ""
            CancelUpload = False
            ' The timer stays enabled from here on. Closing only hides the form, so the timer
            ' keeps ticking and still processes the GOTO_IDLE that is set on close.
            BootTimer.Enabled = True

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Prepares the form before it is shown. TargetFirmwareVer, TargetBootMethod, FirmExtension and
    ''' FileNameToLoad must already be set, because they are copied into the dialog and the boxes
    ''' here.
    ''' </summary>
    Public Sub InitializeForms()
        Try
            FirmwareFileDialog.DefaultExt = ".txt"
            ' Zeroing ByteCount makes the send button refuse to start until a file is read again.
            ByteCount = 0
            FirmwareFileDialog.Filter = "Radio Firmware files (*." & FirmExtension & ")| *." & FirmExtension
            FirmwareFileDialog.Title = "Select File to Update Firmware"
            CurrentRev.Text = TargetFirmwareVer
            BootloadTypeBox.Text = TargetBootMethod.ToString
            FileNameBox.Text = FileNameToLoad
            MyXmodem.StateCounter = 0
            CancelUpload = False
        Catch ex As Exception

        End Try
    End Sub

    Public Sub ReadBinFromFile()
        Try
            ' A name of one character or less is treated as no file, so the count and the box are
            ' cleared instead of reading anything.
            If FileNameToLoad.Count > 1 Then
                FileNameBox.Text = FileNameToLoad
                GetBinaryFile(FileNameToLoad)
            Else
                ByteCount = 0
                FileNameBox.Text = ""
            End If
        Catch ex As Exception

        End Try
    End Sub
    Public Sub GetBinaryFile(ByVal fname As String)
        Try
            Dim bytes() As Byte
            ' Cleared before the read so that a failed read leaves ByteCount at 0, and the send
            ' button then refuses to start.
            ByteCount = 0
            bytes = My.Computer.FileSystem.ReadAllBytes(fname)
            BinaryData = bytes
            ByteCount = bytes.Count
        Catch ex As Exception
            MsgBox("Error. Could not read firmware file " & fname)

        End Try
    End Sub
    ''' <summary>
    ''' Shows the open dialog until a file is accepted. When the current radio has a firmware name,
    ''' the chosen path must contain it; otherwise the user is asked, where Yes accepts the file, No
    ''' shows the dialog again, and Cancel clears FileNameToLoad and returns. When there is no
    ''' firmware name, any choice is accepted, including an empty one.
    ''' </summary>
    Public Sub GetFileName()
        'GetFileName
        Try
            Dim goodfile As Boolean
            goodfile = False

            If Not System.IO.Directory.Exists(DirectoryName) Then
                Try
                    System.IO.Directory.CreateDirectory(DirectoryName)
                Catch ex As Exception
                End Try
            End If
            ' Checked again because a failed creation is ignored above. In that case the user's
            ' Documents folder becomes the starting folder.
            If Not System.IO.Directory.Exists(DirectoryName) Then
                DirectoryName = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\"
            End If

            While Not goodfile
                FirmwareFileDialog.InitialDirectory = DirectoryName
                FirmwareFileDialog.FileName = ""
                FirmwareFileDialog.DefaultExt = FirmExtension
                ' Replaces the filter set in InitializeForms, so the dialog lists .bin files or
                ' all files.
                FirmwareFileDialog.Filter = "Product Firmware (bin)|*.bin| All Files (*.*)|*.*"
                FirmwareFileDialog.ShowDialog()
                ' Cancelling the dialog leaves an empty name, which fails the Contains test below
                ' and so also brings up the model prompt.
                FileNameToLoad = FirmwareFileDialog.FileName

                If CurrentRadio.FirmwareFile.Count > 0 Then
                    If FileNameToLoad.Contains(CurrentRadio.FirmwareFile) Then
                        goodfile = True
                    Else

                        Dim yesno As Integer
                        yesno = MsgBox("This file appears to be for a different model radio. Do you wish to proceed?", MsgBoxStyle.YesNoCancel)
                        If yesno = vbYes Then
                            goodfile = True

                        End If
                        If yesno = vbCancel Then
                            FileNameToLoad = ""
                            Exit Sub
                        End If
                    End If
                Else
                    goodfile = True
                End If
            End While                                   ' Not goodfile
        Catch ex As Exception

        End Try

    End Sub
    Public Sub UpdateFormInformation()
        Try
            BootloadTypeBox.Text = TargetBootMethod.ToString
            FileNameBox.Text = FileNameToLoad
        Catch ex As Exception

        End Try
    End Sub
    Private Sub FirmwareFileDialog_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles FirmwareFileDialog.FileOk
        Try
            ' Sets the same name that GetFileName reads back after ShowDialog returns.
            FileNameToLoad = FirmwareFileDialog.FileName

        Catch ex As Exception

        End Try

    End Sub

    Private Sub CurrentRev_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CurrentRev.TextChanged

    End Sub

    Private Sub StopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopButton.Click
        Try
            ' This only requests cancellation. The timer notices CancelUpload, or the sender's end
            ' of transfer, on a later tick.
            CancelUpload = True
            MyXmodem.CancelTransfer = True
            MyXmodem.TransferTimer.Enabled = False
            
        Catch ex As Exception

        End Try
        
    End Sub

    Private Sub SendFirmwareButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendFirmwareButton.Click
        Try
            ' A click with no file loaded, or while a sequence is already running, does nothing.
            If MyXmodem.TransferInProgress Then
                MsgBox("Wait.  Transfer is already in progress.")
            Else
                If ByteCount > 0 AndAlso BootloaderState = BootStates.IDLE Then
                    BootloaderState = BootStates.STARTBOOTLOAD
                End If
            End If
        Catch ex As Exception

        End Try
        
    End Sub

    ''' <summary>
    ''' Steps the bootload sequence every 10 ms. The code names no command that resets a radio, so
    ''' the user is asked to reset it and the sequence waits for the bootloader's prompt; Skip
    ''' Initialization (radio already in its bootloader) goes straight to sending.
    ''' </summary>
    Private Sub BootTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BootTimer.Tick
        Try
            Select Case BootloaderState
                Case BootStates.STARTBOOTLOAD
                    UploadInProgress = True
                    CancelUpload = False
                    BootloaderHeard = False
                    ' Switches the port to bootload settings before any waiting or sending starts.
                    ConfigureCommSettings(True)
                    If SkipInitBox.Checked Then
                        BootloaderState = BootStates.STARTSENDING
                    Else
                        BootloaderState = BootStates.START_RESETRADIO
                    End If
                Case BootStates.START_RESETRADIO
                    BootStateText.Text = "Reset the radio."
                    ' Restarts the tick count that RESETRADIO compares against its limit.
                    MyXmodem.StateCounter = 0
                    BootloaderState = BootStates.RESETRADIO
                Case BootStates.RESETRADIO
                    ' About a minute (6000 ticks) for the user to reset the radio.
                    MyXmodem.IncrementStateCounter()
                    If CancelUpload Then
                        BootloaderState = BootStates.BOOTCANCELLED
                    ElseIf BootloaderHeard Then
                        BootloaderState = BootStates.HEARDBOOTLOADER
                    ElseIf MyXmodem.StateCounter > 6000 Then
                        BootloaderState = BootStates.FAILEDWAKUP
                    End If
                Case BootStates.HEARDBOOTLOADER
                    BootStateText.Text = "Heard bootloader"
                    BootloaderState = BootStates.STARTSENDING
                Case BootStates.STARTSENDING
                    BootStateText.Text = "Sending file."
                    ' The sender writes through the shared comm pipe and is handed the whole image
                    ' with ByteCount. From here on the timer only polls TransferInProgress.
                    MyXmodem.ByteArrayWriteFunction = AddressOf Manager.MyCommPipe.WriteByteArray
                    MyXmodem.SendBytes(BinaryData, ByteCount, AddressOf Manager.MyCommPipe.Write, AddressOf Manager.MyCommPipe.Write)
                    BootloaderState = BootStates.SENDINGFILE
                Case BootStates.SENDINGFILE
                    ' Checked before the update, so the last update shows the final status.
                    If Not MyXmodem.TransferInProgress Then
                        BootloaderState = If(CancelUpload, BootStates.BOOTCANCELLED, BootStates.DONESENDING)
                    End If
                    UpdateStatusInfo()
                Case BootStates.DONESENDING
                    BootStateText.Text = "Done."
                    BootloaderState = BootStates.GOTO_IDLE
                Case BootStates.FAILEDWAKUP
                    BootStateText.Text = "No bootloader."
                    BootloaderState = BootStates.GOTO_IDLE
                Case BootStates.BOOTCANCELLED
                    BootStateText.Text = "Cancelled."
                    BootloaderState = BootStates.GOTO_IDLE
                Case BootStates.GOTO_IDLE
                    ' Also reached when the form closes: a send still running is cancelled.
                    MyXmodem.CancelTransfer = True
                    ' Returns the COM port to the operational settings. For example, after a run
                    ' at 38400 8N1 with OperationalBaud 9600, the pipe is closed and reopened at
                    ' 9600.
                    ConfigureCommSettings(False)
                    UploadInProgress = False
                    BootloaderState = BootStates.IDLE
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ChangeFileButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeFileButton.Click
        Try
            ' Order matters: GetFileName sets FileNameToLoad, the boxes then show it, and
            ' ReadBinFromFile loads the bytes. Cancelling the model prompt empties the name, so
            ' ByteCount drops to 0.
            GetFileName()
            UpdateFormInformation()
            ReadBinFromFile()
        Catch ex As Exception

        End Try
        
    End Sub

    Private Sub BlockCountLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlockCountLabel.Click

    End Sub
    ''' <summary>
    ''' Acts only for BOOT_2012 on a COM-port pipe; any other method or connection leaves the port
    ''' untouched. True selects the fixed bootload settings and False selects the Operational
    ''' values.
    ''' </summary>
    Public Sub ConfigureCommSettings(ByVal BootSpeed As Boolean)
        Try
            Select Case TargetBootMethod
                Case BOOTLOADERS.BOOT_2012

                    If Manager.MyCommPipe.MyCommMethod = CommunicationPipe.CommunicationMethod.COMport Then
                        If BootSpeed = False Then                                    ' False is Operational speed
                            ' The port is closed and reopened only when one of the four settings
                            ' differs. For example, at 38400 8N1 with OperationalBaud 9600, the
                            ' baud test alone triggers the reconnect.
                            If Manager.MyCommPipe.COMbaud <> Me.OperationalBaud Or _
                            Manager.MyCommPipe.COMbits <> Me.Operationalbits Or _
                            Manager.MyCommPipe.COMstop <> Me.Operationalstop Or _
                            Manager.MyCommPipe.COMparity <> Me.OperationalParity Then
                                Manager.MyCommPipe.Close()          ' disconnect comm connection
                                Manager.MyCommPipe.COMbaud = OperationalBaud
                                Manager.MyCommPipe.COMbits = Operationalbits
                                Manager.MyCommPipe.COMstop = Operationalstop
                                Manager.MyCommPipe.COMparity = OperationalParity
                                Manager.MyCommPipe.ConnectPipe()
                                ' Keeps the manager's baud box in step with the reopened port.
                                PositionCombo(Manager.COMBaudBox, Manager.MyCommPipe.COMbaud.ToString)
                            End If
                        Else                       'bootloading
                            ' Bootload settings are 38400 baud, 8 data bits, 1 stop bit and no
                            ' parity. A port already set that way is left open as it is.
                            If Manager.MyCommPipe.COMbaud <> 38400 Or _
                           Manager.MyCommPipe.COMbits <> 8 Or _
                           Manager.MyCommPipe.COMstop <> 1 Or _
                           Manager.MyCommPipe.COMparity <> "N" Then
                                Manager.MyCommPipe.Close()          ' disconnect comm connection
                                Manager.MyCommPipe.COMbaud = 38400
                                Manager.MyCommPipe.COMbits = 8
                                Manager.MyCommPipe.COMstop = 1
                                Manager.MyCommPipe.COMparity = "N"
                                Manager.MyCommPipe.ConnectPipe()
                                PositionCombo(Manager.COMBaudBox, Manager.MyCommPipe.COMbaud.ToString)
                            End If
                        End If
                    End If                      ' Is Commpape connected to com port
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FirmwareUpdate_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub
End Class
