''' <summary>
''' Models one radio's configuration as a set of setting objects, each tied to a command string and
''' holding its current value. MergeSettings pulls values from another model, such as one loaded
''' from a saved file, into this one. GetListOfCommands flattens every present setting into one
''' list, and SaveObjectValue stores a reply string in an object when its command matches, choosing
''' the conversion by the object's type. FeatureExists and GetFeature search the Features list by
''' command, and both GetFrequency overloads look up a channel by its channel number.
''' </summary>
Public Class TornetoModel
    Public ModelNumber As FeatureSetting
    Public Description As String = ""
    Public Comments As String = ""
    ''' <summary>
    ''' Starts at the construction time and is replaced by the saved model's time in MergeSettings.
    ''' </summary>
    Public DateSaved As DateTime = Now
    Public SerialNumber As FeatureSetting
    Public FirmwareVersion As FeatureSetting
    Public UpperBandFreq As FeatureSetting
    Public LowerBandFreq As FeatureSetting
    Public Channels As List(Of Frequency)  ' holds multiple sets of frequencies
    Public ComPorts As List(Of SerialComPort)  ' holds multiple com ports.
    ''' <summary>
    ''' Searched by command in FeatureExists and GetFeature, and merged value by value in
    ''' MergeSettings rather than replaced.
    ''' </summary>
    Public Features As List(Of Feature)  ' holds values that can not be linked directly to a UI object property.
    Public OTAbaud As FeatureSetting ' over the air data rate if radio supports variable data rate.
    Public Repeater As RepeaterSetting  ' holds the repeater table with its entries
    Public Channel As IntegerFeature
    Public Crypto As FeatureSetting
    Public SleepModes As FeatureSetting
    Public LEDmodes As FeatureSetting
    Public CDthreshold As IntegerFeature
    Public GPSfeatures As GPSparameters
    Public TDMAsettings As TDMAparameters
    Public MyID As HexSetting
    Public TOID As HexSetting
    Public ListenID As HexSetting
    Public IDMask As HexSetting
    Public BusyChanLock As Feature
    Public RemoteAccess As Feature
    Public PersonalLocFeatures As PersonalLocator
    Public RFpowerSetting As IntegerFeature
    Public MaxPacketSize As IntegerFeature
    Public CommandModeTimeout As IntegerFeature
    Public SingleHop As BinaryFeature
    Public RepeterEnabled As BinaryFeature
    Public RepeaterDelay As IntegerFeature
    Public GroupNumber As IntegerFeature
    Public BootLoader As BOOTLOADERS = BOOTLOADERS.BOOT_NONE
    Public FirmwareFile As String = ""
    Friend CommandIFBW As String = ""
    Friend CommandFreqList As String = "ATF"
    Friend MinBootRev As String = ""
    Friend IFprogrammable As Boolean = False
    Friend CommandBAND As String = "BAND"
    Private MAXFRQ As Integer = maxCHANNELS
    ''' <summary>
    ''' Only RepeterEnabled is created here; every other object member stays Nothing until set from
    ''' outside, which is why nearly every method tests members for Nothing first.
    ''' </summary>
    Friend Sub New()
        Try
            RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Values are copied into this model's existing objects only where both models have the member,
    ''' so anything missing on either side keeps its current state. ModelNumber, Repeater,
    ''' FirmwareVersion, UpperBandFreq, LowerBandFreq and RepeterEnabled are assigned by reference
    ''' instead, so both models share those objects afterwards.
    ''' </summary>
    Public Sub MergeSettings(ByRef rm As TornetoModel)
        ' merges settings from a saved radio file.
        Dim i As Integer
        Dim ex As Exception
        Dim st As SerialComPort
        Dim err1 As Exception
        Dim inf As Feature
        Dim xp As Feature
        ' No Try surrounds these assignments, so a Nothing rm raises out of MergeSettings before
        ' anything is merged.
        ModelNumber = rm.ModelNumber
        Description = rm.Description
        DateSaved = rm.DateSaved
        Comments = rm.Comments
        ' VB And evaluates both sides; that is harmless here because each side only tests for
        ' Nothing, but a test that reads a member would need AndAlso.
        If Not rm.OTAbaud Is Nothing And Not OTAbaud Is Nothing Then
            OTAbaud.Copy(rm.OTAbaud)
        End If
        If Not rm.Channels Is Nothing And Not Channels Is Nothing Then
            ' Channels are matched by list position up to the shorter list: with 8 current and 10
            ' saved, indices 0 to 7 are updated and 8 and 9 are ignored. ChannelNumber and
            ' Description keep their current values, and the Try lets a Nothing entry skip just
            ' that index.
            For i = 0 To rm.Channels.Count - 1
                If i < Channels.Count Then
                    Try
                        Channels(i).TXfreq = rm.Channels(i).TXfreq
                        Channels(i).RXfreq = rm.Channels(i).RXfreq
                        Channels(i).Bandwidth = rm.Channels(i).Bandwidth
                    Catch ex
                    End Try
                End If
            Next
        End If
        ' Unlike FirmwareVersion and the band limits, the repeater object is swapped only when
        ' this model already has one.
        If Not rm.Repeater Is Nothing And Not Repeater Is Nothing Then
            Repeater = rm.Repeater
        End If
        If Not rm.Crypto Is Nothing And Not Crypto Is Nothing Then
            Crypto.Copy(rm.Crypto)
        End If
        If Not rm.MaxPacketSize Is Nothing And Not MaxPacketSize Is Nothing Then
            MaxPacketSize.Copy(rm.MaxPacketSize)
        End If
        If Not rm.GroupNumber Is Nothing And Not GroupNumber Is Nothing Then
            GroupNumber.Copy(rm.GroupNumber)
        End If
        If Not rm.Channel Is Nothing And Not Channel Is Nothing Then
            Channel.Copy(rm.Channel)
        End If
        If Not rm.SleepModes Is Nothing And Not SleepModes Is Nothing Then
            SleepModes.Copy(rm.SleepModes)
        End If
        If Not rm.LEDmodes Is Nothing And Not LEDmodes Is Nothing Then
            LEDmodes.Copy(rm.LEDmodes)
        End If
        If Not rm.CDthreshold Is Nothing And Not CDthreshold Is Nothing Then
            CDthreshold.Copy(rm.CDthreshold)
        End If
        If Not rm.SerialNumber Is Nothing And Not SerialNumber Is Nothing Then
            ' Setting Value directly has the same effect as FeatureSetting.Copy, which also takes
            ' over only Value.
            SerialNumber.Value = rm.SerialNumber.Value
        End If
        ' Assigned without a Nothing test, so a saved model without a firmware version leaves this
        ' model with Nothing here.
        FirmwareVersion = rm.FirmwareVersion
        If Not rm.MyID Is Nothing And Not MyID Is Nothing Then
            MyID.Copy(rm.MyID)
        End If
        If Not rm.TOID Is Nothing And Not TOID Is Nothing Then
            TOID.Copy(rm.TOID)
        End If
        If Not rm.ListenID Is Nothing And Not ListenID Is Nothing Then
            ListenID.Copy(rm.ListenID)
        End If
        If Not rm.IDMask Is Nothing And Not IDMask Is Nothing Then
            IDMask.Copy(rm.IDMask)
        End If
        If Not rm.BusyChanLock Is Nothing And Not BusyChanLock Is Nothing Then
            BusyChanLock.Copy(rm.BusyChanLock)
        End If
        If Not rm.RemoteAccess Is Nothing And Not RemoteAccess Is Nothing Then
            RemoteAccess.Copy(rm.RemoteAccess)
        End If
        If Not rm.ComPorts Is Nothing And Not ComPorts Is Nothing Then
            ' This read sits outside the Try, so an empty saved port list raises out of
            ' MergeSettings; only port 0 is merged and any further ports are left alone.
            st = rm.ComPorts.Item(0)
            ' Assignments run in order inside one Try, so the first Nothing member on either side,
            ' such as HardwareFlowControl or CTSthreshold, which a port does not create itself,
            ' stops the rest of the port copy while earlier values stay copied.
            Try
                If Not st Is Nothing Then
                    ComPorts.Item(0).BaudRate.Value = st.BaudRate.Value
                    ComPorts.Item(0).CDOperation.Value = st.CDOperation.Value
                    ComPorts.Item(0).Descr = st.Descr
                    ComPorts.Item(0).Echo.Value = st.Echo.Value
                    ComPorts.Item(0).HardwareFlowControl.Value = st.HardwareFlowControl.Value
                    ComPorts.Item(0).IOmode.Value = st.IOmode.Value
                    ComPorts.Item(0).NumDataBits.Value = st.NumDataBits.Value
                    ComPorts.Item(0).Parity.Value = st.Parity.Value
                    ComPorts.Item(0).StopBits.Value = st.StopBits.Value
                    ComPorts.Item(0).Timeout.Copy(rm.ComPorts.Item(0).Timeout)
                    ComPorts.Item(0).CTSthreshold.Copy(st.CTSthreshold)
                End If
            Catch err1
            End Try
        End If
        If Not rm.TDMAsettings Is Nothing And Not TDMAsettings Is Nothing Then
            TDMAsettings.Copy(rm.TDMAsettings)
        End If
        If Not rm.GPSfeatures Is Nothing And Not GPSfeatures Is Nothing Then
            GPSfeatures.Copy(rm.GPSfeatures)
        End If
        If Not rm.RFpowerSetting Is Nothing And Not RFpowerSetting Is Nothing Then
            RFpowerSetting.Copy(rm.RFpowerSetting)
        End If
        If Not rm.PersonalLocFeatures Is Nothing And Not PersonalLocFeatures Is Nothing Then
            PersonalLocFeatures.Copy(rm.PersonalLocFeatures)
        End If
        UpperBandFreq = rm.UpperBandFreq
        LowerBandFreq = rm.LowerBandFreq
        If Not rm.Features Is Nothing And Not Features Is Nothing Then
            ' Every saved feature is compared with every current one by exact, case-sensitive
            ' Command text; saved features with no match are dropped and none are added. If the
            ' saved list repeats a command, the last one's value wins.
            For Each inf In rm.Features
                For Each xp In Features
                    If xp.Command = inf.Command Then
                        xp.Value = inf.Value
                    End If
                Next
            Next
        End If
        ' The BinaryFeature made in New is replaced by reference, even by Nothing when the saved
        ' model has none.
        RepeterEnabled = rm.RepeterEnabled
        If Not rm.SingleHop Is Nothing And Not SingleHop Is Nothing Then
            SingleHop.Copy(rm.SingleHop)
        End If
        If Not rm.RepeaterDelay Is Nothing And Not RepeaterDelay Is Nothing Then
            RepeaterDelay.Copy(rm.RepeaterDelay)
        End If
        If Not rm.CommandModeTimeout Is Nothing And Not CommandModeTimeout Is Nothing Then
            CommandModeTimeout.Copy(rm.CommandModeTimeout)
        End If
    End Sub
    Public Function FeatureExists(ByRef feat As String) As Boolean
        ' Commands are compared ignoring case and surrounding spaces, so " atg" finds a feature
        ' whose Command is "ATG".
        If Features Is Nothing Then
            Return False
        End If
        If Features.Count = 0 Then
            Return False
        End If
        For Each f In Features
            If f.Command.ToUpper.Trim = feat.ToUpper.Trim Then
                Return True
            End If
        Next
        Return False
    End Function
    Public Function GetFeature(ByRef feat As String) As Feature
        ' A fresh empty Feature is returned when the list is missing or empty, but Nothing when a
        ' non-empty list has no match, so callers must handle both results. The loop reuses rf, so
        ' the fresh object leaves only through the early exits.
        Dim rf As New Feature
        If Features Is Nothing Then
            Return rf
        End If
        If Features.Count = 0 Then
            Return rf
        End If
        For Each rf In Features
            If rf.Command.ToUpper.Trim = feat.ToUpper.Trim Then
                Return rf
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Each type test is a separate If, so an object passing more than one test gets each
    ''' assignment in turn. The command comparison ignores case but not spaces, while the reply is
    ''' trimmed for the text assignments. The result is False on every path and errors are
    ''' swallowed, so whether a value was stored must be read from the object itself.
    ''' </summary>
    Public Function SaveObjectValue(ByRef command As String, ByRef ob As Object, ByRef s As String) As Boolean
        Try
            If Not ob Is Nothing Then
                If TypeOf ob Is IntegerFeature Then
                    Dim retv As IntegerFeature = ob
                    If retv.Command.ToUpper = command.ToUpper Then
                        ' The reply is converted with StringToInt instead of being stored as text.
                        retv.Value = StringToInt(s)
                    End If
                End If
                If TypeOf ob Is Feature Then
                    Dim retv As Feature = ob
                    If retv.Command.ToUpper = command.ToUpper Then
                        retv.Value = s.Trim
                    End If
                End If
                If TypeOf ob Is FeatureSetting Then
                    Dim retv As FeatureSetting = ob
                    If retv.Command.ToUpper = command.ToUpper Then
                        retv.Value = s.Trim
                    End If
                End If
                If TypeOf ob Is BinaryFeature Then
                    Dim retv As BinaryFeature = ob
                    If retv.Command.ToUpper = command.ToUpper Then
                        ' Binary features take the reply through CommandProp rather than Value.
                        retv.CommandProp = s.Trim
                    End If
                End If
                If TypeOf ob Is HexSetting Then
                    Dim retv As HexSetting = ob
                    If retv.Command.ToUpper = command.ToUpper Then
                        retv.Value = s.Trim
                    End If
                End If
                If TypeOf ob Is BinMaskedSetting Then
                    Dim retv As BinMaskedSetting
                    Dim i As Integer = 0
                    retv = ob
                    If retv.Command.ToUpper = command.ToUpper Then
                        ' The bit-mask setting receives the converted integer through its own
                        ' ChangeValue.
                        i = StringToInt(s)  ' save the binary equivalent of the string
                        retv.ChangeValue(i)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
        Return False
    End Function
    Public Sub GetListOfCommands(ByRef pm As List(Of Object))
        ' pm is replaced with a new list, so whatever the caller passed in is discarded rather
        ' than extended. Objects go in a fixed order: top-level settings, then Features, then each
        ' port's settings, then GPS, TDMA and personal locator settings. An exception part-way
        ' through leaves the list built so far.
        pm = New List(Of Object)
        Try
            If Not OTAbaud Is Nothing Then
                pm.Add(OTAbaud)
            End If
            If Not Channel Is Nothing Then
                pm.Add(Channel)
            End If
            If Not LEDmodes Is Nothing Then
                pm.Add(LEDmodes)
            End If
            If Not SleepModes Is Nothing Then
                pm.Add(SleepModes)
            End If
            If Not CDthreshold Is Nothing Then
                pm.Add(CDthreshold)
            End If
            If Not MyID Is Nothing Then
                pm.Add(MyID)
            End If
            If Not TOID Is Nothing Then
                pm.Add(TOID)
            End If
            If Not IDMask Is Nothing Then
                pm.Add(IDMask)
            End If
            If Not ListenID Is Nothing Then
                pm.Add(ListenID)
            End If
            If Not BusyChanLock Is Nothing Then
                pm.Add(BusyChanLock)
            End If
            If Not RemoteAccess Is Nothing Then
                pm.Add(RemoteAccess)
            End If
            If Not RFpowerSetting Is Nothing Then
                pm.Add(RFpowerSetting)
            End If
            If Not MaxPacketSize Is Nothing Then
                pm.Add(MaxPacketSize)
            End If
            If Not SingleHop Is Nothing Then
                pm.Add(SingleHop)
            End If
            If Not RepeterEnabled Is Nothing Then
                pm.Add(RepeterEnabled)
            End If
            If Not RepeaterDelay Is Nothing Then
                pm.Add(RepeaterDelay)
            End If
            If Not GroupNumber Is Nothing Then
                pm.Add(GroupNumber)
            End If
            If Not CommandModeTimeout Is Nothing Then
                pm.Add(CommandModeTimeout)
            End If
            If Not Features Is Nothing Then
                For Each ft In Features
                    ' Nothing entries are skipped; the rest keep their list order.
                    If Not ft Is Nothing Then
                        pm.Add(ft)
                    End If
                Next
            End If

            If Not ComPorts Is Nothing Then
                ' Every port is listed, unlike MergeSettings, which handles only the first; a
                ' Nothing port raises inside the Try and ends the listing there.
                For Each ft In ComPorts
                    If Not ft.BaudRate Is Nothing Then
                        pm.Add(ft.BaudRate)
                    End If
                    If Not ft.CDOperation Is Nothing Then
                        pm.Add(ft.CDOperation)
                    End If
                    If Not ft.Echo Is Nothing Then
                        pm.Add(ft.Echo)
                    End If
                    If Not ft.HardwareFlowControl Is Nothing Then
                        pm.Add(ft.HardwareFlowControl)
                    End If
                    If Not ft.IOmode Is Nothing Then
                        pm.Add(ft.IOmode)
                    End If
                    If Not ft.NumDataBits Is Nothing Then
                        pm.Add(ft.NumDataBits)
                    End If
                    If Not ft.Parity Is Nothing Then
                        pm.Add(ft.Parity)
                    End If
                    If Not ft.StopBits Is Nothing Then
                        pm.Add(ft.StopBits)
                    End If
                    If Not ft.Timeout Is Nothing Then
                        pm.Add(ft.Timeout)
                    End If
                    If Not ft.CTSthreshold Is Nothing Then
                        pm.Add(ft.CTSthreshold)
                    End If
                Next
            End If
            ' GPS, TDMA and personal locator sub-settings are listed only when their container
            ' object exists, and each one is tested separately.
            If Not GPSfeatures Is Nothing Then
                If Not GPSfeatures.GPSmodes Is Nothing Then
                    pm.Add(GPSfeatures.GPSmodes)
                End If
                If Not GPSfeatures.IDLErate Is Nothing Then
                    pm.Add(GPSfeatures.IDLErate)
                End If
                If Not GPSfeatures.NMEAmask Is Nothing Then
                    pm.Add(GPSfeatures.NMEAmask)
                End If
                If Not GPSfeatures.NMEAout Is Nothing Then
                    pm.Add(GPSfeatures.NMEAout)
                End If
                If Not GPSfeatures.NMEArate Is Nothing Then
                    pm.Add(GPSfeatures.NMEArate)
                End If
                If Not GPSfeatures.ProxTrigger Is Nothing Then
                    pm.Add(GPSfeatures.ProxTrigger)
                End If
                If Not GPSfeatures.TrigDx Is Nothing Then
                    pm.Add(GPSfeatures.TrigDx)
                End If
                If Not GPSfeatures.TrigSpeed Is Nothing Then
                    pm.Add(GPSfeatures.TrigSpeed)
                End If
                If Not GPSfeatures.TXrate Is Nothing Then
                    pm.Add(GPSfeatures.TXrate)
                End If
                If Not GPSfeatures.WPTprefix Is Nothing Then
                    pm.Add(GPSfeatures.WPTprefix)
                End If
            End If
            If Not TDMAsettings Is Nothing Then
                If Not TDMAsettings.EpochTime Is Nothing Then
                    pm.Add(TDMAsettings.EpochTime)
                End If
                If Not TDMAsettings.SlotNumber Is Nothing Then
                    pm.Add(TDMAsettings.SlotNumber)
                End If
                If Not TDMAsettings.SlotQuantity Is Nothing Then
                    pm.Add(TDMAsettings.SlotQuantity)
                End If
                If Not TDMAsettings.SlotTime Is Nothing Then
                    pm.Add(TDMAsettings.SlotTime)
                End If
            End If
            If Not PersonalLocFeatures Is Nothing Then
                If Not PersonalLocFeatures.ManDownTime Is Nothing Then
                    pm.Add(PersonalLocFeatures.ManDownTime)
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
    Public Function GetFrequency(ByRef cnum As Integer, ByRef retval As Frequency) As Boolean
        ' Channels are found by ChannelNumber, not by list index, and the first match wins;
        ' channels made with the three-argument Frequency constructor all carry -1. If none
        ' matches, retval is left untouched and False is returned, which also happens when
        ' Channels is Nothing because the exception is caught.
        Try
            For Each aa In Me.Channels
                If aa.ChannelNumber = cnum Then
                    retval = aa
                    Return True
                End If
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function
    Public Function GetFrequency(ByRef retval As Frequency) As Boolean
        Try
            For Each aa In Me.Channels
                ' The number searched for is the current Channel setting's value; a Nothing
                ' Channel or Channels ends in the caught exception and False.
                If aa.ChannelNumber = Me.Channel.Value Then
                    retval = aa
                    Return True
                End If
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function
End Class
