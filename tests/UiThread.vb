Imports System.IO
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms on one thread with its own message loop, as the program does, so the
''' timers tick while a test waits. The program's My Documents (Mono's HOME, set for the test host in
''' tests.runsettings) holds a manager.ini.
''' </summary>
Public Module UiThread
    Private Marker As Control
    Public Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "rmtests" & Process.GetCurrentProcess.Id)).FullName

    Private Sub Start()
        Dim ready As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                Marker = New Control
                                Marker.CreateControl()
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        ready.WaitOne()
    End Sub

    Public Function OnUi(Of T)(f As Func(Of T)) As T
        If Marker Is Nothing Then Start()
        Return Marker.Invoke(f)
    End Function

    Public Sub OnUi(a As Action)
        OnUi(Function()
                 a()
                 Return True
             End Function)
    End Sub

    ''' <summary>The program's main window, loaded and shown once.</summary>
    Public Function MainWindow() As Manager
        Return OnUi(Function()
                        Dim m = WindowsApplication1.My.MyProject.Forms.Manager
                        If Not m.Visible Then
                            Dim ini = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & m.CompanyName & "\" & Application.ProductName & "\manager.ini"
                            Directory.CreateDirectory(Path.GetDirectoryName(ini))
                            File.WriteAllText(ini, "MANAGER Configuration file" & vbCrLf & "END" & vbCrLf)
                            m.Show()
                        End If
                        Return m
                    End Function)
    End Function

    ''' <summary>Waits until a window of the given type (Mono's MessageBoxForm, DialogForm) is open, and returns it.</summary>
    Public Function OpenWindow(typeName As String) As Form
        Dim box As Form = Nothing
        WaitFor(Function()
                    box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = typeName)
                    Return box IsNot Nothing
                End Function)
        Return box
    End Function

    ''' <summary>
    ''' Puts back the never shown terminal form that the window starts with. One that has been shown
    ''' keeps a pane of up to 2500 characters that every received byte rewrites, which under Mono
    ''' slows every later test severalfold.
    ''' </summary>
    Public Sub FreshTerminal()
        OnUi(Sub()
                 MyTerminal.Dispose()
                 MyTerminal = New TerminalForm
             End Sub)
    End Sub

    ''' <summary>Waits, with the message loop running, until the condition holds.</summary>
    Public Sub WaitFor(cond As Func(Of Boolean), Optional seconds As Double = 10)
        Dim until = Now.AddSeconds(seconds)
        Do Until OnUi(cond)
            If Now > until Then Assert.Fail("timed out waiting")
            Thread.Sleep(20)
        Loop
    End Sub
End Module

''' <summary>
''' The stand-in radio on a free 127.0.0.1 port, and the main window brought on-line to it in
''' command mode through its own TCP Client and Discover Radio.
''' </summary>
Public Module Link
    Public Function FreePort() As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
    End Function

    Public Function StartRadio(Optional model As String = "RV-M7", Optional password As String = "") As RadioStub.Radio
        Dim r As New RadioStub.Radio With {.Model = model, .Password = password}
        Dim port = FreePort()
        r.Listen(port)
        Dim m = MainWindow()
        OnUi(Sub()
                 HostIPaddress = "127.0.0.1"
                 HostPortNumber = port
                 m.ComPortList.SelectedIndex = -1
                 m.ComPortList.SelectedItem = TCPCLIENT_TXT
             End Sub)
        Return r
    End Function

    Public Function ConnectToRadio(Optional model As String = "RV-M7", Optional password As String = "") As RadioStub.Radio
        Dim r = StartRadio(model, password)
        Dim m = MainWindow()
        OnUi(Sub() m.DiscoverButton.PerformClick())
        WaitFor(Function() ComState = ConnectionMachinestates.DoSearchCMCommandModeFound And CommandQueue(1).EntryInQueue = False, 20)
        Return r
    End Function

    ''' <summary>Drops the link and waits until the window shows it is off-line (the state is set one tick before it is shown).</summary>
    Public Sub Disconnect(r As RadioStub.Radio)
        Dim m = MainWindow()
        OnUi(Sub() If ComState <> ConnectionMachinestates.NoRadioOffline Then ComState = ConnectionMachinestates.DisconnectAttempt)
        WaitFor(Function() ComState = ConnectionMachinestates.NoRadioOffline And Not m.MyCommPipe.Connected And m.RadioStatus.Text = "Radio: Off-Line")
        r.Close()
    End Sub
End Module
