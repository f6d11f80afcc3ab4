''' <summary>
''' Queues the commands that read a radio's settings, binds Windows Forms controls to setting
''' objects, parses the radio's text replies and compares firmware versions. ReadAllSettings empties
''' the queue with FlushQueue and then fills it through the PutInCommandQueue overloads. Each
''' overload applies its own version and expert-mode rules before the string overload stores the
''' command in the first free CommandQueue slot, and RemovedFromQueue later shifts the remaining
''' entries forward. The Initialize and Set routines fill or bind a control from a setting, and they
''' show or enable it according to VersionIsAtLeast and ProgramOperation. The parse routines read
''' the shared Lines array up to NewComms.TotalLines and write what they find into CurrentRadio.
''' </summary>
Module Subs
    ''' <summary>
    ''' Builds one full read pass in a fixed order: identity queries, the frequency list,
    ''' per-channel reads, the repeater table, the band, every entry of the radio's command list,
    ''' and finally the trigger masks. The queue is filled from slot 1 upward, so this order is also
    ''' the order in which the commands are stored.
    ''' </summary>
    Public Sub ReadAllSettings(ByVal TheModelNumber As Integer)
        Dim NextSetting As Object
        Dim TheFrequency As Frequency


        ' Every slot is emptied first, so this pass never appends to commands left over from an
        ' earlier one.
        FlushQueue()
        CommandCount = 0
        CommandErrorCount = 0
        ' The boxes are blanked, so any text they show afterwards was written after this read
        ' started.
        Manager.SerialBox.Text = ""
        Manager.BandBox.Text = ""
        Manager.KeyPhrase.Text = ""

        Manager.Update7.Checked = False

        ' The string overload is reached here through each setting's command and an empty
        ' parameter, so these reads have no version or expert check.
        PutInCommandQueue(CurrentRadio.SerialNumber, "")
        PutInCommandQueue(CurrentRadio.FirmwareVersion, "") 'do BEFORE checking

        PutInCommandQueue(CurrentRadio.CommandFreqList, "")

        'Get the channel frequencies and bandwidths
        If (ProgramOperation = viewMODES.EXPERT) AndAlso (CurrentRadio.CommandFreqList.Count > 0 And Not CurrentRadio.Channels Is Nothing And CurrentRadio.IFprogrammable) Then
            ' This block runs only in expert mode, and only when the frequency-list command is
            ' non-empty, the channel collection exists and the IF is programmable. Each channel
            ' then adds three entries in this order: the channel command with the channel number,
            ' the same command with no parameter, and the IF-bandwidth command.
            For Each TheFrequency In CurrentRadio.Channels
                PutInCommandQueue(CurrentRadio.Channel.Command, TheFrequency.ChannelNumber.ToString)
                PutInCommandQueue(CurrentRadio.Channel.Command, "")
                PutInCommandQueue(CurrentRadio.CommandIFBW, "")
            Next
            ' After the loop, the one-argument overload queues the Channel setting with its own
            ' stored value, so the last channel number the loop sent is followed by the configured
            ' one.
            PutInCommandQueue(CurrentRadio.Channel)
        End If
        If Not CurrentRadio.Repeater Is Nothing Then
            PutInCommandQueue(CurrentRadio.Repeater.CommandReadAll, "")
        End If
        ' The band query is gated on B10. When VersionIsAtLeast has no connection or no version
        ' text, it answers True, so the query is queued in that case as well.
        If VersionIsAtLeast("B10") Then
            PutInCommandQueue(CurrentRadio.CommandBAND, "")
            Manager.BandBox.Text = ""
        End If

        Dim TheList As List(Of Object)
        ' TheList is only declared here, so the loop below relies on GetListOfCommands assigning
        ' it.
        CurrentRadio.GetListOfCommands(TheList)
        For Each NextSetting In TheList
            If Not NextSetting Is Nothing Then
                ' NextSetting is typed Object, so the overload is chosen at run time from the
                ' entry's actual type. Each setting type then applies its own version and expert
                ' checks.
                PutInCommandQueue(NextSetting, "")
            End If
        Next
        ' The trigger masks are not in the command list. TRIGBITS goes first, because its reply
        ' rewrites every bit and TRIGPOL and TRIGEX then mark theirs.
        If Not CurrentRadio.GPSfeatures Is Nothing Then
            ' Plain strings go straight to the string overload, so no version or expert rule
            ' applies to these three commands.
            PutInCommandQueue("TRIGBITS", "")
            PutInCommandQueue("TRIGPOL", "")
            PutInCommandQueue("TRIGEX", "")
        End If
    End Sub


    ''' <summary>
    ''' Sends the setting's trimmed Value. Unlike the Feature and HexSetting forms, this overload
    ''' applies no version check and no expert check. Any exception, such as one from a Value of
    ''' Nothing, is swallowed and nothing is queued.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As FeatureSetting)
        Try
            If Not fs Is Nothing Then
                PutInCommandQueue(fs.Command, fs.Value.Trim)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sends the given parameter instead of the stored value, again without any version or expert
    ''' check.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As FeatureSetting, ByRef parm As String)
        Try
            If Not fs Is Nothing Then
                PutInCommandQueue(fs.Command, parm)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' An expert-only hex setting is queued only in expert mode. Hex settings have no firmware
    ''' version check in either overload.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As HexSetting, ByRef parm As String)
        Try
            If Not fs Is Nothing Then
                If (ProgramOperation = viewMODES.EXPERT) Or Not fs.Expert Then

                    PutInCommandQueue(fs.Command, parm)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The same expert rule applies here, but the stored Value is sent untrimmed.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As HexSetting)
        Try
            If Not fs Is Nothing Then
                If (ProgramOperation = viewMODES.EXPERT) Or Not fs.Expert Then

                    PutInCommandQueue(fs.Command, fs.Value)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The version is checked first. VersionIsAtLeast answers True for an empty MinVersion, so a
    ''' feature without a minimum passes that check, and the expert rule then decides whether the
    ''' feature is queued.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As Feature)
        Try
            If Not fs Is Nothing Then
                If Not VersionIsAtLeast(fs.MinVersion) Then
                    Exit Sub
                End If

                If (ProgramOperation = viewMODES.EXPERT) Or Not fs.Expert Then
                    PutInCommandQueue(fs.Command, fs.Value)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' With an explicit parameter, a Feature is gated by version only. The expert rule that the
    ''' one-argument form applies is not used here.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As Feature, ByRef parm As String)
        Try
            If Not fs Is Nothing Then
                ' If MinVersion is Nothing, Trim throws and the Catch drops the command without
                ' queuing it.
                If fs.MinVersion.Trim.Length > 0 Then
                    If Not VersionIsAtLeast(fs.MinVersion) Then
                        Exit Sub
                    End If
                End If
                PutInCommandQueue(fs.Command, parm)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same as the Feature form: the version gate applies only when MinVersion is not blank, and
    ''' the parameter is sent as given.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As IntegerFeature, ByRef parm As String)
        Try
            If Not fs Is Nothing Then
                If fs.MinVersion.Trim.Length > 0 Then
                    If Not VersionIsAtLeast(fs.MinVersion) Then
                        Exit Sub
                    End If
                End If
                PutInCommandQueue(fs.Command, parm)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The version check comes first, then the expert rule, and the stored Value is converted to
    ''' text with ToString before it is queued.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As IntegerFeature)
        Try
            If Not fs Is Nothing Then
                If fs.MinVersion.Trim.Length > 0 Then
                    If Not VersionIsAtLeast(fs.MinVersion) Then
                        Exit Sub
                    End If
                End If
                If (ProgramOperation = viewMODES.EXPERT) Or Not fs.Expert Then
                    PutInCommandQueue(fs.Command, fs.Value.ToString)
                End If

            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Sends CommandProp rather than Value. The expert rule applies here, but there is no version
    ''' check.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As BinaryFeature)
        Try
            If Not fs Is Nothing Then
                If (ProgramOperation = viewMODES.EXPERT) Or Not fs.Expert Then

                    PutInCommandQueue(fs.Command, fs.CommandProp)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' With a parameter, a BinaryFeature is gated by version only. An empty MinVersion passes
    ''' inside VersionIsAtLeast.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As BinaryFeature, ByRef parm As String)
        Try
            If Not fs Is Nothing Then
                If Not VersionIsAtLeast(fs.MinVersion) Then
                    Exit Sub
                End If
                PutInCommandQueue(fs.Command, parm)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Version gate only. Masked settings are never filtered by expert mode in either overload.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As BinMaskedSetting, ByRef parm As String)
        Try
            If Not fs Is Nothing Then
                If Not VersionIsAtLeast(fs.MinVersion) Then
                    Exit Sub
                End If
                PutInCommandQueue(fs.Command, parm)
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Sends the stored Value and applies no expert check.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As BinMaskedSetting)
        Try
            If Not fs Is Nothing Then
                If fs.MinVersion.Trim.Length > 0 Then
                    If Not VersionIsAtLeast(fs.MinVersion) Then
                        Exit Sub
                    End If
                End If
                PutInCommandQueue(fs.Command, fs.Value)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The box is shown and enabled only when the feature exists and its command is not blank. If
    ''' Convert.ToDecimal rejects the Value, or the result lies outside the box's range, which makes
    ''' the NumericUpDown throw, the box falls back to Minimum. For example, "abc", or 500 in a
    ''' 0..100 box, both show Minimum. An exception outside the inner Try ends the function without
    ''' a Return, so it yields False.
    ''' </summary>
    Public Function SetUpDownFeature(ByRef cb As NumericUpDown, ByRef ft As Feature) As Boolean
        Try

            If ft Is Nothing Then
                cb.Visible = False
                cb.Enabled = False
                Return False
            End If

            ' Trim.Count counts characters through LINQ, so a command made only of spaces counts
            ' as empty.
            If ft.Command.Trim.Count = 0 Then
                cb.Visible = False
                cb.Enabled = False
                Return False
            End If
            Try
                cb.Value = Convert.ToDecimal(ft.Value)
            Catch ex As Exception
                cb.Value = cb.Minimum
            End Try

            cb.Visible = True
            cb.Enabled = True
            Return True

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Ticks the box from the feature's text through IsTrueOrOne, so "1" or "TRUE" ticks it and "0"
    ''' clears it. A missing feature or a blank command hides and disables the box.
    ''' </summary>
    Public Sub SetCheckFeature(ByRef cb As CheckBox, ByRef ft As Feature, ByRef inverted As Boolean)
        Try
            If ft Is Nothing Then
                cb.Visible = False
                cb.Enabled = False
                Exit Sub
            End If

            If ft.Command.Trim.Count = 0 Then
                cb.Visible = False
                cb.Enabled = False
                Exit Sub
            End If

            cb.Checked = IsTrueOrOne(ft.Value)
            cb.Visible = True
            cb.Enabled = True


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Binds Checked to BinaryOneProperty, or to BinaryZeroProperty when inverted is set, with
    ''' OnPropertyChanged, so every tick is written straight back to the feature. The Binding object
    ''' is built before the null check but is only added after the feature and its command are
    ''' confirmed. The result is True for a non-expert feature and, for an expert feature, only in
    ''' expert mode.
    ''' </summary>
    Public Function InitializeCheckboxFeature(ByRef cb As CheckBox, ByRef ft As Feature, ByRef inverted As Boolean) As Boolean
        Dim cbbinding As Binding

        ' Old bindings are cleared before anything else, so a rebuild never stacks a second
        ' binding on Checked.
        cb.DataBindings.Clear()
        Try
            If inverted = False Then
                cbbinding = New Binding("Checked", ft, "BinaryOneProperty", False, DataSourceUpdateMode.OnPropertyChanged)
            Else
                cbbinding = New Binding("Checked", ft, "BinaryZeroProperty", False, DataSourceUpdateMode.OnPropertyChanged)
            End If

            If ft Is Nothing Then
                cb.Visible = False
                ' A hidden box is left showing the inverted flag, which is the unticked state of
                ' the bound property.
                cb.Checked = inverted
                cb.Enabled = False
                Return False
            End If

            If ft.Command.Trim.Count = 0 Then
                cb.Visible = False
                cb.Checked = inverted
                cb.Enabled = False
                Return False
            End If

            cb.DataBindings.Add(cbbinding)
            ' The version decides Enabled and expert mode decides Visible, so an old-firmware
            ' feature is shown but greyed out.
            If ft.MinVersion.Trim.Length > 0 Then
                If Not VersionIsAtLeast(ft.MinVersion) Then
                    cb.Enabled = False
                Else
                    cb.Enabled = True
                End If
            Else
                cb.Enabled = True
            End If


            If Not ft.Expert Then
                cb.Visible = True
                Return True
            Else
                cb.Visible = (ProgramOperation = viewMODES.EXPERT)
                Return (ProgramOperation = viewMODES.EXPERT)
            End If


        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Follows the same pattern for a BinaryFeature, bound to ValueProp or to InvertedProp, but it
    ''' skips the blank-command check. If an exception is caught, the function ends without a Return
    ''' and yields False.
    ''' </summary>
    Public Function SetCheckboxBinFeature(ByRef cb As CheckBox, ByRef ft As BinaryFeature, ByRef inverted As Boolean) As Boolean
        Dim cbbinding As Binding
        cb.DataBindings.Clear()

        Try
            If inverted = False Then
                cbbinding = New Binding("Checked", ft, "ValueProp", False, DataSourceUpdateMode.OnPropertyChanged)
            Else
                cbbinding = New Binding("Checked", ft, "InvertedProp", False, DataSourceUpdateMode.OnPropertyChanged)
            End If

            If ft Is Nothing Then
                cb.Visible = False
                cb.Checked = inverted
                cb.Enabled = False
                Return False
            End If


            cb.DataBindings.Add(cbbinding)
            If ft.MinVersion.Trim.Length > 0 Then
                If Not VersionIsAtLeast(ft.MinVersion) Then
                    cb.Enabled = False
                Else
                    cb.Enabled = True
                End If
            Else
                cb.Enabled = True
            End If


            If Not ft.Expert Then
                cb.Visible = True
                Return True
            Else
                cb.Visible = (ProgramOperation = viewMODES.EXPERT)
                Return (ProgramOperation = viewMODES.EXPERT)
            End If


        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Rounds ParmI down to a multiple of Increment and shows it, returning the value shown, or -1
    ''' when ParmI is outside the range. For example, with Increment 5 and ParmI 23, Int(4.6) gives
    ''' 4 and the box shows 20.
    ''' </summary>
    Public Function PositionUpDown(ByRef ud As NumericUpDown, ByVal ParmI As Integer) As Integer

        Try
            If ParmI < ud.Minimum Or ParmI > ud.Maximum Then
                Return -1
            End If
            Dim tempI As Integer
            ' The division is done in Decimal because Increment is Decimal. An Increment of 0
            ' makes it throw, and the Catch then returns -1.
            tempI = Int(ParmI / ud.Increment) * ud.Increment

            ' Flooring can land below Minimum. For example, with Minimum -23, Increment 5 and
            ' ParmI -23, Int(-4.6) gives -5 and tempI is -25, so the box is set to Minimum
            ' instead.
            If tempI < ud.Minimum Then
                ud.Value = ud.Minimum
            ElseIf tempI > ud.Maximum Then
                ud.Value = tempI
            Else
                ud.Value = tempI
            End If
            Return ud.Value
        Catch ex As Exception
            Return -1 'shouldn't fail but just in case.
        End Try

    End Function

    ''' <summary>
    ''' Tries val, then def, then Minimum, so the box ends on an in-range value. For example, in a
    ''' 1..10 box, a val of 0 and a def of 5 shows 5. The box is also made visible and enabled
    ''' whatever the value is.
    ''' </summary>
    Public Function SetUpDownValue(ByRef UpDn As NumericUpDown, ByVal val As Integer, ByVal def As Integer) As Integer
        Try
            UpDn.Enabled = True
            UpDn.Visible = True
            If val >= UpDn.Minimum And val <= UpDn.Maximum Then
                UpDn.Value = val
                Return UpDn.Value
            ElseIf def >= UpDn.Minimum And def <= UpDn.Maximum Then
                UpDn.Value = def
                Return UpDn.Value
            Else
                UpDn.Value = UpDn.Minimum
                Return UpDn.Value
            End If
        Catch ex As Exception
            Return -1
        End Try
    End Function 'Set Inital Value and Data Binding

    ''' <summary>
    ''' Binds Value to the feature's IntegerProperty with formatting enabled. A Nothing feature
    ''' hides and disables the box. If an exception is caught, the function ends without a Return
    ''' and yields False.
    ''' </summary>
    Public Function InitializeUpDown(ByRef WinObj As NumericUpDown, ByRef fl As Feature) As Boolean
        Dim NUDbinding As Binding
        Try
            WinObj.DataBindings.Clear()
            NUDbinding = New Binding("Value", fl, "IntegerProperty", True, DataSourceUpdateMode.OnPropertyChanged)

            If fl Is Nothing Then
                WinObj.Visible = False
                WinObj.Enabled = False
                Return False
            End If

            If fl.MinVersion.Trim.Length > 0 Then
                If Not VersionIsAtLeast(fl.MinVersion) Then
                    WinObj.Enabled = False
                Else
                    WinObj.Enabled = True
                End If
            Else
                WinObj.Enabled = True
            End If

            ' NumericUpDown moves the other bound to keep Minimum at or below Maximum, so after
            ' both assignments the box holds the feature's range.
            WinObj.Maximum = fl.MaxValue
            WinObj.Minimum = fl.MinValue

            ' An out-of-range stored value is replaced in the feature itself, not only in the box.
            ' For example, a range of 1..16 with a stored 0 makes the feature's Value 1 before the
            ' binding is added.
            If fl.Value < WinObj.Minimum Or fl.Value > WinObj.Maximum Then
                fl.Value = fl.MinValue
            End If

            WinObj.DataBindings.Add(NUDbinding)

            ' Visible and the return value follow the same rule: True for a non-expert feature,
            ' and for an expert feature only in expert mode.
            If Not fl.Expert Then
                WinObj.Visible = True
                Return True
            Else
                WinObj.Visible = (ProgramOperation = viewMODES.EXPERT)
                Return (ProgramOperation = viewMODES.EXPERT)
            End If

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' This is the FeatureSetting counterpart. It has no firmware check, and for an expert setting,
    ''' expert mode decides Enabled as well as Visible.
    ''' </summary>
    Public Function InitializeUpDownFeature(ByRef WinObj As NumericUpDown, ByRef fl As FeatureSetting) As Boolean
        Dim NUDbinding As Binding
        Try
            WinObj.DataBindings.Clear()
            NUDbinding = New Binding("Value", fl, "IntegerProperty", True, DataSourceUpdateMode.OnPropertyChanged)

            If fl Is Nothing Then
                WinObj.Visible = False
                WinObj.Enabled = False
                Return False
            End If


            WinObj.Maximum = fl.MaxValue
            WinObj.Minimum = fl.MinValue

            If fl.Value < WinObj.Minimum Or fl.Value > WinObj.Maximum Then
                fl.Value = fl.MinValue
            End If

            WinObj.DataBindings.Add(NUDbinding)

            If Not fl.Expert Then
                WinObj.Visible = True
                WinObj.Enabled = True
                Return True
            Else
                WinObj.Visible = (ProgramOperation = viewMODES.EXPERT)
                WinObj.Enabled = (ProgramOperation = viewMODES.EXPERT)
                Return (ProgramOperation = viewMODES.EXPERT)
            End If


        Catch ex As Exception
        End Try
        ' Reached only when an exception was caught.
        Return False
    End Function

    ''' <summary>
    ''' Binds Value to the feature's ValueProperty. At the version check, old firmware makes the box
    ''' visible and disabled, but the expert rule at the end has the final say on Visible.
    ''' </summary>
    Public Function InitializeUpDnIntFeature(ByRef WinObj As NumericUpDown, ByRef fl As IntegerFeature) As Boolean
        Dim NUDbinding As Binding
        Try

            If WinObj Is Nothing Then
                Return False
            End If


            If fl Is Nothing Or WinObj Is Nothing Then
                WinObj.Visible = False
                WinObj.Enabled = False
                Return False
            End If

            If fl.MinVersion.Trim.Length > 0 Then
                If Not VersionIsAtLeast(fl.MinVersion) Then
                    WinObj.Visible = True
                    WinObj.Enabled = False
                Else
                    WinObj.Enabled = True
                End If
            Else
                WinObj.Enabled = True
            End If

            ' Unlike InitializeUpDown, this routine clears bindings only after fl is known to
            ' exist, so a box hidden because fl is Nothing keeps whatever binding it had.
            WinObj.DataBindings.Clear()
            NUDbinding = New Binding("Value", fl, "ValueProperty", True, DataSourceUpdateMode.OnPropertyChanged)

            WinObj.Maximum = fl.MaxValue
            WinObj.Minimum = fl.MinValue

            ' Just as in InitializeUpDown, a stored value outside MinValue..MaxValue is reset to
            ' MinValue in the feature.
            If fl.Value < WinObj.Minimum Or fl.Value > WinObj.Maximum Then
                fl.Value = fl.MinValue
            End If

            WinObj.DataBindings.Add(NUDbinding)

            If Not fl.Expert Then
                WinObj.Visible = True
                Return True
            Else
                WinObj.Visible = (ProgramOperation = viewMODES.EXPERT)
                Return (ProgramOperation = viewMODES.EXPERT)
            End If


        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Lists the setting's FeatureList in order and selects the item whose Value matches. The
    ''' previous setting's handler is taken off first and the new one is attached after the
    ''' selection, so a rebuild neither doubles it nor lets the rebind change Value.
    ''' </summary>
    Public Function InitializeDropCombo(ByRef cb As ComboBox, ByRef fs As FeatureSetting) As Boolean
        Try
            If TypeOf cb.Tag Is FeatureSetting Then
                RemoveHandler cb.SelectedIndexChanged, AddressOf CType(cb.Tag, FeatureSetting).ComboBox_SelectedIndexChanged
            End If
            ' Tag is replaced even when fs is Nothing, so the next call finds no FeatureSetting
            ' there and has no handler to detach.
            cb.Tag = fs
            ' OrElse short-circuits, so FeatureList is read only when fs exists. An empty list
            ' hides the combo and returns False.
            If fs Is Nothing OrElse fs.FeatureList Is Nothing OrElse fs.FeatureList.Count = 0 Then
                cb.Visible = False
                Return False
            End If

            Dim v As String = fs.Value
            cb.DisplayMember = "ListedText"
            cb.DataSource = New List(Of Setting)(fs.FeatureList) ' a copy, so combos sharing a list don't share a selection
            ' The match ignores case and surrounding spaces, so a Value of " on" selects an item
            ' whose Value is "ON". With no match, FindIndex gives -1 and the combo is left with no
            ' selection.
            cb.SelectedIndex = fs.FeatureList.FindIndex(Function(s) s.Value.ToUpper.Trim = v.ToUpper.Trim)
            AddHandler cb.SelectedIndexChanged, AddressOf fs.ComboBox_SelectedIndexChanged

            ' Old firmware leaves the combo disabled, while the expert rule still decides whether
            ' it is visible.
            If fs.MinVersion.Trim.Length > 0 Then
                cb.Enabled = VersionIsAtLeast(fs.MinVersion)
            Else
                cb.Enabled = True
            End If

            ' The result is returned, not cb.Visible, which reads False while the tab is not shown.
            cb.Visible = Not fs.Expert Or (ProgramOperation = viewMODES.EXPERT)
            Return Not fs.Expert Or (ProgramOperation = viewMODES.EXPERT)
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Lists the BitList items ticked by their values, and ties the list to the setting both ways.
    ''' </summary>
    Public Sub InitializeCheckedListFeatures(ByRef clb As CheckedListBox, ByRef bm As BinMaskedSetting)
        Try
            ' The previous setting's handler is detached before Tag is replaced, so after a
            ' rebuild only the new setting listens to this list.
            If TypeOf clb.Tag Is BinMaskedSetting Then
                RemoveHandler clb.SelectedValueChanged, AddressOf CType(clb.Tag, BinMaskedSetting).SelectedValueChanged
            End If
            clb.Tag = bm
            ' Items are cleared before the null test, so a Nothing setting leaves an empty, hidden
            ' list.
            clb.Items.Clear()
            If bm Is Nothing Then
                clb.Visible = False
                Exit Sub
            End If

            clb.DisplayMember = "ListedText"
            For Each b As BinaryFeature In bm.BitList
                ' The items are the BinaryFeature objects themselves, displayed by ListedText, and
                ' each one is ticked from its own Value.
                clb.Items.Add(b, b.Value)
            Next
            ' The setting keeps this list box in MyCheckListbox, which is the other direction of
            ' the tie, alongside the event handler below.
            bm.MyCheckListbox = clb
            AddHandler clb.SelectedValueChanged, AddressOf bm.SelectedValueChanged

            If bm.MinVersion.Trim.Length > 0 Then
                clb.Enabled = VersionIsAtLeast(bm.MinVersion)
            Else
                clb.Enabled = True
            End If
            clb.Visible = Not bm.Expert Or (ProgramOperation = viewMODES.EXPERT)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the box is shown, so its label can follow it even while its tab is
    ''' not on screen.
    ''' </summary>
    Public Function InitializeHexTextBox(ByRef mtb As MaskedTextBox, ByRef fl As HexSetting) As Boolean
        Dim MTBbinding As Binding

        Try
            ' Bindings are cleared first, so a Nothing setting leaves the box unbound as well as
            ' hidden.
            mtb.DataBindings.Clear()

            If Not fl Is Nothing Then
                MTBbinding = New Binding("Text", fl, "ValueProperty", True, DataSourceUpdateMode.OnPropertyChanged)
                ' In a MaskedTextBox mask, "a" is an optional letter or digit, so the box takes up
                ' to four alphanumeric characters. Under Mono setting a Mask, even the same one,
                ' blanks the text to "____", so it is set only when it differs and before the
                ' binding, and the blank never reaches the setting.
                If mtb.Mask <> "aaaa" Then mtb.Mask = "aaaa"
                mtb.DataBindings.Add(MTBbinding)
                ' The version decides Enabled. Old firmware forces Visible on at this point, but
                ' the expert rule below sets it again.
                If fl.MinVersion.Trim.Length > 0 Then
                    If Not VersionIsAtLeast(fl.MinVersion) Then
                        mtb.Visible = True
                        mtb.Enabled = False
                    Else
                        mtb.Enabled = True
                    End If
                Else
                    mtb.Enabled = True
                End If

                If Not fl.Expert Then
                    mtb.Visible = True
                    Return True
                Else
                    mtb.Visible = (ProgramOperation = viewMODES.EXPERT)
                    Return (ProgramOperation = viewMODES.EXPERT)
                End If

            Else
                ' A Nothing setting hides the box and falls through to Return False.
                mtb.Visible = False
            End If

        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Binds Text to the feature's ValueProperty. A non-expert feature is shown and enabled, while
    ''' an expert feature is shown only in expert mode and its Enabled state is left as it was.
    ''' </summary>
    Public Sub InitializeTextBox(ByRef mtb As TextBox, ByRef fl As Feature)
        Dim MTBbinding As Binding

        Try


            mtb.DataBindings.Clear()

            If fl IsNot Nothing Then
                MTBbinding = New Binding("Text", fl, "ValueProperty", True, DataSourceUpdateMode.OnPropertyChanged)

                mtb.DataBindings.Add(MTBbinding) 'add it to the object


                If fl.Expert Then
                    mtb.Visible = (ProgramOperation = viewMODES.EXPERT)
                    mtb.Visible = (ProgramOperation = viewMODES.EXPERT)
                    Exit Sub
                Else
                    mtb.Enabled = True
                    mtb.Visible = True
                    Exit Sub
                End If


            Else
                mtb.Visible = False
                mtb.Visible = False
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clamps v into the box's range. For example, in a 0..255 box a v of 300 shows 255 and a v of
    ''' -4 shows 0. v is passed ByRef but is never changed.
    ''' </summary>
    Public Sub StoreNumericValue(ByRef nud As NumericUpDown, ByRef v As Integer)
        Try
            If v >= nud.Minimum And v <= nud.Maximum Then
                nud.Value = v
                Exit Sub
            End If

            If v < nud.Minimum Then
                nud.Value = nud.Minimum
                Exit Sub
            End If
            If v > nud.Maximum Then
                nud.Value = nud.Maximum
                Exit Sub
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Looks for an item that begins with Txt and selects it, returning its index. If an exception
    ''' is caught, the function ends without a Return and yields 0.
    ''' </summary>
    Public Function PositionCombo(ByVal Comb As ComboBox, ByVal Txt As String) As Integer
        Dim Index As Integer
        Dim CX As Integer

        Try
            ' FindString matches the start of each item's displayed text without regard to case,
            ' while the fallback loop compares each item's ToString with case, so the two can
            ' differ when DisplayMember is set.
            Index = Comb.FindString(Txt) 'This probably won't find pre-fix only situations but provides some compatibility with older ver
            If Index < 0 Then
                ' If neither search matches, Index stays 0 and the first item is selected. On an
                ' empty combo, 0 is not below Count, so the function returns -1.
                Index = 0
                For CX = 0 To Comb.Items.Count - 1
                    If Comb.Items(CX).ToString.StartsWith(Txt) Then
                        Index = CX
                        Exit For
                    End If
                Next

            End If
            If Index < Comb.Items.Count Then
                Comb.SelectedIndex = Index
                PositionCombo = Comb.SelectedIndex
                PositionCombo = Index
                Exit Function
            End If
            Return -1

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Stores the command in the first free slot from 1 upward and shows that slot number in
    ''' QueueSize. Because RemovedFromQueue keeps the entries packed from slot 1, that number is
    ''' also the count. An empty command is ignored.
    ''' </summary>
    Public Sub PutInCommandQueue(ByVal Comd As String, ByVal Parm As String)
        Dim CX As Integer

        CX = 1
        If Comd.Count = 0 Then
            Exit Sub
        End If

        ' The loop stops at maxQUEUE, so when every slot below it is taken, slot maxQUEUE is
        ' written whether or not it already holds an entry.
        Do While CommandQueue(CX).EntryInQueue And CX < maxQUEUE
            CX = CX + 1

        Loop

        Manager.QueueSize.Text = Str(CX)

        CommandQueue(CX).EntryInQueue = True
        CommandQueue(CX).CommandToSend = Comd
        CommandQueue(CX).ParameterToSend = Parm
    End Sub

    ''' <summary>
    ''' Resets slots 1 through maxQUEUE, including Status. Slot 0 is never used by the queue code in
    ''' this module.
    ''' </summary>
    Public Sub FlushQueue()
        Dim CX As Integer


        For CX = 1 To maxQUEUE
            CommandQueue(CX).EntryInQueue = False
            CommandQueue(CX).CommandToSend = ""
            CommandQueue(CX).ParameterToSend = ""
            CommandQueue(CX).Status = RadioResponses.NothingYet
        Next

        Manager.QueueSize.Text = Str(0)

    End Sub

    ''' <summary>
    ''' Drops the head entry by shifting slots 2..maxQUEUE down by one and then clearing the last
    ''' slot.
    ''' </summary>
    Public Sub RemovedFromQueue()
        Dim DX As Integer
        Dim CX As Integer

        For DX = 1 To maxQUEUE - 1
            CommandQueue(DX) = CommandQueue(DX + 1)

            ' CX ends as the highest slot still in use, which is the count of remaining entries
            ' because the queue is packed from slot 1. With no entries left, it stays 0.
            If CommandQueue(DX).EntryInQueue = True Then CX = DX
        Next

        CommandQueue(maxQUEUE).EntryInQueue = False
        CommandQueue(maxQUEUE).CommandToSend = ""
        CommandQueue(maxQUEUE).ParameterToSend = ""
        CommandQueue(maxQUEUE).Status = RadioResponses.NothingYet
        Manager.QueueSize.Text = Str(CX)
    End Sub

    Public Sub ClearMyComData()
        Dim CX As Integer

        NewComms.InputBytes = ""
        NewComms.TotalLines = 0
        NewComms.TotalBytes = 0
        NewComms.CommandSent = ""
        NewComms.AbortOnErr = False
        NewComms.GotEOL = False
        NewComms.GotRPR = False
        NewComms.Response = RadioResponses.NothingYet
        NewComms.GotPASSprompt = False

        For CX = 0 To maxCOMMANDLINES
            Lines(CX) = ""
        Next

    End Sub
    ''' <summary>
    ''' Each line that contains ENTRY is read as ENTRY, a number and four fields, and the text after
    ''' the number is passed to ParseRepeaterEntry. The lines are upper-cased and trimmed in place
    ''' in the shared Lines array.
    ''' </summary>
    Public Sub ParseRepeaterTable()
        Dim ID As Integer
        Dim Entry As String
        Dim ErrCX As Integer
        Dim TotalLines As Integer
        Dim CX As Integer

        TotalLines = NewComms.TotalLines 'this is the number of lines in the repeater table

        ' A line count of maxCOMMANDLINES or more is rejected, and nothing is parsed.
        If TotalLines >= maxCOMMANDLINES Then
            Exit Sub
        End If

        For CX = 1 To TotalLines
            Lines(CX) = UCase(Trim(Lines(CX)))
            ErrCX = InStr(Lines(CX), "ENTRY")

            'Here I am using ErrCX to find "Entry" Since INStr returns 0 (false) if the string doesn't match.

            If ErrCX > 0 Then
                ' Val reads the second word as the entry number and gives 0 for a word that is not
                ' numeric.
                ID = Val(GetWordInString(Lines(CX), 2))  'The 2nd argument HOLDS the Repeater Entry Number

                ' Str puts a space before a non-negative number, so InStr finds the space in front
                ' of it. Adding 2 then skips that space and one digit. For example, "ENTRY 3 1234
                ' FFFF 5678 FFFF" gives ErrCX 6, and the text from position 9 onward is kept.
                ErrCX = InStr(Lines(CX), Str(ID))

                If Len(Lines(CX)) > ErrCX + 2 Then
                    Entry = Right(Lines(CX), Len(Lines(CX)) - ErrCX - 2)

                    ParseRepeaterEntry(ID, Entry)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads an RPR message from the received lines. The line after &lt;RPR&gt; may carry
    ''' FROM=&lt;id&gt;, and the line after that holds the message text up to &lt;/RPR&gt;. FromID
    ''' changes only when a valid FROM= value is found, and RPRtext changes only when the markers
    ''' are in the right order.
    ''' </summary>
    Public Sub ParseRPRresponse(ByRef FromID As Integer, ByRef RPRtext As String)
        Dim CX As Integer
        Dim StopI As Integer
        Dim TotalLines As Integer
        Dim WorkingText As String
        Dim RPRstart As Integer
        Dim RPRend As Integer

        TotalLines = NewComms.TotalLines 'this is the number of lines received
        'Have to find the <RPR> TAG first in order to avoid FROM= errors!

        RPRstart = -1
        ' Both markers start at -1, and later matches overwrite earlier ones, so the last <RPR>
        ' and the last </RPR> are used, and the test below requires the start to come before the
        ' end.
        RPRend = -1

        If TotalLines >= maxCOMMANDLINES Then
            Exit Sub
        End If

        For CX = 1 To TotalLines
            Lines(CX) = UCase(Trim(Lines(CX)))


            If InStr(Lines(CX), "<RPR>") > 0 Then
                RPRstart = CX
            End If

            If InStr(Lines(CX), "</RPR>") > 0 Then
                RPRend = CX
            End If
        Next

        If RPRstart < RPRend And RPRstart >= 0 Then

            CX = RPRstart + 1

            WorkingText = Lines(CX)

            'see if from= information is available

            If InStr(WorkingText, "FROM=") > 0 Then
                Try
                    ' The ID is everything after the first "=", so "FROM=12" gives 12. Text such
                    ' as "12 X" makes Convert.ToInt16 throw, and FromID then keeps its previous
                    ' value.
                    FromID = Convert.ToInt16(Right(WorkingText, WorkingText.Length - InStr(WorkingText, "=")))
                Catch ex As Exception

                End Try

            End If

            CX = CX + 1

            'now look for the <rpr> text

            If CX <= RPRend Then
                WorkingText = Lines(CX)
                ' StopI is the position where </RPR> starts, and Left keeps the text before it.
                ' For example, "HELLO</RPR>" gives a StopI of 6 and the text "HELLO", while a line
                ' that is only "</RPR>" gives "".
                StopI = InStr(WorkingText, "</RPR>")
                If StopI > 0 Then
                    Try
                        If StopI < WorkingText.Length Then
                            WorkingText = Left(WorkingText, StopI - 1)
                        Else
                            WorkingText = ""
                        End If
                    Catch ex As Exception
                        WorkingText = ""
                    End Try

                End If

            End If
            RPRtext = WorkingText
        End If
    End Sub


    ''' <summary>
    ''' The fields are read in this order: from ID, from mask, to ID, to mask. Each is upper-cased
    ''' and padded with zeros on the left to four characters, and a longer field keeps only its last
    ''' four. For example, "12" becomes "0012" and "12345" becomes "2345".
    ''' </summary>
    Public Sub ParseRepeaterEntry(ByVal Entrynum As Integer, ByVal Entry As String)
        Dim FID As String
        Dim FMask As String
        Dim ToID As String
        Dim ToMask As String
        Dim RTL As RepeaterTableLine
        Dim REIN As Integer


        ToID = UCase(GetWordInString(Entry, 3))
        ToMask = UCase(GetWordInString(Entry, 4))
        FID = UCase(GetWordInString(Entry, 1))
        FMask = UCase(GetWordInString(Entry, 2))

        ' Entry numbers outside 1..TotalRepeaterEntries are ignored, including the 0 that Val
        ' gives for a number that is not numeric.
        If Entrynum >= 1 And Entrynum <= TotalRepeaterEntries Then

            ToID = Right("0000" + Trim(ToID), 4)
            FID = Right("0000" + Trim(FID), 4)
            ToMask = Right("0000" + Trim(ToMask), 4)
            FMask = Right("0000" + Trim(FMask), 4)

            If Not CurrentRadio.Repeater Is Nothing Then
                If Not CurrentRadio.Repeater.TableEntries Is Nothing Then
                    REIN = 1
                    ' TableEntries is walked with a 1-based counter, and only the entry at
                    ' position Entrynum is overwritten.
                    For Each RTL In CurrentRadio.Repeater.TableEntries

                        If REIN = (Entrynum) Then
                            RTL.FromID = FID
                            RTL.FromMask = FMask
                            RTL.ToID = ToID
                            RTL.ToMask = ToMask
                        End If
                        REIN = REIN + 1
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when an enabled repeater uses more than plain repeat-all, meaning a delay above
    ''' 0, single hop, or any table field other than "0000". A disabled repeater, no repeater or no
    ''' table gives False, and so does any exception.
    ''' </summary>
    Public Function IsExpertRepeater() As Boolean
        Dim RTL As RepeaterTableLine

        Try
            If Not CurrentRadio.Repeater Is Nothing Then
                If Not CurrentRadio.Repeater.TableEntries Is Nothing Then
                    If Not CurrentRadio.RepeterEnabled.Value Then
                        Return False
                    End If

                    If CurrentRadio.RepeaterDelay.Value > 0 Then
                        Return True
                    End If

                    If CurrentRadio.SingleHop.Value = True Then
                        Return True
                    End If

                    For Each RTL In CurrentRadio.Repeater.TableEntries
                        If RTL.FromID <> "0000" Then
                            Return True
                        End If
                        If RTL.FromMask <> "0000" Then
                            Return True
                        End If
                        If RTL.ToID <> "0000" Then
                            Return True
                        End If
                        If RTL.ToMask <> "0000" Then
                            Return True
                        End If

                    Next
                End If
            End If
        Catch ex As Exception
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Builds the display form of an ID and mask, putting "*" wherever the mask digit is 0. For
    ''' example, ID "12AB" with mask "FF00" gives "12**", and ID "5" is first padded to "0005".
    ''' ConvertMask performs the reverse step.
    ''' </summary>
    Public Function MakeRepeaterEntry(ByVal ID As String, ByVal Mask As String) As String
        Dim CX As Integer
        Dim TempStr As String
        Dim NewStr As String

        NewStr = ""
        TempStr = ""
        CX = 0

        Try


            ID = Right("0000" + Trim(ID), 4)
            Mask = Right("0000" + Trim(Mask), 4)
            NewStr = ""
            For CX = 1 To 4
                TempStr = Mid(ID, CX, 1)
                If Mid(Mask, CX, 1) = "0" Then
                    TempStr = "*"
                End If
                NewStr = NewStr & TempStr
            Next
        Catch ex As Exception

        End Try

        Return NewStr
    End Function

    ''' <summary>
    ''' For each line containing CH, reads the channel number and, if CurrentRadio has that channel,
    ''' sets TXfreq and RXfreq from the text after TX= and RX=. Each update marks the bandwidth as
    ''' unknown.
    ''' </summary>
    Public Sub ParseFrequencies()
        Dim TotalLines As Integer
        Dim workstring As String
        Dim LineLen As Integer
        Dim ErrCX As Integer
        Dim ChannelNum As Integer
        Dim Fvar As Frequency
        Dim CX As Integer

        TotalLines = NewComms.TotalLines

        If TotalLines >= maxCOMMANDLINES Then
            Exit Sub
        End If

        For CX = 1 To TotalLines
            LineLen = Len(Lines(CX))
            ErrCX = InStr(Lines(CX), "CH")


            If ErrCX > 0 Then 'can't use "FIND" due to "EEPROM FAIL" etc.
                ' Mid takes the two characters after CH and Val stops at the first character that
                ' is not a digit, so "CH5 " gives 5 and "CH12" gives 12.
                ChannelNum = (Val(Mid(Lines(CX), ErrCX + 2, 2))) 'get channel number

                Fvar = Nothing
                CurrentRadio.GetFrequency(ChannelNum, Fvar)

                If Not Fvar Is Nothing Then
                    ErrCX = InStr(Lines(CX), "TX=")

                    If ErrCX > 0 And ErrCX < LineLen - 3 And LineLen > 6 Then
                        ' The taken text runs from after TX= to the end of the line, so the value
                        ' must be the last thing on the line for StringToDouble to accept it. A
                        ' value with a decimal point is kept as it is, while one without is
                        ' divided by 1,000,000, so "450125000" becomes 450.125.
                        workstring = Right(Lines(CX), LineLen - ErrCX - 2)
                        If InStr(workstring, ".") > 0 Then
                            Fvar.TXfreq = StringToDouble(workstring)
                        Else
                            Fvar.TXfreq = StringToDouble(workstring) / 1000000.0
                        End If
                        Fvar.Bandwidth = Frequency.BANDWIDTHTYPES.UNKNOWN
                    End If

                    ErrCX = InStr(Lines(CX), "RX=")

                    If ErrCX > 0 And ErrCX < LineLen And LineLen > 6 Then
                        ' RX= is read in the same way: the rest of the line must be a single
                        ' number.
                        workstring = Right(Lines(CX), LineLen - ErrCX - 2)
                        If InStr(workstring, ".") > 0 Then
                            Fvar.RXfreq = StringToDouble(workstring)
                        Else
                            Fvar.RXfreq = StringToDouble(workstring) / 1000000.0
                        End If
                        Fvar.Bandwidth = Frequency.BANDWIDTHTYPES.UNKNOWN
                    End If

                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Tests the characters in a fixed order, so a 0 anywhere wins. "10" gives False, "1" and
    ''' "True" give True, and "false" or any other text gives False. If s is Nothing, Contains
    ''' throws and the function ends without a Return, which yields False.
    ''' </summary>
    Public Function IsTrueOrOne(ByRef s As String) As Boolean
        Try
            If s.Contains("0") Then
                Return False
            End If
            If s.Contains("1") Then
                Return True
            End If


            If s.Contains("T") Then
                Return True
            End If
            If s.Contains("t") Then
                Return True
            End If
            If s.Contains("F") Then
                Return False
            End If
            If s.Contains("F") Then
                Return False
            End If

            Return False


        Catch ex As Exception

        End Try

    End Function

    Public Function BoolToInt(ByVal V As Boolean) As Integer

        If V = True Then
            Return 1
        End If
        Return 0
    End Function


    ''' <summary>
    ''' Creates a new ToolTip on each call and attaches fixed help text to the Manager controls. The
    ''' tip on the status line is ErrorLog as it stands at this call.
    ''' </summary>
    Public Sub LoadToolTips()
        mytip = New System.Windows.Forms.ToolTip
        mytip.Active = True
        mytip.SetToolTip(Manager.StatusTextTop, ErrorLog)
        mytip.SetToolTip(Manager.OTABaudList, "Preferred Settings: " & vbCr & "Narrow Band: 4800 2L" & vbCr & "Wide Band: 9600 2L")
        mytip.SetToolTip(Manager.SlotTimeBox, "All radios in your system should have the same SLOTTIME setting.")
        mytip.SetToolTip(Manager.BCLcheck, "Busy Channel Lock-Out stops the transmitter from keying on a busy channel.")
        mytip.SetToolTip(Manager.MyIDBox, "The ID of the radio you are configuring.")
        mytip.SetToolTip(Manager.TOIDbox, "The ID of the other radio this one will send data to.")
        mytip.SetToolTip(Manager.AddrMask, "The Address Mask. **** causes unit to ignore addresses and receive everything.")
        mytip.SetToolTip(Manager.IOModeCombo, "The I/O type on the product. Not all versions support all I/O types.")
        mytip.SetToolTip(Manager.PowerOutputSetting, "Power output setting.  Use a wattmeter to set the desired power level. 100=full power.")
        mytip.SetToolTip(Manager.SerTimeout, "The no-activity time in milliseconds that will cause the transmitter to key and send data in the radio's buffer.")
        mytip.SetToolTip(Manager.GPSmode, "The general operation mode for the -GX product.")
        mytip.SetToolTip(Manager.GroupNum, "Group numbering only supported in firmware C10 and higher.")
        mytip.SetToolTip(Manager.ChannelNumber, "The channel number of the frequency to use.")
        mytip.SetToolTip(Manager.RXallButton, "Radio will receive all messages for any ID.")
        mytip.SetToolTip(Manager.RXmeButton, "Radio will only receive messages sent with a TOID matching this unit's ID.")
        mytip.SetToolTip(Manager.Serial1BaudList, "The Baud Rate of the RS-232 serial port. This must be configured AFTER the GPS mode is programmed if you want to change it from the default baudrate.")
        mytip.SetToolTip(Manager.DiscoverButton, "Begin communications with your product.")
        mytip.SetToolTip(Manager.ReadButton, "Upload into this computer, the configuration settings from your product.")
        mytip.SetToolTip(Manager.StoreAllBut, "Automatically checks every UPDATE chckbox so all parameters may be stored to the radio.")
        ' The repeater tip is chosen by ProgramOperation, so it matches the mode that was in
        ' effect when this routine ran.
        If ProgramOperation = viewMODES.BASIC Then
            mytip.SetToolTip(Manager.RepeatEnable, "Enable this unit to be a repeater. It will re-broadcast everything it receives, regardless of ID.")
        Else
            mytip.SetToolTip(Manager.RepeatEnable, "Enable this unit to be a repeater. Configure the IDs to repeat in the table below.")
        End If
    End Sub

    ''' <summary>
    ''' The reverse of MakeRepeaterEntry: each "*" becomes 0 in both outputs, and any other
    ''' character is kept in Id with F in Mask. For example, "12*B" gives Id "120B" and Mask "FF0F".
    ''' A shorter S gives a shorter Id but still a four-character Mask, because Mid returns "" past
    ''' the end.
    ''' </summary>
    Public Sub ConvertMask(ByVal S, ByRef Id, ByRef Mask)
        Dim CX As Integer

        Mask = ""
        Id = ""

        For CX = 1 To 4

            If Mid(S, CX, 1) = "*" Then
                Mask = Mask & "0"
                Id = Id & "0"
            Else
                Mask = Mask & "F"
                Id = Id & Mid(S, CX, 1)
            End If
        Next

    End Sub

    Public Function StringToDouble(ByRef s As String) As Double
        Dim rVal As Double

        rVal = 0.0#

        Try

            If IsNumeric(s) Then
                rVal = Convert.ToDouble(s)
                Return rVal
            End If
            Return 0.0#
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Uses the same pattern. "2.5" passes IsNumeric, but Convert.ToInt32 throws on a string with a
    ''' fraction, so the result is 0.
    ''' </summary>
    Public Function StringToInt(ByRef s As String) As Integer
        Dim rVal As Integer

        rVal = 0


        Try

            If IsNumeric(s) Then
                rVal = Convert.ToInt32(s)
                Return rVal
            End If
            Return 0
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Rewrites V in place: the text is upper-cased, each "*" becomes 0, the result is padded with
    ''' zeros on the left, and the last four characters are kept. For example, "a*" gives "00A0" and
    ''' an empty V stays "". A V of Nothing throws on Length, and the Catch sets V to "0000".
    ''' </summary>
    Public Sub MaskToDecimal(ByRef V As String)
        Dim workstr As String
        Dim index As Integer

        Try
            workstr = ""

            If V.Length > 0 Then
                V = V.ToUpper
                For index = 1 To V.Length
                    If Mid(V, index, 1) = "*" Then
                        workstr = workstr + "0"
                    Else
                        workstr = workstr + Mid(V, index, 1)
                    End If
                Next
                workstr = "0000" & workstr ' This should give a String to convert to an Int32
            Else
                V = ""
            End If
            V = Right(workstr, 4)
        Catch ex As Exception
            V = "0000"
        End Try

    End Sub

    ''' <summary>
    ''' Hex() of each byte is prepended, padded to two digits below the top byte. For example, 300
    ''' gives 44 (2C), then 300 \ 256 gives 1, so the result is "12C"; 200 gives "C8".
    ''' </summary>
    Public Function IntToHex(ByVal ival As Integer) As String
        Dim Hex1 As String
        Dim BW As Byte
        Dim temp As Integer
        Hex1 = ""

        ' A zero value is returned directly because the loop would never run and would leave the
        ' result empty.
        If ival = 0 Then
            Return "0"
        End If

        Try
            ' A negative ival makes temp negative, so assigning it to the Byte throws, and the
            ' Catch returns what has been built so far, which is an empty string on the first
            ' pass.
            Do Until ival = 0
                temp = ival Mod 256
                BW = temp
                ival = ival \ 256

                Hex1 = If(ival = 0, Hex(BW), Right("0" & Hex(BW), 2)) + Hex1
            Loop
        Catch ex As Exception
        End Try


        Return Hex1

    End Function

    ''' <summary>
    ''' Keeps only hex digits and "*", upper-cased, then pads with zeros on the left or keeps the
    ''' last four characters. For example, "1g-2b" gives "012B".
    ''' </summary>
    Public Function ForceHexString(ByVal S As String) As String
        Dim CX As Integer
        Dim G As Char
        Dim R As String

        R = ""
        For CX = 1 To Len(S)
            G = Mid(S, CX, 1)
            G = UCase(G)
            If InStr("0123456789ABCDEF*", G) > 0 Then
                R = R & G
            End If

        Next

        R = Right("0000" + R, 4)
        Return R


    End Function

    Public Function IsOne(ByVal I As Integer) As Boolean
        If I = 1 Then
            Return True
        End If
        Return False

    End Function

#Region " Feature Level "
    ''' <summary>
    ''' Answers True when there is nothing to compare: no connection, empty VersionBox text or an
    ''' empty MinVer. Otherwise it upper-cases the box text and passes it to the two-argument form.
    ''' When MinVer is Nothing, Trim throws, and the function ends without a Return, which yields
    ''' False.
    ''' </summary>
    Public Function VersionIsAtLeast(ByVal MinVer As String) As Boolean
        Dim VersionText As String

        Try

            If Manager.MyCommPipe.Connected() = False Then
                Return True
            End If

            VersionText = Trim(UCase(Manager.VersionBox.Text))

            If VersionText.Trim.Length = 0 Then
                Return True
            End If

            If MinVer.Trim.Length = 0 Then
                Return True
            End If

            Return VersionIsAtLeast(VersionText, MinVer)


        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Compares the first character as a letter and the rest as a number. For example, "C10"
    ''' against "B12" is True because C is after B, and "B09" against "B10" is False because 9 is
    ''' less than 10. If either version is shorter than two characters, the result stays True.
    ''' MinVer is trimmed and upper-cased in place, while CheckedVer is used as given.
    ''' </summary>
    Public Function VersionIsAtLeast(ByRef CheckedVer As String, ByRef MinVer As String) As Boolean
        Dim firm As Char
        Dim firmint As Integer
        Dim minfirm As Char
        Dim minint As Integer


        If Manager.MyCommPipe.Connected = False Then
            Return True
        End If

        MinVer = Trim(MinVer.ToUpper)

        VersionIsAtLeast = True

        If Len(MinVer) > 1 And Len(CheckedVer) > 1 Then
            firm = Left(CheckedVer, 1)
            minfirm = Left(MinVer, 1)

            Try
                ' Val never throws on text that is not numeric; it returns 0 instead, so a version
                ' such as "BX" is compared as B0.
                firmint = Val(Right(CheckedVer, Len(CheckedVer) - 1))
            Catch ex As Exception
                firmint = 99
                firm = "Z"c
            End Try

            Try
                minint = Val(Right(MinVer, Len(MinVer) - 1))
            Catch ex As Exception
                minint = 0
            End Try

            If firm > minfirm Then
                VersionIsAtLeast = True
            ElseIf firm = minfirm And firmint >= minint Then
                VersionIsAtLeast = True
            Else
                VersionIsAtLeast = False
            End If
        End If

    End Function

#End Region

End Module
