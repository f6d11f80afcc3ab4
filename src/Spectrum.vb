''' <summary>
''' Runs a stepped sweep of a radio and draws the received level at each step as a vertical bar in
''' the Display panel. A timer drives the sweep: for each step it queues commands that tune the
''' radio (or pick a channel) and ask for a reading. It then polls Manager.RSSIval until its Tag
''' reads True or the wait runs out, stores the value in the SAdisplay array, and moves on, wrapping
''' after NumberOfFreq steps. Display_Paint turns the array into blue bars for the latest readings
''' and red lines for the peaks, and records each bar's x position so a click can move the marker to
''' the nearest bar. Readings can be appended to a log file, and exiting stops the timer and hides
''' the form.
''' </summary>
Public Class Spectrum
    Const MAX_RQ_WAIT As Integer = 100 ' 100 ms to wait for a response from the RQ command.
    ''' <summary>
    ''' Upper bound of SAdisplay, so the array has 51 slots, 0 to 50; the reset loops cover all of
    ''' them.
    ''' </summary>
    Const MAX_SA_READINGS As Integer = 50


    ''' <summary>
    ''' One sweep step: its frequency, its latest and peak levels, whether a request is outstanding,
    ''' and the x pixel where the last paint drew it.
    ''' </summary>
    Structure SAdata
        Dim Frequency As Double
        Dim MinRead As Single
        Dim MaxRead As Single
        Dim LastRead As Single
        Dim Requested As Boolean
        Dim Xposition As Integer
    End Structure

    Dim SAdisplay(MAX_SA_READINGS) As SAdata
    Private Running As Boolean
    Dim CurrentReadingIndex As Integer
    ''' <summary>
    ''' Milliseconds since the current request, built up by adding the timer interval on each tick
    ''' and compared with MAX_RQ_WAIT.
    ''' </summary>
    Dim SpecAnTimer As Single
    Dim MaxAmplitude As Single, MinAmplitude As Single
    ''' <summary>
    ''' Index of the step whose bar carries the marker and whose values fill MarkerLabel.
    ''' </summary>
    Dim Marker As Integer


    Private Sub Spectrum_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ExitSA()
    End Sub

    Private Sub Spectrum_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus

    End Sub

    Private Sub Spectrum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        If ConnectedInCommandMode Then
            Running = True
        Else
            Running = False
        End If
        Running = False


        ' Val gives 0 for empty or non-numeric text, so such a center also falls back to 460.000.
        If Val(CenterFreq.Text) < 100 Then CenterFreq.Text = "460.000"
        MaxAmplitude = -50 : MinAmplitude = -130
        ' The timer runs even while stopped; the tick then only keeps the button text and
        ' SpecAnTimer at their idle values.
        SAtimer.Enabled = True
        Marker = 0

        Dim Ndx As Int16
        For Ndx = 0 To MAX_SA_READINGS
            SAdisplay(Ndx).LastRead = MinAmplitude
            SAdisplay(Ndx).MaxRead = MinAmplitude
            SAdisplay(Ndx).MinRead = MinAmplitude

        Next Ndx
    End Sub

    ''' <summary>
    ''' Sets the levels back to the floor, so the red peak lines drop to the bottom; frequencies,
    ''' request flags and positions are kept.
    ''' </summary>
    Public Sub ResetSA()
        Dim Ndx As Int16
        For Ndx = 0 To MAX_SA_READINGS
            SAdisplay(Ndx).LastRead = MinAmplitude
            SAdisplay(Ndx).MaxRead = MinAmplitude
            SAdisplay(Ndx).MinRead = MinAmplitude
        Next Ndx
    End Sub

    Private Sub Display_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Display.MouseClick
        Dim MinDist As Int32, MinDistNdx As Int32

        'Click the mouse inside the panel to set a new vertical marker line at that location. Pick the nearest reading.
        MinDistNdx = -1
        MinDist = 9999

        For ndx As Decimal = 0 To NumberOfFreq.Value - 1
            ' Strict less-than keeps the first of two equally near bars, and a click 9999 or more
            ' pixels from every bar leaves the marker where it was. The new marker is shown only
            ' at the next repaint.
            If Math.Abs(SAdisplay(ndx).Xposition - e.Location.X) < MinDist Then
                MinDistNdx = ndx
                MinDist = Math.Abs(SAdisplay(ndx).Xposition - e.Location.X)
            End If
        Next

        If MinDistNdx >= 0 Then Marker = MinDistNdx

    End Sub

    Private Sub Display_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Display.Paint
        Dim ScaleAmount As Single
        Dim ScreenCoord As Point, ScreenCoord2 As Point
        Dim MyPen As New Pen(Color.Blue, 5)
        Dim LinePenY As New Pen(Color.Yellow, 1)
        Dim LinePenR As New Pen(Color.Red, 2)
        Dim LinePenBB As New Pen(Color.Black, 3)

        ScaleAmount = MaxAmplitude - MinAmplitude

        Dim Grapher As Graphics
        Grapher = e.Graphics
        ScreenCoord = New Point(10, 10)
        ScreenCoord2 = New Point(100, 10)
        Dim MarkerBox As Rectangle
        MarkerBox = New Rectangle(-3, 0, 6, 6)
        ' Fewer steps get wider bars: 3 steps draw 10-pixel bars, 19 draw 6 and 20 or more draw 4.
        Select Case NumberOfFreq.Value
            Case Is < 4
                MyPen.Width = 10
            Case Is < 20
                MyPen.Width = 6
            Case Else
                MyPen.Width = 4
        End Select

        ' Divisions becomes the pixel height of one 10 dB band. Labels of -50 and -130 give 8
        ' bands, so a 160-pixel panel gets a line every 20 pixels.
        Dim Divisions As Integer
        Dim GridSpacing As Int32
        Dim FreqBarWidth As Single
        Dim n As Int32
        'Readings from -130dBm to -50dBm are displayed, 8 lines of 10db each
        Divisions = Display.Height / ((Val(MaxLabel.Text) - Val(MinLabel.Text)) / 10)
        VertScale.Text = Str(10) + "dB/"
        ' Kilohertz per pixel. A span of 100 on a 408-pixel panel gives 0.25, so 459.95 MHz around
        ' a 460.000 center lands at -50 / 0.25 + 204 = 4.
        FreqBarWidth = Span.Value / (Display.Width - 8)
        GridSpacing = CInt(Display.Width / 10)

        ' Draw the grid
        ScreenCoord.X = 0
        ScreenCoord2.X = Display.Width
        ScreenCoord2.Y = 0
        ' Each pass steps before drawing, so the first horizontal line is at y = Divisions and the
        ' top edge gets none. The vertical loop below likewise starts at x = GridSpacing.
        Do While ScreenCoord2.Y < Display.Height
            ScreenCoord2.Y += Divisions
            ScreenCoord.Y = ScreenCoord2.Y
            Grapher.DrawLine(LinePenY, ScreenCoord, ScreenCoord2)
        Loop
        ScreenCoord.Y = 0
        ScreenCoord2.Y = Display.Height
        ScreenCoord2.X = 0
        Do While ScreenCoord2.X < Display.Width
            ScreenCoord2.X += GridSpacing
            ScreenCoord.X = ScreenCoord2.X
            Grapher.DrawLine(LinePenY, ScreenCoord, ScreenCoord2)
        Loop

        ' First pass draws a blue bar from the bottom edge up to each step's latest reading.
        For n = 0 To NumberOfFreq.Value - 1
            ScreenCoord.Y = Display.Height - 1
            Try
                If Channelized.Checked Then
                    ' Channels are spread evenly: 6 channels on a 600-pixel panel sit at x 0, 100,
                    ' 200 and on to 500.
                    ScreenCoord.X = (n / NumberOfFreq.Value) * Display.Width
                Else
                    ScreenCoord.X = Int((SAdisplay(n).Frequency - Val(CenterFreq.Text)) * 1000 / FreqBarWidth) + Display.Width / 2
                End If
            Catch ex As Exception

            End Try
            ' If the position above threw, X keeps whatever it held before, so the bar lands on
            ' the previous bar's or the grid's x.
            ScreenCoord2.X = ScreenCoord.X
            ' MinAmplitude maps to the bottom edge and MaxAmplitude to the top. On a 163-pixel
            ' panel, -130 gives y 163, -90 about 82 and -50 gives 0. Stronger readings go above
            ' the top.
            ScreenCoord2.Y = Display.Height + Display.Height * (MinAmplitude - SAdisplay(n).LastRead) / ScaleAmount
            Grapher.DrawLine(MyPen, ScreenCoord, ScreenCoord2)
            ' Display_MouseClick hit-tests against these stored positions, which change only when
            ' the panel repaints.
            SAdisplay(n).Xposition = ScreenCoord2.X

            ' The marker is a black 10-pixel horizontal stroke across the top of the chosen bar.
            If n = Marker Then
                MarkerBox.X = ScreenCoord2.X
                MarkerBox.Y = ScreenCoord2.Y
                Try
                    MarkerLabel.Text = Format(SAdisplay(n).Frequency, "##0.000MHz") + " (" + Format(SAdisplay(n).LastRead, "##0.0") + "dBm)"
                    ScreenCoord = ScreenCoord2
                    ScreenCoord.X = ScreenCoord.X - 5
                    ScreenCoord2.X = ScreenCoord2.X + 5
                    Grapher.DrawLine(LinePenBB, ScreenCoord, ScreenCoord2)
                Catch ex As Exception
                    MarkerLabel.Text = "?"
                End Try

            End If
        Next

        ' Second pass draws thin red lines to each step's peak. Being drawn after the blue bars,
        ' they stay visible where the two overlap.
        For n = 0 To NumberOfFreq.Value - 1
            ScreenCoord.Y = Display.Height - 1
            Try
                If Channelized.Checked Then
                    ScreenCoord.X = (n / NumberOfFreq.Value) * Display.Width
                Else
                    ScreenCoord.X = Int((SAdisplay(n).Frequency - Val(CenterFreq.Text)) * 1000 / FreqBarWidth) + Display.Width / 2
                End If
            Catch ex As Exception

            End Try
            ScreenCoord2.X = ScreenCoord.X
            ScreenCoord2.Y = Display.Height + Display.Height * (MinAmplitude - SAdisplay(n).MaxRead) / ScaleAmount
            Try
                Grapher.DrawLine(LinePenR, ScreenCoord, ScreenCoord2)
            Catch ex As Exception

            End Try
        Next

        If Channelized.Checked Then
            KHZperDiv.Text = "Channels"
            KHZperFreq.Text = "Channels"
        Else
            KHZperDiv.Text = Format(Span.Value / 10, "##0.#") + "kHz/div"
            ' Math.Max keeps a single-frequency sweep from dividing by zero.
            KHZperFreq.Text = Format(Span.Value / Math.Max(NumberOfFreq.Value - 1, 1), "##0.#") + "kHz per freq."
        End If
        ' The pens are created on every paint, so they are disposed here each time.
        MyPen.Dispose() : LinePenY.Dispose() : LinePenR.Dispose() : LinePenBB.Dispose()

    End Sub

    Private Sub NumberOfFreq_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumberOfFreq.ValueChanged
        ' The tick handler sets this to 6 in channel mode, but that repaints only when the value
        ' actually changes.
        Display.Refresh()   ' New sample size, so update the display

    End Sub

    Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
        ' The step left waiting by a stop or an exit is requested afresh in the next sweep.
        SAdisplay(CurrentReadingIndex).Requested = False
        ' Manager.RSSIval.Tag is cleared so a reading left over from before is not taken as the
        ' answer to the first new request.
        CurrentReadingIndex = 0
        Manager.RSSIval.Tag = False
        SpecAnTimer = 0
        If Not Running Then
            StartButton.Text = "Stop"
            Running = True
            SAtimer.Enabled = True
        Else
            StartButton.Text = "Start"
            Running = False
            SAtimer.Enabled = False
        End If
    End Sub

    Private Sub SAtimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SAtimer.Tick
        Dim FreqString As String
        Dim SpectrumSpacing As Single

        SpecAnTimer += SAtimer.Interval
        SAstatus.Text = Str(CurrentReadingIndex)

        ' NumericUpDown values are Decimal, so one frequency divides by a Decimal zero and throws.
        ' The spacing is then 0 and the single step sits on the center.
        Try
            SpectrumSpacing = Span.Value / (1000 * (NumberOfFreq.Value - 1))
        Catch ex As Exception
            SpectrumSpacing = 0
        End Try

        If Running Then
            StartButton.Text = "Stop"
            ' Request from the Radio
            If Not SAdisplay(CurrentReadingIndex).Requested Then
                If Channelized.Checked Then
                    NumberOfFreq.Value = 6
                    ' String plus Integer adds numerically in VB, so index 2 sends 3, a 1-based
                    ' channel number.
                    PutInCommandQueue("ATHP", CurrentReadingIndex.ToString + 1)
                    PutInCommandQueue("ATFR", "")
                    SAdisplay(CurrentReadingIndex).Frequency = CurrentReadingIndex + 1
                Else
                    ' Steps sit symmetrically about the center. A span of 100 with 11 steps gives
                    ' a spacing of 0.01, so step 0 is 460.000 - 0.05 = 459.950 and step 10 is
                    ' 460.050.
                    SAdisplay(CurrentReadingIndex).Frequency = Val(CenterFreq.Text) + SpectrumSpacing * (CurrentReadingIndex - (NumberOfFreq.Value - 1) / 2)
                    FreqString = Format(SAdisplay(CurrentReadingIndex).Frequency, "##0.000")
                    PutInCommandQueue("ATFR", FreqString)
                End If
                PutInCommandQueue("ATRQ", "")
                SAdisplay(CurrentReadingIndex).Requested = True
                ' Cleared with each request, so only a reading that arrives after it ends the
                ' wait.
                Manager.RSSIval.Tag = False
                SpecAnTimer = 0

            End If

            If Manager.RSSIval.Tag = True Then
                Try
                    SAdisplay(CurrentReadingIndex).LastRead = Val(Manager.RSSIval.Text)
                Catch ex As Exception
                    SAdisplay(CurrentReadingIndex).LastRead = -127
                End Try
                If SAdisplay(CurrentReadingIndex).MaxRead < SAdisplay(CurrentReadingIndex).LastRead Then
                    SAdisplay(CurrentReadingIndex).MaxRead = SAdisplay(CurrentReadingIndex).LastRead
                End If
                ' In channel mode the placeholder frequency of index + 1 is replaced by LastRXfreq
                ' divided by 1,000,000.
                If Channelized.Checked Then SAdisplay(CurrentReadingIndex).Frequency = LastRXfreq / 1000000

                If DiskLogCheck.Checked Then
                    FileLabel.Text = LogFilePath + LogFileName
                    SaveSpectrumData(LogFileName, SAdisplay(CurrentReadingIndex), CurrentReadingIndex)
                Else
                    FileLabel.Text = ""
                End If

                SAdisplay(CurrentReadingIndex).Requested = False
                CurrentReadingIndex += 1
                ' The zero here keeps the timeout test below from also skipping the step just
                ' reached.
                SpecAnTimer = 0
                Display.Refresh()
            End If
            ' A step with no answer is skipped and keeps its old levels. With a 50 ms interval it
            ' is dropped on the third tick after the request, when the count reaches 150.
            If SpecAnTimer > MAX_RQ_WAIT Then
                SAdisplay(CurrentReadingIndex).Requested = False
                CurrentReadingIndex += 1
                SpecAnTimer = 0
                Display.Refresh()
            End If
        Else
            SpecAnTimer = 0
            StartButton.Text = "Start"
        End If

        ' The index can reach NumberOfFreq after either advance, so it wraps here. Clearing step
        ' 0's flag then makes the next tick queue a new request for it.
        If CurrentReadingIndex >= NumberOfFreq.Value Then CurrentReadingIndex = 0 : SAdisplay(CurrentReadingIndex).Requested = False
    End Sub


    ''' <summary>
    ''' Each call appends one line: timestamp, 1-based step number, frequency and latest level. Any
    ''' error text is shown in FileLabel.
    ''' </summary>
    Private Sub SaveSpectrumData(ByVal Fname As String, ByRef Reading As SAdata, ByVal I As Integer)
        Dim linedata As String
        Try
            If Not My.Computer.FileSystem.DirectoryExists(LogFilePath) Then
                My.Computer.FileSystem.CreateDirectory(LogFilePath)
            End If
            ' Closing file number 16 first means a handle left open by an earlier failure does not
            ' block the open.
            FileClose(16)
            FileOpen(16, LogFilePath + LogFileName, OpenMode.Append)
            linedata = Now.ToString & ", " & (I + 1).ToString & ", " & Reading.Frequency & ", " & Reading.LastRead
            PrintLine(16, linedata)
        Catch ex As Exception
            FileLabel.Text = ex.Message
        End Try
        ' Sits after the Try, so the file is closed whether the write worked or failed.
        FileClose(16)
    End Sub

    Private Sub ResetMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetMax.Click
        ResetSA()
    End Sub

    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        ExitSA()
    End Sub

    ''' <summary>
    ''' Hiding rather than closing keeps the instance, so readings, marker and settings are still
    ''' there when the form is shown again.
    ''' </summary>
    Public Sub ExitSA()
        Manager.RestoreFrequency()
        SAtimer.Enabled = False
        Running = False
        StartButton.Text = "Start"
        Me.Hide()
    End Sub

    Private Sub Spectrum_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

    End Sub

    ''' <summary>
    ''' The tick handler checks this box on every stored reading, so a change takes effect at the
    ''' next reading.
    ''' </summary>
    Private Sub DiskLogCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiskLogCheck.CheckedChanged

    End Sub
End Class
