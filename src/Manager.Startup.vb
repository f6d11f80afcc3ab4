' Sets up the radio manager window and runs its serial link to a radio. On load it creates the
' communication pipe, the firmware updater and the terminal objects. It then fills the model list
' and feature tabs, resolves the data and config paths under My Documents, and loads or rebuilds
' the config before starting StateMachineTimer. Each tick of that timer advances ComTimer and
' calls RunCommStateMachine, while DiscoverButton switches ComState between starting a connection
' and disconnecting. ProcessRadioResponses reads the last received line, updates command-mode and
' model state, and passes the command and line on to ProcessACommand.
Imports WindowsApplication1.Subs
Imports WindowsApplication1.Declarations
Imports WindowsApplication1.MainSubs
Imports WindowsApplication1.Communications

Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    Private WithEvents TCPhostIP As TextBox


    Private WithEvents TCPServerIP As ComboBox

#Region "Program Initializations"


    ''' <summary>
    ''' Saves the config before shutting the pipe down. Any exception is swallowed so closing is
    ''' never blocked, but if SaveConfig throws, Shutdown is skipped.
    ''' </summary>
    Private Sub ManagerClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveConfig(ManagerConfigFile)
            MyCommPipe.Shutdown()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Manager_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

    End Sub

    Private Sub Manager_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape acts only while connected with the factory panel shown. It clears both the
        ' terminal box and the terminal form, and marks the key handled so nothing else processes
        ' it.
        If ((MyCommPipe.Connected) And (FactoryBox.Visible)) Then
            Select Case e.KeyChar
                Case Chr(27) 'ESCAPE
                    TerminalWindow.Clear()
                    MyTerminal.Clear()
                    e.Handled = True
                    Return
            End Select
        End If
    End Sub

    Private Sub Manager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This title is replaced near the end of the first Try by one built from MyCompanyName,
        ' unless an earlier step in that block throws.
        Me.Text = "Radio Manager" & Me.ProductVersion

        ' Object creation has its own Try so a failure here does not stop the UI setup below. An
        ' existing MyTerminal is kept rather than recreated.
        Try
            MyCommPipe = New CommunicationPipe
            MyFirmwareUpdate = New FirmwareUpdate
            If MyTerminal Is Nothing Then MyTerminal = New TerminalForm

            MyTerminal.Hide()

        Catch ex As Exception

        End Try
        Try
            UpdateFirmwareToolStripMenuItem.Visible = True
            FactoryBox.Visible = False
            ConfigFileText.Text = "None"
            LoadToolTips()

            Me.HorizontalScroll.Enabled = True
            Me.AutoScroll = True
            Me.HorizontalScroll.Visible = True

            ' FreqTree gets this list so its nodes can show these images by their IMG_ keys.
            Dim ImageList = New ImageList
            ImageList.Images.Add(IMG_CH, My.Resources.ch)
            ImageList.Images.Add(IMG_RX, My.Resources.rx)
            ImageList.Images.Add(IMG_TX, My.Resources.tx)
            ImageList.Images.Add(IMG_WIDE, My.Resources.wide)
            ImageList.Images.Add(IMG_NARROW, My.Resources.narrow)
            ImageList.Images.Add(IMG_BANDWIDTH, My.Resources.bandwidth)

            FreqTree.ImageList = ImageList
            AutoDetect.Checked = False

            ' These defaults stay in force unless a later step replaces them; the fallback block
            ' checks both of them again.
            ManagerIOport = "COM1"
            MyCommPipe.COMbaud = 9600

            AutoDetect.Checked = False

            Interaction.SelectTab(0)

            ' COMbits is limited to 7 or 8 and starts at 8.
            COMbits.Minimum = 7
            COMbits.Maximum = 8
            COMbits.Value = 8

            InitializeRadioList()

            ModelNumBox.Items.Clear()
            ' Only radios with a ModelNumber are listed, so list positions need not match MyRadios
            ' positions. If no radio qualifies, setting SelectedIndex to 0 throws, and the rest of
            ' this block, path setup included, is skipped in favour of the error message.
            For Each Radio In MyRadios
                If Radio.ModelNumber IsNot Nothing Then
                    ModelNumBox.Items.Add(Radio.ModelNumber.Value)
                End If
            Next
            ModelNumBox.SelectedIndex = 0

            BuildFeatureTabs(CurrentRadio)

            UpdateTestSettings()

            TestChannel.Value = 1
            SetupFactoryObjects()
            NoFactorySettings()

            ' Fills ComPortList with port names up to maxCOMPORTS.
            LoadComPortBox(ComPortList, maxCOMPORTS)
            'Set paths
            Try
                LogFilePath = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & CompanyName & "\"
                ' The name changes daily and the day of year is not zero-padded, so on day 5 of a
                ' year the name ends in _5.txt.
                LogFileName = "RMlog_" & Now.Year & "_" & Now.DayOfYear & ".txt"
                ' The config file and data directory sit under
                ' MyDocuments\CompanyName\ProductName, while the log path is one level higher.
                ManagerConfigFile = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & CompanyName & "\" & Application.ProductName & "\manager.ini"
                ManagerDataDir = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & CompanyName & "\" & Application.ProductName & "\"
                LastStoreDirectory = ""
            Catch ex As Exception

            End Try
            'Always make sure our data directory exists
            If Not My.Computer.FileSystem.DirectoryExists(ManagerDataDir) Then
                My.Computer.FileSystem.CreateDirectory(ManagerDataDir)
            End If
            'If we have a config file, load it .

            If My.Computer.FileSystem.FileExists(ManagerConfigFile) Then
                LoadConfig(ManagerConfigFile)
            Else
                ' On Yes, the config windows are initialised for the selected model index and
                ' RV-M7 becomes the current radio before saving. On No, nothing is saved and this
                ' question returns on the next start.
                If MsgBox("Missing configuration file:" & ManagerConfigFile & "   OK to rebuild it?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    InitConfigWindows(ModelNumBox.SelectedIndex)
                    CurrentRadio = GetRadioModel("RV-M7")
                    SaveConfig(ManagerConfigFile)
                End If
            End If

            Me.Text = MyCompanyName & " Radio Manager " & Microsoft.VisualBasic.Left(Me.ProductVersion.ToString, 3)
        Catch ex As Exception
            MsgBox("Error. " & ex.Message)
        End Try
        Try
            ' The fallback runs even when a step above failed. The tabs are built again because the
            ' config load or the fallback may have changed CurrentRadio.
            If CurrentRadio Is Nothing Then
                CurrentRadio = GetRadioModel("RV-M7")
            End If
            BuildFeatureTabs(CurrentRadio)
            ClearUpdateChecks()

            If ManagerIOport Is Nothing Then
                ManagerIOport = "COM1"
            End If

            ' PositionCombo is treated as not finding the text when it returns a negative value.
            ' In that case the first listed port is chosen and ManagerIOport follows it, provided
            ' the list is not empty.
            If (PositionCombo(ComPortList, ManagerIOport) < 0) And (ComPortList.Items.Count > 0) Then
                ComPortList.SelectedIndex = 0
                ManagerIOport = ComPortList.SelectedItem
            End If
            If MyCommPipe.COMbaud = 0 Then
                MyCommPipe.COMbaud = 9600
            End If
            ' If the baud rate is not in the list, the box shows 9600, but COMbaud keeps its own
            ' value.
            If PositionCombo(COMBaudBox, MyCommPipe.COMbaud.ToString) < 0 Then
                PositionCombo(COMBaudBox, "9600")
            End If
            ' ComTimer counts seconds from this point. StateMachineTimer_Tick adds the interval to it on each
            ' tick.
            ComTimer = 0
            StateMachineTimer.Start()

            DiscoverButton.Focus()

        Catch ex As Exception
            'catch-all
        End Try

    End Sub

    Public Function App_Path() As String
        ' Returns the folder the application domain was loaded from.
        Return AppDomain.CurrentDomain.BaseDirectory()
    End Function

    Private Sub FreqTree_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        Dim NodeIndex As Integer = e.Node.Index
        Dim NodeLevel As Integer = e.Node.Level

        ' Root nodes cannot be renamed in place; nodes at any deeper level can.
        If NodeLevel = 0 Then
            FreqTree.LabelEdit = False
        Else
            FreqTree.LabelEdit = True
        End If
        If e.Node.Index = 1 Then


        End If
    End Sub

    Private Sub BasicBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub

    Private Sub FileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileToolStripMenuItem.Click


    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    Private Sub SerialBaudLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SerialBaudLabel.Click

    End Sub

    Private Sub SaveConfigurationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        SaveConfig(ManagerConfigFile)
    End Sub

    Public Sub StateMachineTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StateMachineTimer.Tick
        ' TimerSequence survives between ticks and cycles 0 to 4.
        Static TimerSequence As Integer = 0

        ' The interval is in milliseconds and "/" divides as floating point, so a 250 ms interval
        ' adds 0.25 seconds per tick.
        ComTimer += StateMachineTimer.Interval / 1000
        ' Parts are not zero-padded, so 9:05:03 shows as "9:5:3".
        TimeLabel.Text = Now.TimeOfDay.Hours.ToString & ":" & Now.TimeOfDay.Minutes.ToString & ":" & Now.TimeOfDay.Seconds.ToString


        ' The title is rewritten on every tick, which overrides whatever Manager_Load set.
        If ProgramOperation = viewMODES.EXPERT Then
            Me.Text = "Radio Manager  " & Me.ProductVersion & "   (Expert mode)"
        Else
            Me.Text = "Radio Manager  " & Me.ProductVersion
        End If

        RunCommStateMachine()

        ' ClearUpdates is enabled while any update checkbox is ticked. WriteButton also needs a
        ' live connection, so writing is possible only with pending changes while connected.
        ClearUpdates.Enabled = Update1.Checked Or Update2.Checked Or Update3.Checked Or Update4.Checked Or Update5.Checked Or Update6.Checked Or Update7.Checked Or Update8.Checked Or Update9.Checked Or Update10.Checked Or UpdatePL1.Checked
        WriteButton.Enabled = (ClearUpdates.Enabled) And (MyCommPipe.Connected)


        TimerSequence += 1
        If (TimerSequence > 4) Then TimerSequence = 0
    End Sub

    Private Sub DiscoverButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiscoverButton.Click

        Try


            ' A click is ignored while a firmware upload is running; otherwise the updater window
            ' is closed before connecting.
            If (MyFirmwareUpdate.Visible) AndAlso MyFirmwareUpdate IsNot Nothing Then
                If Not MyFirmwareUpdate.UploadInProgress Then
                    MyFirmwareUpdate.Hide()
                    MyFirmwareUpdate.Visible = False
                Else
                    Return
                End If
            End If

            ' From NoRadioOffline a click starts a connection; from any other state it requests a
            ' disconnect. The queue is flushed both ways so stale commands are not sent into the
            ' new state.
            If ComState = ConnectionMachinestates.NoRadioOffline Then
                DiscoverButton.Text = "Stop Searching"
                TerminalWindow.Clear()
                ComState = ConnectionMachinestates.StartConnection
                FlushQueue()
                CurrentOperation = CurrentOperations.Connecting

            Else

                DiscoverButton.Text = "Discover Radio"
                TerminalWindow.Clear()
                FlushQueue()
                ComState = ConnectionMachinestates.DisconnectAttempt
                StatusTextTop.Text = "Off-Line"

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub COMBaudBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COMBaudBox.Click

    End Sub


    Private Sub COMBaudBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles COMBaudBox.MouseClick

    End Sub

    Private Sub COMBaudBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles COMBaudBox.MouseDown

    End Sub

    Private Sub COMBaudBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' If the text cannot be converted, the exception is swallowed and the previous baud
            ' rate stays.
            MyCommPipe.COMbaud = StringToInt(COMBaudBox.Text)
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Terminal mode key handlers"

    Private Sub TerminalWindow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TerminalWindow.KeyDown
        ' Marks every key pressed without Ctrl as handled, leaving Ctrl combinations to the
        ' control.
        If Not e.Control Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Typed characters are written to the radio one at a time; Escape only clears the box locally.
    ''' When not connected, nothing is sent and the key is left unhandled.
    ''' </summary>
    Private Sub TerminalWindow_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TerminalWindow.KeyPress
        Dim A As String = "ATVR" & vbCrLf
        Dim B As Char
        Try
            B = e.KeyChar
            If MyCommPipe.Connected Then
                Select Case e.KeyChar
                    Case Chr(27) 'ESCAPE
                        TerminalWindow.Clear()
                    Case Else
                        ' Enter is sent as CR followed by LF, so the radio receives a full line
                        ' ending.
                        If B = Convert.ToChar(13) Then
                            MyCommPipe.Write(B)
                            B = Chr(10)
                            MyCommPipe.Write(B)
                        Else
                            MyCommPipe.Write(B)
                        End If
                        e.Handled = True

                End Select
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Returns True only when the last command, upper-cased, was BAND or OPTIONS, and False for
    ''' every other command.
    ''' </summary>
    Public Function ProcessRadioErrors() As Boolean
        Dim CmdSentB As String = UCase(NewComms.CommandSent)
        Dim LineCount = NewComms.TotalLines
        Dim A As String

        If LineCount > 1 Then
            A = Lines(LineCount - 1)
        Else
            A = ""
        End If
        Dim B As Boolean = False
        Select Case CmdSentB
            Case "BAND"
                B = True
            Case "OPTIONS"

                B = True
            Case Else
                B = False
        End Select

        Return (B)
    End Function

    Public Sub ProcessRadioResponses()
        Dim CmdSentB As String = UCase(NewComms.CommandSent)
        Dim LineCount = NewComms.TotalLines
        Dim ModelName As String
        Dim A As String
        Dim Running As Boolean
        ' The last line is used only when more than one line arrived: with TotalLines = 3, A is
        ' Lines(2), while with 0 or 1 line A is empty.
        If LineCount > 1 Then
            Running = True
            A = Lines(LineCount - 1)
        Else
            Running = False
            A = ""
        End If

        Select Case CmdSentB
            ' ATCN, ATSV and EXIT each leave command mode.
            Case "ATCN"
                ConnectedInCommandMode = False
                Running = False
            Case "ATSV"
                ConnectedInCommandMode = False
                Running = False
            Case "EXIT"
                ConnectedInCommandMode = False
                Running = False
            Case "+++"
                'The radio just returned us a model number
                ModelName = ""
                Dim I As Integer = 0
                ' Scans lines from the first until FindAmodel returns a non-empty name. If none
                ' matches, ModelName stays empty, FindStringExact returns -1 and the model
                ' selection is cleared.
                While (I < NewComms.TotalLines) And (ModelName.Count = 0)
                    ModelName = FindAmodel(Lines(I))
                    I += 1
                End While
                Try
                    CurrentRadio = GetRadioModel(ModelName)
                    ' An unknown model leaves CurrentRadio as Nothing and the feature tabs
                    ' unchanged.
                    If CurrentRadio IsNot Nothing Then
                        BuildFeatureTabs(CurrentRadio)
                    End If
                Catch ex As Exception

                End Try
                ModelNumBox.SelectedIndex = ModelNumBox.FindStringExact(ModelName)
        End Select

        ' When a parameter was sent but GotRPR is still False, ProcessACommand is skipped.
        ' Otherwise it receives the selected model index, the command and the last line.
        If Len(NewComms.ParameterSent) > 0 And (NewComms.GotRPR = False) Then
            Running = False
        Else
            Try
                ProcessACommand(ModelNumBox.SelectedIndex, CmdSentB, A)
            Catch ex As Exception

            End Try
        End If

    End Sub

End Class
