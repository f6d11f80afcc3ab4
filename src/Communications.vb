' Probes serial ports to fill a connection picker, and parses each batch of received bytes into
' the shared Lines buffer and NewComms flags that other code polls for replies. ProcessNewData
' hands each byte to the WMX decoder, the serial viewer, MyTerminal and any running XMODEM
' transfer, then classifies it. A CR closes the current line and checks it for reply text. The
' line index only advances when the next printable byte arrives, so those checks see the finished
' line.
Imports System.IO.Ports

Public Module Communications
    ''' <summary>
    ''' One SerialPort object is reused for COM1 up to MaxPortsToScan, and a port is listed only if
    ''' Open succeeds. For example, with MaxPortsToScan 4 and only COM2 and COM4 free, the list
    ''' becomes COM2, COM4, TCP Client, TCP Server.
    ''' </summary>
    Public Sub LoadComPortBox(ByVal LB As ComboBox, ByVal MaxPortsToScan As Integer)
        Dim CommID As String = CStr(0)
        Dim sCommportSearch As String
        LB.Items.Clear()

        Dim mycom As New SerialPort
        '_______________________ Loop just creates a bunch of COM ports into the combo box __________
        For iComPortNumber = 1 To MaxPortsToScan
            Try
                ' SerialPort refuses a PortName change while open, so the port is closed before
                ' each new number, and any error is ignored.
                mycom.Close()
            Catch ex As Exception

            End Try
            Try
                mycom.Close()
                sCommportSearch = "COM" & Trim$(Str$(iComPortNumber))
                Manager.StatusTextTop.Text = ("Search for :" & sCommportSearch)
                Manager.Update()
                Manager.Refresh()
                mycom.PortName = sCommportSearch
                ' Open throws for a missing or busy port, and the empty Catch then skips that
                ' number.
                mycom.Open()

                If mycom.IsOpen Then
                    LB.Items.Add(sCommportSearch)
                    ' CommID counts the ports already listed, so this selects the entry just
                    ' added, and the scan ends on the last port found.
                    LB.SelectedIndex = CommID
                    LB.ValueMember = iComPortNumber
                    CommID += 1
                End If
            Catch ex As Exception

            End Try
            Try
                mycom.Close()
            Catch ex As Exception

            End Try
        Next iComPortNumber
        ' The TCP choices are always appended, even when no serial port opened.
        LB.Items.Add(TCPCLIENT_TXT)
        LB.Items.Add(TCPSERVER_TXT)
    End Sub
    ''' <summary>
    ''' Only codes 13, 58, 10, 8 and those above 13 are matched; codes 0 to 7, 9, 11 and 12 only
    ''' reach the listeners. The outer Try swallows any failure and ends the batch early.
    ''' </summary>
    Public Sub ProcessNewData(ByVal SomeNewBytes() As Byte)
        'here we take over the TextWindow and do all the action from here
        Dim NewByte As Byte
        Dim NewChar As Char
        Dim NewInt As Integer
        Dim i As Integer
        Dim ChunkText As String = ""
        Try
            For i = 0 To SomeNewBytes.Length - 1
                ' A listener that throws does not stop this byte being parsed, since the Select is
                ' outside this Try.
                Try
                    NewByte = SomeNewBytes(i)
                    ' A byte converts to the char with the same code from 0 to 255, so NewInt
                    ' equals the byte value.
                    NewChar = Convert.ToChar(SomeNewBytes(i))
                    NewInt = AscW(NewChar)
                    WMX.InputWMXchars(NewByte)

                    NewComms.TotalBytes += 1
                    If SerialViewer.Visible Then
                        SerialViewer.UpdateRXviewer(NewChar, NewInt)
                    End If

                    MyTerminal.AddText(NewByte)
                    If Manager.MyFirmwareUpdate IsNot Nothing Then
                        If Manager.MyFirmwareUpdate.MyXmodem IsNot Nothing Then
                            Manager.MyFirmwareUpdate.MyXmodem.NewCharIn(NewByte)
                        End If
                    End If
                Catch ex As Exception

                End Try

                ' Case 58 must stay above Case Is > 13, which would otherwise catch the colon and
                ' skip the password check.
                Select Case NewInt
                    Case 13 'carriage return
                        ChunkText &= NewChar
                        If NewComms.TotalLines > 0 Then
                            NewComms.GotEOL = True 'this flag used in timeout techniques
                            ' Each match overwrites Response, so the last check wins: a line
                            ' holding both error and </rpr> ends as GotEndRPR. OK and TIMEOUT must
                            ' be the whole line, ERROR and </RPR> are case-blind substrings, and
                            ' the bootloader texts are case-sensitive.
                            If Lines(NewComms.TotalLines) = "OK" Then
                                NewComms.Response = RadioResponses.GotOK
                            End If
                            If Lines(NewComms.TotalLines).Contains("Bootload") Or Lines(NewComms.TotalLines).Contains("RVBL>") Then
                                'We are in the bootloader
                                NewComms.Response = RadioResponses.GotBootloadPrompt
                                If Manager.MyFirmwareUpdate IsNot Nothing Then
                                    Manager.MyFirmwareUpdate.BootloaderHeard = True
                                End If

                            End If
                            If Lines(NewComms.TotalLines) = "TIMEOUT" Then
                                NewComms.Response = RadioResponses.GotTIMEOUT
                            End If
                            If InStr(Lines(NewComms.TotalLines).ToUpper, "ERROR") > 0 Then
                                NewComms.Response = RadioResponses.GotError
                            End If
                            If InStr(Lines(NewComms.TotalLines).ToUpper, "</RPR>") > 0 Then
                                NewComms.Response = RadioResponses.GotEndRPR
                                NewComms.GotRPR = True
                                NewComms.GotEOL = True
                            End If
                        End If
                        ' Each CR goes into the pane as CR LF, which every RichTextBox shows as
                        ' one line break (Mono's ignores a lone CR).
                        Manager.TerminalWindow.AppendText(vbCrLf)
                    ' Unlike the general case, a colon never advances TotalLines, so it joins the
                    ' current line even right after a CR.
                    Case 58 'this is a :, 
                        ChunkText &= NewChar
                        NewComms.GotEOL = False
                        ' Stored lines are capped at 200 chars, and extra chars reach the pane but
                        ' not Lines or InputBytes.
                        If Lines(NewComms.TotalLines).Length < 200 Then
                            Lines(NewComms.TotalLines) &= NewChar
                            NewComms.InputBytes &= NewChar
                        End If
                        If InStr(Lines(NewComms.TotalLines).ToUpper, ("password:").ToUpper) > 0 Then
                            'Oh boy, the unit is asking for a password
                            NewComms.GotPASSprompt = True
                        End If
                        Manager.TerminalWindow.AppendText(NewChar)
                    Case Is > 13
                        ChunkText &= NewChar
                        If NewComms.TotalLines = 0 Then
                            NewComms.TotalLines = 1
                            Lines(NewComms.TotalLines) = ""
                        End If

                        If NewComms.GotEOL And NewComms.TotalLines < Lines.GetUpperBound(0) Then
                            NewComms.TotalLines += 1
                            Lines(NewComms.TotalLines) = ""
                        End If
                        If Lines(NewComms.TotalLines).Length < 200 Then
                            Lines(NewComms.TotalLines) &= NewChar
                            NewComms.InputBytes &= NewChar

                        End If
                        NewComms.GotEOL = False
                        Manager.TerminalWindow.AppendText(NewChar)

                    Case 10 'line feed
                        ' The CR already gave the break, so CR LF and a lone CR each make one
                        ' break, while a lone LF makes none.
                        Exit Select 'ignore it, just convert it to CR
                    Case 8 'backspace does several things
                        ' Backspace edits both the stored line and the pane, so reply matching
                        ' sees the corrected text.
                        If Lines(NewComms.TotalLines).Length > 0 Then
                            Lines(NewComms.TotalLines) = Lines(NewComms.TotalLines).Remove(Lines(NewComms.TotalLines).Length - 1, 1)
                        End If
                        If Manager.TerminalWindow.Text.Length > 0 Then
                            Manager.TerminalWindow.Text = Left(Manager.TerminalWindow.Text, Manager.TerminalWindow.Text.Length - 1)
                        End If
                End Select
            Next

            'watch for overfilling the terminal window

            If Manager.TerminalWindow.Text.Length > (MAX_TERMINAL_CHARS + Len(ChunkText)) Then
                ' The oldest batch-length plus 100 chars are dropped. For example, with limit
                ' 10000, batch 50 and pane 10060, the length is over 10050, so the rightmost 9910
                ' chars are kept.
                Manager.TerminalWindow.Text = Microsoft.VisualBasic.Right(Manager.TerminalWindow.Text, Manager.TerminalWindow.Text.Length _
                 - (Len(ChunkText) + 100))
            End If
            If SerialViewer.Visible Then
                SerialViewer.DataGridViewRX.Refresh()
            End If
            Manager.TerminalWindow.SelectionStart = Manager.TerminalWindow.Text.Length
        Catch ex As Exception

        End Try


    End Sub
    Public Sub ProcessCommandQueue()
    End Sub


End Module
