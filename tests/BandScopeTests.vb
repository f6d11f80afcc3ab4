Imports System.IO

''' <summary>
''' The band scope (Interaction tab): frequency and channel sweeps against the stand-in radio,
''' marker, log to disk, exit and a second opening.
''' </summary>
Public Class BandScopeTests
    ''' <summary>The level the stand-in radio reads when tuned to freq (a radio of its own, off-line).</summary>
    Private Shared Function LevelAt(freq As String) As Integer
        Dim p As New RadioStub.Radio
        p.RunCommand("ATFR " & freq)
        Return p.Level()
    End Function

    ''' <summary>Clicks the band scope's display at step n's bar and returns the marker label.</summary>
    Private Shared Function MarkerAt(s As Spectrum, n As Integer, steps As Integer) As String
        Dim x = If(s.Channelized.Checked, CInt((n / steps) * s.Display.Width), CInt(n * (s.Display.Width - 8) / (steps - 1)) + 4)
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(s.Display, {New MouseEventArgs(MouseButtons.Left, 1, x, 10, 0)})
        s.Display.Refresh()
        Return s.MarkerLabel.Text
    End Function

    Private Shared Function Count(r As RadioStub.Radio, cmd As String) As Integer
        Return r.Commands.ToArray.Where(Function(c) c.StartsWith(cmd)).Count
    End Function

    <Fact>
    Public Sub SweepsFrequenciesAndChannelsAndRestoresTheFrequency()
        Dim r = ConnectToRadio()
        Dim m = MainWindow()
        Dim channels = r.RX.ToArray
        Dim s = OnUi(Function() WindowsApplication1.My.MyProject.Forms.Spectrum)
        Dim rx = OnUi(Function() m.FreqTree.Nodes(0).Nodes(0).Text)
        ' Below Band Scope's OK/Cancel warning: what the button does once OK is clicked.
        OnUi(Sub()
                 s.Show()
                 s.CenterFreq.Text = rx
                 s.DiskLogCheck.Checked = True
                 s.StartButton.PerformClick()
             End Sub)
        WaitFor(Function() Count(r, "ATRQ") >= 8, 60)
        OnUi(Sub() s.StartButton.PerformClick())
        Idle()
        Dim sent = r.Commands.ToArray.Where(Function(c) c.StartsWith("ATFR")).Take(7).ToArray
        Assert.Equal({"ATFR 150.050", "ATFR 150.067", "ATFR 150.083", "ATFR 150.100", "ATFR 150.117", "ATFR 150.133", "ATFR 150.150"}, sent)
        Assert.Equal("150.150MHz (" & LevelAt("150.150") & ".0dBm)", OnUi(Function() MarkerAt(s, 6, 7)))
        Dim log = File.ReadAllLines(LogFilePath + LogFileName)
        Assert.Contains(log, Function(l) l.Contains(", 7, 150.15") And l.EndsWith(", " & LevelAt("150.150")))

        ' Fewer steps redraw at once.
        OnUi(Sub() s.NumberOfFreq.Value = 5)
        Assert.Equal("25kHz per freq.", OnUi(Function() s.KHZperFreq.Text))

        ' The radio's channels: ATHP n, ATFR, ATRQ, each step showing that channel's frequency.
        Dim before = Count(r, "ATRQ")
        OnUi(Sub()
                 s.Channelized.Checked = True
                 s.StartButton.PerformClick()
             End Sub)
        WaitFor(Function() Count(r, "ATRQ") >= before + 7, 60)
        Assert.Equal(Format(Val(r.RX(6)), "##0.000") & "MHz (" & LevelAt(r.RX(6)) & ".0dBm)", OnUi(Function() MarkerAt(s, 5, 6)))
        OnUi(Sub() s.ExitButton.PerformClick())
        Assert.False(OnUi(Function() s.Visible))
        ' Exit puts the selected channel's RX frequency back, on that channel.
        WaitFor(Function() r.Commands.ToArray.Last = "ATFR  " & rx)
        Assert.Equal("ATHP 1", r.Commands(r.Commands.Count - 2))
        Assert.Equal(rx, r.RX(1))
        Assert.Equal(channels.Skip(2), r.RX.Skip(2))

        ' A second opening starts on the first click and asks for every channel again.
        Dim n0 = r.Commands.Count
        before = Count(r, "ATRQ")
        OnUi(Sub()
                 s.Show()
                 s.StartButton.PerformClick()
             End Sub)
        Assert.Equal("Stop", OnUi(Function() s.StartButton.Text))
        WaitFor(Function() Count(r, "ATRQ") >= before + 6, 60)
        Assert.Equal(Enumerable.Range(1, 6).SelectMany(Function(n) {"ATHP " & n, "ATFR", "ATRQ"}), r.Commands.ToArray.Skip(n0).Take(18))
        ' Closing the form puts the frequency back too.
        n0 = r.Commands.Count
        OnUi(Sub() s.Close())
        WaitFor(Function() r.Commands.Count >= n0 + 2 AndAlso r.Commands.ToArray.Last = "ATFR  " & rx)
        Idle()
        Disconnect(r)
    End Sub
End Class

Public Module Queue
    ''' <summary>Waits until every queued command has had its answer.</summary>
    Public Sub Idle()
        WaitFor(Function() CommandQueue(1).EntryInQueue = False And ComState = ConnectionMachinestates.DoSearchCMCommandModeFound)
    End Sub
End Module
