Imports System.IO

''' <summary>
''' File > Save Radio Setup and File > Load Radio Setup below their dialogs (SaveSetup's
''' UpdateRadioValues + SaveRadioData, the load menu's LoadRadioModelxml), and manager.ini.
''' </summary>
Public Class SetupFileTests
    ''' <summary>What the tabs show: every input control by name, and the model's own firmware gate.</summary>
    Private Shared Function Shown(c As Control) As Dictionary(Of String, String)
        ' The model's MinBootRev is put in first so that a load which changes the firmware gate
        ' shows up as a difference.
        Dim d As New Dictionary(Of String, String) From {{"MinBootRev", CurrentRadio.MinBootRev}}
        For Each k As Control In c.Controls
            Dim v As String = Nothing
            If TypeOf k Is NumericUpDown Then v = CType(k, NumericUpDown).Value.ToString
            If TypeOf k Is ComboBox Then v = k.Text
            If TypeOf k Is TextBoxBase Then v = k.Text
            If TypeOf k Is CheckBox Then v = CType(k, CheckBox).Checked.ToString
            If TypeOf k Is CheckedListBox Then v = String.Join(",", CType(k, CheckedListBox).CheckedIndices.Cast(Of Integer))
            ' For a tree, the text of the second-level nodes is joined in order.
            If TypeOf k Is TreeView Then v = String.Join(",", CType(k, TreeView).Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).Select(Function(n) n.Text))
            If TypeOf k Is DataGridView Then v = String.Join(",", CType(k, DataGridView).Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)).Select(Function(x) CStr(x.Value)))
            ' Update boxes are left out, so their ticks never count as a difference. Children are
            ' walked recursively, and a later control with the same name overwrites an earlier
            ' entry.
            If v IsNot Nothing And Not k.Name.StartsWith("Update") Then d(k.Name) = v
            For Each kv In Shown(k)
                d(kv.Key) = kv.Value
            Next
        Next
        Return d
    End Function

    ''' <summary>Gives every setting of the radio a value other than its default, as edits on the tabs would.</summary>
    Private Shared Sub ChangeAll(r As TornetoModel)
        Dim l As List(Of Object) = Nothing
        ' GetListOfCommands fills l. Crypto is added to the list, and null entries are skipped
        ' below.
        r.GetListOfCommands(l)
        l.Add(r.Crypto)
        For Each o In l.Where(Function(x) x IsNot Nothing)
            If TypeOf o Is FeatureSetting Then
                Dim fs As FeatureSetting = o
                ' The value moves to the next entry in FeatureList, wrapping at the end. For three
                ' entries, a value at index 2 becomes entry 0, and a value not found (-1) becomes
                ' entry 0 as well.
                If fs.FeatureList.Count > 1 Then fs.Value = fs.FeatureList((fs.FeatureList.FindIndex(Function(x) x.Value = fs.Value) + 1) Mod fs.FeatureList.Count).Value
            ElseIf TypeOf o Is Feature Then
                Dim ft As Feature = o
                ' A ranged feature takes MinValue + 1, while one without a range flips between 1
                ' and 0.
                ft.Value = If(ft.MaxValue > ft.MinValue, ft.MinValue + 1, If(ft.Value = "1", 0, 1))
            ElseIf TypeOf o Is IntegerFeature Then
                Dim i As IntegerFeature = o
                i.Value = If(i.MaxValue > i.MinValue, i.MinValue + 1, i.Value + 1)
            ElseIf TypeOf o Is HexSetting Then
                o.Value = "00AB"
            ElseIf TypeOf o Is BinaryFeature Then
                o.Value = Not o.Value
            ElseIf TypeOf o Is BinMaskedSetting Then
                o.BitList(0).Value = Not o.BitList(0).Value
            End If
        Next
        ' These settings lie outside the command list, so they are changed directly.
        r.SerialNumber.Value = "SN42"
        r.Channels(2).TXfreq = 151.25
        r.Repeater.TableEntries(1).FromID = "12AB"
        ' A rebuild shows Repeater.Enabled on the check box bound to RepeterEnabled (one setting under two names).
        r.Repeater.Enabled = r.RepeterEnabled.Value
        ' Only GPS models have GPSfeatures.
        If r.GPSfeatures IsNot Nothing Then r.GPSfeatures.TrigBits(0).value = BITFUNCTION.EXCEPTION
    End Sub

    Private Sub RoundTrip(model As String, other As String, view As viewMODES)
        Dim m = MainWindow()
        ' The view is set before the tabs are built, so Expert-only controls are part of the
        ' comparison.
        ProgramOperation = view
        Dim f = Path.Combine(Folder, model & ".rdax")
        Dim before = OnUi(Function()
                              m.ChangeRadioModel(model)
                              ChangeAll(CurrentRadio)
                              m.BuildFeatureTabs(CurrentRadio)
                              ' The tree is edited before UpdateRadioValues so that the edit goes
                              ' into CurrentRadio and the file.
                              m.FreqTree.Nodes(1).Nodes(0).Text = "150.75"
                              m.UpdateRadioValues(CurrentRadio)
                              SaveRadioData(f, CurrentRadio)
                              Return Shown(m)
                          End Function)
        Dim after = OnUi(Function()
                             m.InitializeRadioList()
                             ' Another model is selected before loading, so the load itself must
                             ' restore the saved model.
                             m.ChangeRadioModel(other)
                             m.LoadRadioModelxml(f)
                             Return Shown(m)
                         End Function)
        ' Only keys from before are checked. A missing key shows as "?", and extra keys after the
        ' load are ignored.
        Dim diffs = before.Where(Function(kv) Not after.ContainsKey(kv.Key) OrElse after(kv.Key) <> kv.Value).Select(Function(kv) kv.Key & ": " & kv.Value & " -> " & If(after.ContainsKey(kv.Key), after(kv.Key), "?"))
        ProgramOperation = viewMODES.BASIC
        OnUi(Sub()
                 m.InitializeRadioList()
                 m.ModelNumBox.SelectedIndex = -1
                 ' Moving through index -1 makes selecting index 0 a real change even when it was
                 ' already selected.
                 m.ModelNumBox.SelectedIndex = 0
             End Sub)
        ' A failure message lists each differing control with its old and new value.
        Assert.True(Not diffs.Any, String.Join(vbLf, diffs))
    End Sub

    <Fact>
    Public Sub SaveAndLoadRoundTripAnRVM7()
        RoundTrip("RV-M7", "RV-M8", viewMODES.BASIC)
    End Sub

    <Fact>
    Public Sub SaveAndLoadRoundTripAGpsModel()
        RoundTrip("RV-M7-PL", "RV-M7", viewMODES.EXPERT)
    End Sub

    <Fact>
    Public Sub ManagerIniKeepsTheProgramsSettings()
        Dim m = MainWindow()
        Dim f = Path.Combine(Folder, "saved.ini")
        Dim after = OnUi(Function()
                             m.ComPortList.SelectedItem = TCPCLIENT_TXT
                             m.MyCommPipe.COMbaud = 38400
                             m.ModelNumBox.SelectedItem = "RV-M7-SM"
                             m.AutoDetect.Checked = True
                             FactoryFunctions = True
                             HostIPaddress = "127.0.0.1"
                             HostPortNumber = 5055
                             SaveConfig(f)
                             m.MyCommPipe.COMbaud = 9600
                             m.ModelNumBox.SelectedIndex = 0
                             m.AutoDetect.Checked = False
                             FactoryFunctions = False
                             HostIPaddress = ""
                             HostPortNumber = 23
                             ' The pipe's host fields are reset too, so the load must set both the
                             ' pipe and the globals.
                             m.MyCommPipe.HostIP = ""
                             m.MyCommPipe.HostPort = 23
                             LoadConfig(f)
                             Return String.Join(",", m.MyCommPipe.COMbaud, m.ModelNumBox.Text, m.AutoDetect.Checked, FactoryFunctions, HostIPaddress, m.MyCommPipe.HostIP, HostPortNumber, m.MyCommPipe.HostPort)
                         End Function)
        ' The model, auto-detect and factory state are put back for later tests.
        OnUi(Sub()
                 m.ModelNumBox.SelectedIndex = 0
                 m.AutoDetect.Checked = False
                 m.FactoryBox.Visible = False
                 FactoryFunctions = False
             End Sub)
        Assert.Equal("38400,RV-M7-SM,True,True,127.0.0.1,127.0.0.1,5055,5055", after)
    End Sub

    ''' <summary>Waits for the program's message box and presses its button with the given text.</summary>
    Private Shared Sub Press(button As String)
        Dim box = OpenWindow("MessageBoxForm")
        ' In Windows Forms "&" marks an access key in button text, so it is removed before
        ' comparing.
        OnUi(Sub() box.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = button).PerformClick())
    End Sub

    ''' <summary>
    ''' A setup file without a serial number still loads the settings after it, and a file that is
    ''' no setup is let go again when its load fails.
    ''' </summary>
    <Fact>
    Public Sub LoadTakesAFileWithoutSerialNumberAndLetsABadFileGo()
        Dim m = MainWindow()
        Dim f = Path.Combine(Folder, "noserial.rdax")
        Dim bad = Path.Combine(Folder, "bad.rdax")
        Try
            Dim power = OnUi(Function()
                                 m.ChangeRadioModel("RV-M7")
                                 CurrentRadio.RFpowerSetting.Value = 55
                                 SaveRadioData(f, CurrentRadio)
                                 ' Singleline lets ".*?" span line breaks, and the lazy match
                                 ' stops at the first closing tag.
                                 File.WriteAllText(f, Text.RegularExpressions.Regex.Replace(File.ReadAllText(f), "<SerialNumber>.*?</SerialNumber>", "", Text.RegularExpressions.RegexOptions.Singleline))
                                 m.InitializeRadioList()
                                 m.ChangeRadioModel("RV-M8")
                                 m.LoadRadioModelxml(f)
                                 File.WriteAllText(bad, "not a setup")
                                 m.LoadRadioModelxml(bad)
                                 ' The power of 55 surviving the bad load shows that a failed load
                                 ' leaves the earlier settings in place.
                                 Return CurrentRadio.RFpowerSetting.Value
                             End Function)
            Assert.Equal(55, power)
            File.WriteAllText(bad, "")
        Finally
            OnUi(Sub()
                     m.InitializeRadioList()
                     m.ModelNumBox.SelectedIndex = -1
                     m.ModelNumBox.SelectedIndex = 0
                 End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' A manager.ini line that cannot be read asks to recreate the file, and Yes rewrites it.
    ''' </summary>
    <Fact>
    Public Sub BadIniIsRecreated()
        Dim m = MainWindow()
        Dim f = Path.Combine(Folder, "bad.ini")
        ' The port value is too large to read as an integer.
        File.WriteAllText(f, "HostPort, 99999999999" & vbCrLf)
        ' BeginInvoke queues the load without waiting for it, so the test can answer the message
        ' box the load raises.
        m.BeginInvoke(New Action(Sub() LoadConfig(f)))
        Press("Yes")
        ' The rewritten file starts with the configuration header.
        WaitFor(Function() File.ReadAllText(f).StartsWith("MANAGER Configuration file"))
    End Sub

    ''' <summary>File > Save Radio Setup into a folder that takes no file says so.</summary>
    <Fact>
    Public Sub SaveRadioSetupTellsWhenTheFileIsNotWritten()
        Dim m = MainWindow()
        ' The dialog is modal, so the click is queued rather than awaited.
        m.BeginInvoke(New Action(Sub() m.SaveSetupMenuItem.PerformClick()))
        WaitFor(Function() Application.OpenForms.Cast(Of Form).Any(Function(f) f.Text = m.SaveFileDialog1.Title))
        OnUi(Sub()
                 ' The dialog's file-name box and save button are private fields of FileDialog,
                 ' reached through reflection.
                 Dim field = Function(name As String) GetType(FileDialog).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(m.SaveFileDialog1)
                 field("fileNameComboBox").Text = "/proc/setup.rdax"
                 field("openSaveButton").PerformClick()
             End Sub)
        Assert.StartsWith("Radio data could not be saved:", LinkTests.CloseMessageBox())
    End Sub
End Class
