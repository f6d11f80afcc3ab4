''' <summary>
''' Each Model sub fills an existing TornetoModel with the defaults for one model. The modem
''' profiles carry a full serial port with a CTS threshold and four I/O modes. The GX profile adds
''' TDMA, GPS and encryption. The SM, PL and PT locators add man-down time, an alert-only LED mode,
''' a TDMA response sleep mode, wider TDMA ranges and a programmable IF.
''' </summary>
Module RadioConfigurations

    ''' <summary>
    ''' Fills radio in place with the RV-M7 data modem defaults. These are the identity strings, one
    ''' serial port, a Features list, RF and packet limits, LED, sleep and over-the-air rate
    ''' choices, six channels and a four-row repeater table. Because radio is ByRef, the assignments
    ''' reach the caller's variable whether TornetoModel is a class or a structure. There is no Try
    ''' here, so if radio is Nothing the first assignment throws NullReferenceException straight to
    ''' the caller.
    ''' </summary>
    Friend Sub ModelRVM7(ByRef radio As TornetoModel)
        radio.ModelNumber = New FeatureSetting("MODEL", "RV-M7", False)
        ' The serial number and firmware version start with empty values; nothing in this module
        ' fills them in later.
        radio.SerialNumber = New FeatureSetting("ATSL", "", False)
        radio.Description = "Data Radio Modem"
        ' Only ModelRVM7 and ModelRVM7GX assign FirmwareFile. ModelM8 and the locator subs leave
        ' whatever FirmwareFile value radio already held.
        radio.FirmwareFile = "2F7"
        radio.Comments = ""
        ' OTAbaud and LEDmodes first get empty placeholder objects, and populated ones replace
        ' them further down. The three lists are created fresh, so the profile starts from empty
        ' lists and does not append to lists already on radio.
        radio.OTAbaud = New FeatureSetting()
        radio.Channels = New List(Of Frequency)
        radio.ComPorts = New List(Of SerialComPort)
        radio.Features = New List(Of Feature)
        radio.LEDmodes = New FeatureSetting()

        ' The band limits are kept as strings inside FeatureSetting objects, not as numbers, so
        ' any code comparing frequencies against them has to convert first.
        radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
        radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)
        radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
        ' Every sub in this module sets the same boot loader type and minimum boot revision
        ' string.
        radio.BootLoader = BOOTLOADERS.BOOT_2012
        radio.MinBootRev = "D40"
        ' The range 1 to 6 matches the six Frequency entries numbered 1 to 6 further down. The
        ' subs keep the upper bound equal to the channel count, as ModelRVM7GX does with five
        ' channels and a bound of 5, so adding or removing a channel means changing this bound
        ' too.
        radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)
        ' The IF bandwidth and frequency list commands are stored as bare strings, not Feature
        ' objects, so no value, range or expert flag travels with them. IFprogrammable is False
        ' for the modem and GX profiles and True for the locators.
        radio.CommandIFBW = "ATBW"
        radio.IFprogrammable = False
        radio.CommandFreqList = "ATF"
        ' BusyChanLock and RemoteAccess are standalone fields. The Features list below gets its
        ' own, separately constructed objects for the same commands, so a value written into one
        ' is not seen through the other.
        radio.BusyChanLock = New Feature("ATBC", 0, False, "Busy Channel Lockout")
        radio.RemoteAccess = New Feature("ATRV", 0, True, "Remote Access")
        ' The IDs are four-character hex strings. The mask defaults to FFFF, all sixteen bits set,
        ' and the listen ID also carries a trailing code string that this module passes through
        ' without reading.
        radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
        radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
        radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
        radio.ListenID = New HexSetting("ATLA", "0001", False, "Listen also to this ID", "C22")
        ' Here the command mode timeout has no minimum or maximum, unlike ModelRVM7GX and the
        ' locators, which bound the same 60000 default to 100 through 120000.
        radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout")

        ' One SerialComPort is built up completely, setting by setting, and added to ComPorts only
        ' at the end, after its baud rate list is filled.
        Dim port As New SerialComPort
        port.Descr = "Front panel serial port"
        ' Each numeric port setting carries its own AT command, default and bounds. For example, 8
        ' data bits lies inside 5 to 8 and a timeout of 20 lies inside 1 to 5000.
        port.StopBits = New IntegerFeature("ATNS", 1, False, "Num of Stop Bits", 1, 2)
        port.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 5, 8)
        port.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
        port.HardwareFlowControl = New Feature("ATCH", 0, False, "Hardware Flow Control")
        port.Echo = New Feature("ATE", 0, False, "Char Echo")
        ' The CTS threshold uses the IntegerFeature overload without a minimum and maximum; it
        ' takes a trailing code string in their place. The locator profiles either set this field
        ' to Nothing or never assign it.
        port.CTSthreshold = New IntegerFeature("ATJF", 3800, True, "CTS Treshold", "B25")

        ' Each choice is added as a key and a label, and the keys are the strings kept for the
        ' choice. The modem offers the four keys 0 to 3 in order, while the locator ports offer
        ' only key 0, RS232.
        port.IOmode = New FeatureSetting
        port.IOmode.Command = "ATIO"
        port.IOmode.Expert = False
        port.IOmode.Add("0", "RS232")
        port.IOmode.Add("1", "RS422")
        port.IOmode.Add("2", "RS485 simplex")
        port.IOmode.Add("3", "RS485 duplex")

        ' Parity keys 0 to 4 map to the single-letter labels N, O, E, M and S. Other code finds a
        ' choice by its key, so the key must not change even if a label is reworded.
        port.Parity = New FeatureSetting
        port.Parity.Command = "ATNB"
        port.Parity.Expert = False
        port.Parity.Add("0", "N")
        port.Parity.Add("1", "O")
        port.Parity.Add("2", "E")
        port.Parity.Add("3", "M")
        port.Parity.Add("4", "S")

        ' Carrier detect operation is the one port selection marked expert in the modem and
        ' locator profiles.
        port.CDOperation = New FeatureSetting
        port.CDOperation.Command = "ATR1"
        port.CDOperation.Expert = True
        port.CDOperation.Add("0", "RF Carrier")
        port.CDOperation.Add("1", "Data Det.")
        port.CDOperation.Add("2", "Always On")

        ' This baud rate list gets no default key, whereas the locator ports build theirs with
        ' default key 5. The keys count up with the rate, so key 3 selects the label 9600 and key
        ' 7 selects 115200.
        port.BaudRate = New FeatureSetting
        port.BaudRate.Expert = False
        port.BaudRate.Command = "ATBD"
        port.BaudRate.Add("0", "1200")
        port.BaudRate.Add("1", "2400")
        port.BaudRate.Add("2", "4800")
        port.BaudRate.Add("3", "9600")
        port.BaudRate.Add("4", "19200")
        port.BaudRate.Add("5", "38400")
        port.BaudRate.Add("6", "57600")
        port.BaudRate.Add("7", "115200")
        ' The profile has exactly one serial port, so ComPorts holds one entry after this call.
        radio.ComPorts.Add(port)

        ' The Features list reuses the variable f for each new object, so each list entry is its
        ' own instance. For ATCT this list entry has False in the third position while
        ' CommandModeTimeout above has True.
        Dim f As Feature
        f = New Feature("ATBC", 0, False, "Busy Channel Lockout")
        radio.Features.Add(f)
        f = New Feature("ATCH", 0, False, "Hardware Flow Control")
        radio.Features.Add(f)
        f = New Feature("ATRV", 0, True, "Remote Access OTA")
        radio.Features.Add(f)
        f = New Feature("ATCT", 60000, False, "Command Mode Time Out")
        radio.Features.Add(f)

        ' The RF power default of 100 sits inside 0 to 110. The carrier detect default of -110
        ' sits inside the negative range -127 to 0, so code validating it must allow negative
        ' values.
        radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
        radio.MaxPacketSize = New IntegerFeature("ATTT", 400, True, " Max Packet Size (Bytes)", 1, 2000)
        radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0, "C2")
        ' The group number is bounded to 0 through 255, and both it and the maximum packet size
        ' are marked with True in the third position, the same place the expert choices use.
        radio.GroupNumber = New IntegerFeature("ATGP", 0, True, "Group Number", 0, 255, "B9")
        ' This replaces the empty LEDmodes placeholder set at the top. The three-argument form
        ' passes command, default key and flag in one call, where other subs set Command and
        ' Expert as properties.
        radio.LEDmodes = New FeatureSetting("ATL", "0", False)
        radio.LEDmodes.Expert = False
        radio.LEDmodes.Add("0", "LEDs enabled")
        radio.LEDmodes.Add("1", "LEDs disabled")
        ' The modem sleep modes use contiguous keys 0 to 2 with Normal as the default. The locator
        ' profiles instead offer only keys 0 and 5.
        radio.SleepModes = New FeatureSetting("ATSM", "0", True)
        radio.SleepModes.Add("0", "Normal")
        radio.SleepModes.Add("1", "DTR")
        radio.SleepModes.Add("2", "RX OFF")
        ' The default key 5 selects the label 9600 2L. The keys are not ordered by rate: key 7,
        ' 5142 2L, is slower than key 5, and key 9, 2000 2L, is slower than key 4. Nothing may
        ' assume that a higher key means a higher rate.
        radio.OTAbaud = New FeatureSetting("ATR2", "5", True)
        radio.OTAbaud.Add("0", "800 2L")
        radio.OTAbaud.Add("1", "1200 2L")
        radio.OTAbaud.Add("2", "2400 2L")
        radio.OTAbaud.Add("3", "4800 2L")
        radio.OTAbaud.Add("4", "8000 4L")
        radio.OTAbaud.Add("5", "9600 2L")
        radio.OTAbaud.Add("6", "19200 4L")
        radio.OTAbaud.Add("7", "5142 2L")
        radio.OTAbaud.Add("8", "9600 4L")
        radio.OTAbaud.Add("9", "2000 2L")
        radio.OTAbaud.Add("10", "14400 4L")

        ' Each channel is a Frequency built from two Double values, a bandwidth type and the
        ' channel number, then added straight to Channels. The variables m, h and bw are
        ' reassigned before each construction and reused for every channel.
        Dim m As Double = 150.1
        Dim h As Double = 150.1
        ' The first five channels use bandwidth UNKNOWN and only channel 6 is NARROW.
        Dim bw As Frequency.BANDWIDTHTYPES = Frequency.BANDWIDTHTYPES.UNKNOWN

        Dim fr As Frequency
        ' For channel 1 both frequency arguments are 150.1. From channel 3 onward the two values
        ' differ, for example 150.3 and 150.5, because h and m are set separately.
        fr = New Frequency(m, h, bw, 1)
        radio.Channels.Add(fr)

        h = 150.2
        m = 150.2
        bw = Frequency.BANDWIDTHTYPES.UNKNOWN
        fr = New Frequency(h, m, bw, 2)
        radio.Channels.Add(fr)

        h = 150.3
        m = 150.5
        bw = Frequency.BANDWIDTHTYPES.UNKNOWN
        fr = New Frequency(h, m, bw, 3)
        radio.Channels.Add(fr)

        h = 150.4
        m = 152.2
        bw = Frequency.BANDWIDTHTYPES.UNKNOWN
        fr = New Frequency(h, m, bw, 4)
        radio.Channels.Add(fr)

        h = 150.5
        m = 153.2
        bw = Frequency.BANDWIDTHTYPES.UNKNOWN
        fr = New Frequency(h, m, bw, 5)
        radio.Channels.Add(fr)

        h = 150.6
        m = 154.2
        ' Channel 6 is the only modem channel given an explicit NARROW bandwidth.
        bw = Frequency.BANDWIDTHTYPES.NARROW
        fr = New Frequency(h, m, bw, 6)
        radio.Channels.Add(fr)

        ' The repeater table is created with its command and then given four rows, each with four
        ' "0000" fields. The trailing comments number the rows 0 to 3.
        radio.Repeater = New RepeaterSetting("ATX", False)
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000") '0
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000") '1
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000") '2
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000") '3
        ' Repeating itself starts off, single-hop repeat starts off and is marked with True, and
        ' the delay default of 0 lies inside 0 to 1000. The field name RepeterEnabled is used as
        ' it stands throughout this module.
        radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")
        radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
        radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)
    End Sub
    ''' <summary>
    ''' Fills radio with the RV-M7-GX transponder defaults. These are the modem's ID and serial port
    ''' settings plus an encryption choice, TDMA timing, GPS reporting options, an NMEA sentence
    ''' mask, three input bits and five channels. There is no Try, so an exception propagates to the
    ''' caller.
    ''' </summary>
    Friend Sub ModelRVM7GX(ByRef radio As TornetoModel)
        radio.ModelNumber = New FeatureSetting("MODEL", "RV-M7-GX", False)
        radio.SerialNumber = New FeatureSetting("ATSL", "", False)
        radio.Description = "GPS Transponder"
        radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
        radio.Comments = ""
        radio.BootLoader = BOOTLOADERS.BOOT_2012
        radio.MinBootRev = "D40"
        radio.FirmwareFile = "2F7"
        radio.OTAbaud = New FeatureSetting()
        ' This empty RepeaterSetting is a placeholder; the populated table with four rows replaces
        ' it near the end of this sub.
        radio.Repeater = New RepeaterSetting
        radio.Channels = New List(Of Frequency)
        radio.ComPorts = New List(Of SerialComPort)
        radio.Features = New List(Of Feature)
        radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
        radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)
        radio.BusyChanLock = New Feature("ATBC", 0, False, "Busy Channel Lockout")
        radio.RemoteAccess = New Feature("ATRV", 0, True, "Remote Access")
        ' Unlike the plain modem profiles, the command mode timeout here is bounded. The default
        ' of 60000 lies inside 100 through 120000.
        radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout", 100, 120000)
        ' Encryption offers OFF under key 0 and AES under key 1, and this setting is created with
        ' an empty command string. The MinValue of 3 and MaxValue of 16 are kept on the setting
        ' itself, apart from its choice list. The locator profiles instead use the command ATEN
        ' and add a third choice, SCR.
        radio.Crypto = New FeatureSetting("", 1, True)
        radio.Crypto.MinValue = 3
        radio.Crypto.MaxValue = 16
        radio.Crypto.Add("0", "OFF")
        radio.Crypto.Add("1", "AES")

        ' The TDMA values are plain Feature objects, each with a command, default and range. The
        ' slot time of 100 lies in 10 to 1000, the slot quantity of 1 in 1 to 99, and the epoch
        ' time and slot number both lie in 1 to 3659.
        radio.TDMAsettings = New TDMAparameters
        radio.TDMAsettings.SlotTime = New Feature("SLOTTIME", 100, True, _
                                                  "TDMA Slot Time", 10, 1000)
        radio.TDMAsettings.SlotQuantity = New Feature("SLOTQTY", 1, True, _
                                                      "TDMA Slot Qty", 1, 99, "B22")
        radio.TDMAsettings.EpochTime = New Feature("TDMATIME", 10, False, _
                                                       "TDMA Epoch Time", 1, 3659)
        radio.TDMAsettings.SlotNumber = New Feature("SLOTNUM", 1, False, _
                                                    "My Slot Number", 1, 3659, "B23")
        radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
        radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)

        radio.CommandIFBW = "ATBW"
        radio.IFprogrammable = False
        radio.CommandFreqList = "ATF"
        radio.BusyChanLock = New Feature("ATBC", 0, False, "Busy Channel Lockout")
        radio.RemoteAccess = New Feature("ATRV", 0, True, "Remote Access")
        radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
        radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
        radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
        radio.ListenID = New HexSetting("ATLA", "0001", False, "Listen also to this ID", "C22")

        ' The GX Features list holds only hardware flow control, remote access and DATAMUTE. It
        ' has no busy channel or timeout entries, unlike the modem list.
        Dim f As Feature
        f = New Feature("ATCH", 0, False, "Hardware Flow Control")
        radio.Features.Add(f)
        f = New Feature("ATRV", 0, False, "Remote Access OTA")
        radio.Features.Add(f)
        ' DATAMUTE is created with the Feature overload that takes a trailing code string. In the
        ' locator subs the same feature is created without that string.
        f = New Feature("DATAMUTE", 0, False, "Do not transmit serial data", "C12")
        radio.Features.Add(f)
        radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
        radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0, "C2")
        radio.MaxPacketSize = New IntegerFeature("ATTT", 400, True, " Max Packet Size (Bytes)", 1, 2000)
        radio.GroupNumber = New IntegerFeature("ATGP", 0, True, "Group Number", 0, 255, "B9")
        ' The LED choices match the modem, with keys 0 and 1 only; the alert-only key 4 appears
        ' only in the locator profiles.
        radio.LEDmodes = New FeatureSetting("ATL", "0", False)
        radio.LEDmodes.Expert = False
        radio.LEDmodes.Add("0", "LEDs enabled")
        radio.LEDmodes.Add("1", "LEDs disabled")

        radio.SleepModes = New FeatureSetting("ATSM", "0", True)
        radio.SleepModes.Add("0", "Normal")
        radio.SleepModes.Add("1", "DTR")
        radio.SleepModes.Add("2", "RX OFF")

        ' The GX port sets no CTS threshold. Its stop bits setting is marked with True, where the
        ' modem and locator ports use False.
        Dim port As New SerialComPort
        port.Descr = "Front panel serial port"

        port.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 5, 8)
        port.StopBits = New IntegerFeature("ATNS", 1, True, "Num of Stop Bits", 1, 2)
        port.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
        port.HardwareFlowControl = New Feature("ATCH", 0, False, "Hardware Flow Control")
        port.Echo = New Feature("ATE", 0, False, "Char Echo")

        port.Parity = New FeatureSetting
        port.Parity.Command = "ATNB"
        port.Parity.Expert = False
        port.Parity.Add("0", "N")
        port.Parity.Add("1", "O")
        port.Parity.Add("2", "E")
        port.Parity.Add("3", "M")
        port.Parity.Add("4", "S")

        ' The GX port keeps all four I/O modes, the same keys 0 to 3 as the modem, which the
        ' locator ports cut down to RS232 alone.
        port.IOmode = New FeatureSetting
        port.IOmode.Command = "ATIO"
        port.IOmode.Expert = False
        port.IOmode.Add("0", "RS232")
        port.IOmode.Add("1", "RS422")
        port.IOmode.Add("2", "RS485 simplex")
        port.IOmode.Add("3", "RS485 duplex")

        port.CDOperation = New FeatureSetting
        port.CDOperation.Command = "ATR1"
        port.CDOperation.Expert = True
        port.CDOperation.Add("0", "RF Carrier")
        port.CDOperation.Add("1", "Data Det.")
        port.CDOperation.Add("2", "Always On")

        port.BaudRate = New FeatureSetting
        port.BaudRate.Expert = False
        port.BaudRate.Command = "ATBD"
        port.BaudRate.Add("0", "1200")
        port.BaudRate.Add("1", "2400")
        port.BaudRate.Add("2", "4800")
        port.BaudRate.Add("3", "9600")
        port.BaudRate.Add("4", "19200")
        port.BaudRate.Add("5", "38400")
        port.BaudRate.Add("6", "57600")
        port.BaudRate.Add("7", "115200")

        radio.ComPorts.Add(port)

        ' OTAbaud is created again, replacing the placeholder from the top of this sub. Its
        ' command and expert flag are set by property and no default key is given, unlike the
        ' modem's default of 5.
        radio.OTAbaud = New FeatureSetting()
        radio.OTAbaud.Expert = True
        radio.OTAbaud.Command = "ATR2"
        radio.OTAbaud.Add("0", "800 2L")
        radio.OTAbaud.Add("1", "1200 2L")
        radio.OTAbaud.Add("2", "2400 2L")
        radio.OTAbaud.Add("3", "4800 2L")
        radio.OTAbaud.Add("4", "8000 4L")
        radio.OTAbaud.Add("5", "9600 2L")
        radio.OTAbaud.Add("6", "19200 4L")
        radio.OTAbaud.Add("7", "5142 2L")
        radio.OTAbaud.Add("8", "9600 4L")
        radio.OTAbaud.Add("9", "2000 2L")
        radio.OTAbaud.Add("10", "14400 4L")

        ' The GPS mode setting defaults to key 2, which is one of the keys added below. The keys
        ' run 1 to 5, then 11 and 15, so they are codes and not list positions.
        radio.GPSfeatures = New GPSparameters
        radio.GPSfeatures.GPSmodes = New FeatureSetting("GPS", "2", False)
        radio.GPSfeatures.GPSmodes.Expert = False
        radio.GPSfeatures.WPTprefix = New Feature("PREFIX", 0, False, "Waypoint Prefix")
        ' NMEA output defaults to enabled with a value of 1, and the output rate default of 5 lies
        ' inside 0 to 99.
        radio.GPSfeatures.NMEAout = New Feature("NMEAOUT", 1, False, "NMEA Message output enable")
        radio.GPSfeatures.NMEArate = New Feature("NMEARATE", 5, False, _
                                                 "NMEA Message output rate", 0, 99)
        ' The active report interval defaults to 10 inside 1 to 999. The locator profiles widen
        ' this and the idle interval to a maximum of 9999.
        radio.GPSfeatures.TXrate = New Feature("TXRATE", 10, False, _
                                               "Active Report Interval", 1, 999)
        radio.GPSfeatures.IDLErate = New Feature("IDLERATE", 0, False, _
                                                 "Idle Report Interval", 1, 999)
        ' The three trigger distances and the speed trigger default to 0 and are marked with True
        ' in the third position. Each is bounded 0 to 999 here, while the locators allow up to
        ' 9999 for the movement trigger.
        radio.GPSfeatures.ProxTrigger = New Feature("PROX", 0, True, _
                                                    "Proximity Trigger Distance", 0, 999)
        radio.GPSfeatures.TrigDx = New Feature("TRIGDX", 0, True, _
                                               "Movement Trigger Distance", 0, 999)

        radio.GPSfeatures.TrigSpeed = New Feature("TRIGSPEED", 0, True, _
                                                  "Speed Trigger", 0, 999)

        ' In this profile the GPS-disabled choice sits under key 1, whereas the locator profiles
        ' list it under key 0. Code testing for disabled GPS must not hard-code either key.
        radio.GPSfeatures.GPSmodes.Add("1", "GPS Disabled.  MODEM only")
        radio.GPSfeatures.GPSmodes.Add("2", "RavTrack PC/Base")
        radio.GPSfeatures.GPSmodes.Add("3", "Radar")
        radio.GPSfeatures.GPSmodes.Add("4", "GPS Display")
        radio.GPSfeatures.GPSmodes.Add("5", "LX Receive Only")
        radio.GPSfeatures.GPSmodes.Add("11", "GPS and Data")
        radio.GPSfeatures.GPSmodes.Add("15", "Atlas SM")

        ' Three input bits, 0 to 2, are registered, and all are marked NOTUSED for the GX. The
        ' locators give the same bits ACTIVELOW, ACTIVEHIGH and EXCEPTION.
        radio.GPSfeatures.AddInputBit(0, BITFUNCTION.NOTUSED)
        radio.GPSfeatures.AddInputBit(1, BITFUNCTION.NOTUSED)
        radio.GPSfeatures.AddInputBit(2, BITFUNCTION.NOTUSED)
        ' The NMEA mask setting starts at 0 and takes one entry per sentence. The first argument
        ' of each Add is not a running index: 7 is added before 3, and 2, 9 and 10 never appear.
        ' GLL is the only sentence added with True.
        radio.GPSfeatures.NMEAmask = New BinMaskedSetting("NMEAMASK", 0, False, "B20")

        radio.GPSfeatures.NMEAmask.Add(0, False, "GGA")
        radio.GPSfeatures.NMEAmask.Add(1, True, "GLL")
        radio.GPSfeatures.NMEAmask.Add(7, False, "PRAVE")
        radio.GPSfeatures.NMEAmask.Add(3, False, "VTG")
        radio.GPSfeatures.NMEAmask.Add(4, False, "GSV")
        radio.GPSfeatures.NMEAmask.Add(5, False, "ZDA")
        radio.GPSfeatures.NMEAmask.Add(6, False, "HPR")
        radio.GPSfeatures.NMEAmask.Add(8, False, "RMC")
        radio.GPSfeatures.NMEAmask.Add(11, False, "PTNL")

        ' All five GX channels start at 150.1 in both frequency arguments, with bandwidth UNKNOWN.
        ' Only the channel number passed last differs from one channel to the next.
        Dim m As Double = 150.1
        Dim h As Double = 150.1
        Dim bw As Frequency.BANDWIDTHTYPES = Frequency.BANDWIDTHTYPES.UNKNOWN

        Dim fr As Frequency
        fr = New Frequency(m, h, bw, 1)
        radio.Channels.Add(fr)

        m = 150.1
        h = 150.1
        bw = Frequency.BANDWIDTHTYPES.UNKNOWN
        fr = New Frequency(m, h, bw, 2)
        radio.Channels.Add(fr)

        m = 150.1
        h = 150.1
        bw = Frequency.BANDWIDTHTYPES.UNKNOWN
        fr = New Frequency(m, h, bw, 3)
        radio.Channels.Add(fr)

        m = 150.1
        h = 150.1
        bw = Frequency.BANDWIDTHTYPES.UNKNOWN
        fr = New Frequency(m, h, bw, 4)
        radio.Channels.Add(fr)

        m = 150.1
        h = 150.1
        bw = Frequency.BANDWIDTHTYPES.UNKNOWN
        fr = New Frequency(m, h, bw, 5)
        radio.Channels.Add(fr)

        ' The upper bound of 5 matches the five channels just added, one fewer than the modem and
        ' locator profiles.
        radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 5)


        ' This replaces the empty placeholder table from the top of the sub with the four "0000"
        ' rows also used by the other profiles.
        radio.Repeater = New RepeaterSetting("ATX", False)
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")
        radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
        radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)
    End Sub
    ''' <summary>
    ''' Fills radio with the RV-M8 data modem defaults. Apart from the model string and one
    ''' omission, the values match ModelRVM7: it does not assign FirmwareFile, so radio keeps
    ''' whatever firmware file value it held.
    ''' </summary>
    Friend Sub ModelM8(ByRef radio As TornetoModel)
        ' Every statement runs inside a Try whose Catch discards the exception. If radio is
        ' Nothing, or any constructor throws, the call returns normally, and radio holds only the
        ' fields assigned before the failure.
        Try
            radio.ModelNumber = New FeatureSetting("MODEL", "RV-M8", False)
            radio.SerialNumber = New FeatureSetting("ATSL", "", False)
            radio.Description = "Data Radio Modem"

            radio.Comments = ""
            radio.OTAbaud = New FeatureSetting()
            radio.Channels = New List(Of Frequency)
            radio.ComPorts = New List(Of SerialComPort)
            radio.Features = New List(Of Feature)
            ' With the Try around everything, the empty placeholders matter: if setup stops before
            ' the populated LEDmodes and OTAbaud are built, these fields hold empty objects
            ' instead of being left untouched.
            radio.LEDmodes = New FeatureSetting()

            radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
            radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)
            radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
            radio.BootLoader = BOOTLOADERS.BOOT_2012
            radio.MinBootRev = "D40"
            ' As in ModelRVM7, the channel bound of 6 matches the six Frequency entries added
            ' further down.
            radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)
            radio.CommandIFBW = "ATBW"
            radio.IFprogrammable = False
            radio.CommandFreqList = "ATF"
            radio.BusyChanLock = New Feature("ATBC", 0, False, "Busy Channel Lockout")
            radio.RemoteAccess = New Feature("ATRV", 0, True, "Remote Access")
            radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
            radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
            radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
            radio.ListenID = New HexSetting("ATLA", "0001", False, _
                                            "Listen also to this ID", "C22")
            ' The command mode timeout again has no range here, as in ModelRVM7.
            radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout")
            Dim port As New SerialComPort
            port.Descr = "Front panel serial port"
            port.StopBits = New IntegerFeature("ATNS", 1, False, "Num of Stop Bits", 1, 2)
            port.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 5, 8)
            port.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
            port.HardwareFlowControl = New Feature("ATCH", 0, False, "Hardware Flow Control")
            port.Echo = New Feature("ATE", 0, False, "Char Echo")
            ' The M8 port carries the same expert CTS threshold of 3800 as the RV-M7 port, with
            ' its trailing code string and no bounds.
            port.CTSthreshold = New IntegerFeature("ATJF", 3800, True, "CTS Treshold", "B25")
            port.IOmode = New FeatureSetting
            port.IOmode.Command = "ATIO"
            port.IOmode.Expert = False
            port.IOmode.Add("0", "RS232")
            port.IOmode.Add("1", "RS422")
            port.IOmode.Add("2", "RS485 simplex")
            port.IOmode.Add("3", "RS485 duplex")
            port.Parity = New FeatureSetting
            port.Parity.Command = "ATNB"
            port.Parity.Expert = False
            port.Parity.Add("0", "N")
            port.Parity.Add("1", "O")
            port.Parity.Add("2", "E")
            port.Parity.Add("3", "M")
            port.Parity.Add("4", "S")
            port.CDOperation = New FeatureSetting
            port.CDOperation.Command = "ATR1"
            port.CDOperation.Expert = True
            port.CDOperation.Add("0", "RF Carrier")
            port.CDOperation.Add("1", "Data Det.")
            port.CDOperation.Add("2", "Always On")
            port.BaudRate = New FeatureSetting
            port.BaudRate.Expert = False
            port.BaudRate.Command = "ATBD"
            port.BaudRate.Add("0", "1200")
            port.BaudRate.Add("1", "2400")
            port.BaudRate.Add("2", "4800")
            port.BaudRate.Add("3", "9600")
            port.BaudRate.Add("4", "19200")
            port.BaudRate.Add("5", "38400")
            port.BaudRate.Add("6", "57600")
            port.BaudRate.Add("7", "115200")
            radio.ComPorts.Add(port)
            Dim f As Feature
            ' These Features list entries are separate objects from BusyChanLock,
            ' port.HardwareFlowControl, RemoteAccess and CommandModeTimeout, which use the same
            ' commands.
            f = New Feature("ATBC", 0, False, "Busy Channel Lockout")
            radio.Features.Add(f)
            f = New Feature("ATCH", 0, False, "Hardware Flow Control")
            radio.Features.Add(f)
            f = New Feature("ATRV", 0, True, "Remote Access OTA")
            radio.Features.Add(f)
            f = New Feature("ATCT", 60000, False, "Command Mode Time Out")
            radio.Features.Add(f)

            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
            radio.MaxPacketSize = New IntegerFeature("ATTT", 400, True, " Max Packet Size (Bytes)", 1, 2000)
            radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0, "C2")
            radio.GroupNumber = New IntegerFeature("ATGP", 0, True, "Group Number", 0, 255, "B9")
            radio.LEDmodes = New FeatureSetting("ATL", "0", False)
            radio.LEDmodes.Expert = False
            radio.LEDmodes.Add("0", "LEDs enabled")
            radio.LEDmodes.Add("1", "LEDs disabled")
            radio.SleepModes = New FeatureSetting("ATSM", "0", True)
            radio.SleepModes.Add("0", "Normal")
            radio.SleepModes.Add("1", "DTR")
            radio.SleepModes.Add("2", "RX OFF")
            ' The over-the-air rate defaults to key 5, the 9600 2L label. The key order does not
            ' follow the rate order.
            radio.OTAbaud = New FeatureSetting("ATR2", "5", True)
            radio.OTAbaud.Add("0", "800 2L")
            radio.OTAbaud.Add("1", "1200 2L")
            radio.OTAbaud.Add("2", "2400 2L")
            radio.OTAbaud.Add("3", "4800 2L")
            radio.OTAbaud.Add("4", "8000 4L")
            radio.OTAbaud.Add("5", "9600 2L")
            radio.OTAbaud.Add("6", "19200 4L")
            radio.OTAbaud.Add("7", "5142 2L")
            radio.OTAbaud.Add("8", "9600 4L")
            radio.OTAbaud.Add("9", "2000 2L")
            radio.OTAbaud.Add("10", "14400 4L")

            Dim m As Double = 150.1
            Dim h As Double = 150.1
            Dim bw As Frequency.BANDWIDTHTYPES = Frequency.BANDWIDTHTYPES.UNKNOWN
            Dim fr As Frequency
            ' The channel values match ModelRVM7: channels 1 and 2 have equal frequency pairs,
            ' channels 3 to 5 have differing pairs, and only channel 6 is NARROW.
            fr = New Frequency(m, h, bw, 1)
            radio.Channels.Add(fr)
            h = 150.2
            m = 150.2
            bw = Frequency.BANDWIDTHTYPES.UNKNOWN
            fr = New Frequency(h, m, bw, 2)
            radio.Channels.Add(fr)
            h = 150.3
            m = 150.5
            bw = Frequency.BANDWIDTHTYPES.UNKNOWN
            fr = New Frequency(h, m, bw, 3)
            radio.Channels.Add(fr)
            h = 150.4
            m = 152.2
            bw = Frequency.BANDWIDTHTYPES.UNKNOWN
            fr = New Frequency(h, m, bw, 4)
            radio.Channels.Add(fr)
            h = 150.5
            m = 153.2
            bw = Frequency.BANDWIDTHTYPES.UNKNOWN
            fr = New Frequency(h, m, bw, 5)
            radio.Channels.Add(fr)
            h = 150.6
            m = 154.2
            bw = Frequency.BANDWIDTHTYPES.NARROW
            fr = New Frequency(h, m, bw, 6)
            radio.Channels.Add(fr)
            ' Four repeater rows indexed 0 to 3, all "0000", as in every profile in this module.
            radio.Repeater = New RepeaterSetting("ATX", False)
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000") '0
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000") '1
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000") '2
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000") '3
            radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")
            radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
            radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills radio with the Atlas SM personal locator defaults. On top of modem-style IDs and an
    ''' RS232-only port, it adds man-down time, TDMA settings with wide ranges, a programmable IF,
    ''' an alert-only LED mode, encryption with a third choice, a TDMA response sleep mode, GPS
    ''' reporting that defaults to key 15, active input bits and six channels. The Try discards any
    ''' exception, so a failure leaves radio partly filled without notice.
    ''' </summary>
    Friend Sub ModelSM(ByRef radio As TornetoModel)
        Try
            radio.Description = "Atlas SM Personal Locator"
            radio.SerialNumber = New FeatureSetting("ATSL", "", False)
            radio.ModelNumber = New FeatureSetting("MODEL", "RV-M7-SM", False)
            radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
            radio.Comments = ""
            radio.BootLoader = BOOTLOADERS.BOOT_2012
            radio.MinBootRev = "D40"
            ' An empty repeater placeholder, replaced by the four-row table at the end of the sub.
            radio.Repeater = New RepeaterSetting
            radio.Channels = New List(Of Frequency)
            radio.ComPorts = New List(Of SerialComPort)
            radio.Features = New List(Of Feature)
            radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
            radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)

            radio.OTAbaud = New FeatureSetting()
            ' The locator-only settings object is constructed with the value 15, and its man-down
            ' time defaults to 0 inside 0 to 9999.
            radio.PersonalLocFeatures = New PersonalLocator(15)
            radio.PersonalLocFeatures.ManDownTime = New IntegerFeature("MANDOWN", 0, False, "Mand Down Time", 0, 9999)


            ' Like the GX, the locator Features list has three entries. DATAMUTE is built here
            ' without the trailing code string used in the GX profile.
            Dim f As Feature
            f = New Feature("ATCH", 0, False, "Hardware Flow Control")
            radio.Features.Add(f)
            f = New Feature("ATRV", 0, False, "Remote Access OTA")
            radio.Features.Add(f)
            f = New Feature("DATAMUTE", 0, False, "Do not transmit serial data")
            radio.Features.Add(f)


            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)

            radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout", 100, 120000)

            ' The locator TDMA ranges are wider than the GX ones: slot time, quantity and epoch
            ' time go up to 9999, and slot number up to 32000. Epoch time is marked True here but
            ' False in the GX.
            radio.TDMAsettings = New TDMAparameters
            radio.TDMAsettings.SlotTime = New Feature("SLOTTIME", 100, True, "TDMA Slot Time", 10, 9999)
            radio.TDMAsettings.SlotQuantity = New Feature("SLOTQTY", 1, True, "TDMA Slot Qty", 1, 9999)
            radio.TDMAsettings.EpochTime = New Feature("TDMATIME", 10, True, "TDMA Epoch Time", 1, 9999)
            radio.TDMAsettings.SlotNumber = New Feature("SLOTNUM", 1, False, "TDMA Slot Number", 1, 32000, "B23")


            radio.CommandIFBW = "ATBW"
            ' The locator profiles are the only ones that mark the IF as programmable. The IF
            ' bandwidth command string is the same ATBW used everywhere.
            radio.IFprogrammable = True
            radio.CommandFreqList = "ATF"

            radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
            radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
            radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
            radio.ListenID = New HexSetting("ATLA", "0001", False, _
                                            "Listen also to this ID", "C22")
            radio.BusyChanLock = New Feature("ATBC", 0, False, "Busy Channel Lockout")
            radio.RemoteAccess = New Feature("ATRV", 0, True, "Remote Access")
            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
            radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0, "C2")
            ' The LED keys are 0, 1 and 4, so there are no keys 2 or 3. The value for alert-only
            ' is key 4, not the third position in the list.
            radio.LEDmodes = New FeatureSetting
            radio.LEDmodes.Command = "ATL"
            radio.LEDmodes.Expert = False
            radio.LEDmodes.Add("0", "LEDs enabled")
            radio.LEDmodes.Add("1", "LEDs disabled")
            radio.LEDmodes.Add("4", "ALert Only")
            ' Encryption here uses the command ATEN and offers three choices, keys 0 to 2. The
            ' same bounds of 3 and 16 as the GX are kept on the setting.
            radio.Crypto = New FeatureSetting("ATEN", 1, True)
            radio.Crypto.MinValue = 3
            radio.Crypto.MaxValue = 16
            radio.Crypto.Add("0", "OFF")
            radio.Crypto.Add("1", "AES")
            radio.Crypto.Add("2", "SCR")

            ' There are only two sleep choices, under keys 0 and 5. The TDMA response mode must be
            ' referred to by key 5, not by its position in the list.
            radio.SleepModes = New FeatureSetting("ATSM", "0", True)
            radio.SleepModes.Add("0", "Normal")
            radio.SleepModes.Add("5", "TDMA Response")

            ' The over-the-air rate choices are rebuilt over the placeholder from the top of the
            ' sub, marked expert, with no default key.
            radio.OTAbaud = New FeatureSetting()
            radio.OTAbaud.Expert = True
            radio.OTAbaud.Command = "ATR2"
            radio.OTAbaud.Add("0", "800 2L")
            radio.OTAbaud.Add("1", "1200 2L")
            radio.OTAbaud.Add("2", "2400 2L")
            radio.OTAbaud.Add("3", "4800 2L")
            radio.OTAbaud.Add("4", "8000 4L")
            radio.OTAbaud.Add("5", "9600 2L")
            radio.OTAbaud.Add("6", "19200 4L")
            radio.OTAbaud.Add("7", "5142 2L")
            radio.OTAbaud.Add("8", "9600 4L")
            radio.OTAbaud.Add("9", "2000 2L")
            radio.OTAbaud.Add("10", "14400 4L")

            Dim port As New SerialComPort
            ' This port has no CTS threshold object at all. Code that reads port.CTSthreshold must
            ' handle Nothing for this profile.
            port.CTSthreshold = Nothing
            port.Descr = "Front panel serial port"
            port.StopBits = New IntegerFeature("ATNS", 1, False, "Num of Stop Bits", 1, 2)
            port.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 5, 8)
            port.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
            port.HardwareFlowControl = New Feature("ATCH", 0, False, "Hardware Flow Control")
            port.Echo = New Feature("ATE", 0, False, "Char Echo")

            ' Only RS232, key 0, is offered, so any stored I/O mode other than 0 has no matching
            ' choice for this model.
            port.IOmode = New FeatureSetting()
            port.IOmode.Command = "ATIO"
            port.IOmode.Expert = False
            port.IOmode.Add("0", "RS232")

            port.Parity = New FeatureSetting()
            port.Parity.Command = "ATNB"
            port.Parity.Expert = False
            port.Parity.Add("0", "N")
            port.Parity.Add("1", "O")
            port.Parity.Add("2", "E")
            port.Parity.Add("3", "M")
            port.Parity.Add("4", "S")
            port.CDOperation = New FeatureSetting()
            port.CDOperation.Command = "ATR1"
            port.CDOperation.Expert = True
            port.CDOperation.Add("0", "RF Carrier")
            port.CDOperation.Add("1", "Data Det.")
            port.CDOperation.Add("2", "Always On")

            ' The default key 5 selects the label 38400 from the list below. The modem and GX
            ' ports give no default key.
            port.BaudRate = New FeatureSetting("ATBD", "5", False)
            port.BaudRate.Add("0", "1200")
            port.BaudRate.Add("1", "2400")
            port.BaudRate.Add("2", "4800")
            port.BaudRate.Add("3", "9600")
            port.BaudRate.Add("4", "19200")
            port.BaudRate.Add("5", "38400")
            port.BaudRate.Add("6", "57600")
            port.BaudRate.Add("7", "115200")
            radio.ComPorts.Add(port)
            radio.ComPorts.Add(port)

            ' The GPS mode defaults to key 15, which the list below includes. As with the other
            ' settings, the default is given before its choices are added.
            radio.GPSfeatures = New GPSparameters
            radio.GPSfeatures.GPSmodes = New FeatureSetting("GPS", "15", False)
            radio.GPSfeatures.GPSmodes.Expert = False
            radio.GPSfeatures.WPTprefix = New Feature("PREFIX", 0, False, "Waypoint Prefix")
            radio.GPSfeatures.NMEAout = New Feature("NMEAOUT", 1, False, "NMEA Message output enable")
            radio.GPSfeatures.NMEArate = New Feature("NMEARATE", 5, False, "NMEA Message output rate", 0, 99)
            ' The mask here is built with a different trailing code string than the GX's, but with
            ' the same nine sentences and GLL again the only one added as True.
            radio.GPSfeatures.NMEAmask = New BinMaskedSetting("NMEAMASK", 0, False, "C0")

            radio.GPSfeatures.NMEAmask.Add(0, False, "GGA")
            radio.GPSfeatures.NMEAmask.Add(1, True, "GLL")
            radio.GPSfeatures.NMEAmask.Add(7, False, "PRAVE")
            radio.GPSfeatures.NMEAmask.Add(3, False, "VTG")
            radio.GPSfeatures.NMEAmask.Add(4, False, "GSV")
            radio.GPSfeatures.NMEAmask.Add(5, False, "ZDA")
            radio.GPSfeatures.NMEAmask.Add(6, False, "HPR")
            radio.GPSfeatures.NMEAmask.Add(8, False, "RMC")
            radio.GPSfeatures.NMEAmask.Add(11, False, "PTNL")

            ' The report intervals allow up to 9999, wider than the GX's 999.
            radio.GPSfeatures.TXrate = New Feature("TXRATE", 10, False, "Active Report Interval", 1, 9999)
            radio.GPSfeatures.IDLErate = New Feature("IDLERATE", 0, False, "Idle Report Interval", 1, 9999)
            radio.GPSfeatures.ProxTrigger = New Feature("PROX", 0, True, "Proximity Trigger Distance", 0, 999)
            radio.GPSfeatures.TrigDx = New Feature("TRIGDX", 0, True, "Movement Trigger Distance", 0, 9999)
            radio.GPSfeatures.TrigSpeed = New Feature("TRIGSPEED", 0, True, "Speed Trigger", 0, 999)

            ' Here the disabled GPS choice is key 0, unlike the GX list, where it is key 1. The
            ' remaining keys match.
            radio.GPSfeatures.GPSmodes.Add("0", "GPS Disabled.  MODEM only")
            radio.GPSfeatures.GPSmodes.Add("2", "RavTrack PC/Base")
            radio.GPSfeatures.GPSmodes.Add("3", "Radar")
            radio.GPSfeatures.GPSmodes.Add("4", "GPS Display")
            radio.GPSfeatures.GPSmodes.Add("5", "LX Receive Only")
            radio.GPSfeatures.GPSmodes.Add("11", "GPS and Data")
            radio.GPSfeatures.GPSmodes.Add("15", "Atlas SM")
            ' All three input bits are active in the locators: bit 0 as ACTIVELOW, bit 1 as
            ' ACTIVEHIGH and bit 2 as EXCEPTION.
            radio.GPSfeatures.AddInputBit(0, BITFUNCTION.ACTIVELOW)
            radio.GPSfeatures.AddInputBit(1, BITFUNCTION.ACTIVEHIGH)
            radio.GPSfeatures.AddInputBit(2, BITFUNCTION.EXCEPTION)
            ' The locator channels pass the same value twice, held in b and h. Channel 1 is 148.35
            ' with WIDE bandwidth, channel 2 is 150.1 with UNKNOWN, and channels 3 to 6 run 150.3
            ' to 150.6 as NARROW.
            Dim b As Double = 148.35
            Dim h As Double = 148.35
            Dim bw As Frequency.BANDWIDTHTYPES = Frequency.BANDWIDTHTYPES.WIDE
            Dim fr As Frequency
            fr = New Frequency(b, h, bw, 1)
            radio.Channels.Add(fr)
            b = 150.1
            h = 150.1
            bw = Frequency.BANDWIDTHTYPES.UNKNOWN
            fr = New Frequency(b, h, bw, 2)
            radio.Channels.Add(fr)
            b = 150.3
            h = 150.3
            bw = Frequency.BANDWIDTHTYPES.NARROW
            fr = New Frequency(b, h, bw, 3)
            radio.Channels.Add(fr)
            b = 150.4
            h = 150.4
            bw = Frequency.BANDWIDTHTYPES.NARROW
            fr = New Frequency(b, h, bw, 4)
            radio.Channels.Add(fr)
            b = 150.5
            h = 150.5
            bw = Frequency.BANDWIDTHTYPES.NARROW
            fr = New Frequency(b, h, bw, 5)
            radio.Channels.Add(fr)
            b = 150.6
            h = 150.6
            bw = Frequency.BANDWIDTHTYPES.NARROW
            fr = New Frequency(b, h, bw, 6)
            radio.Channels.Add(fr)
            ' The channel bound of 6 matches the six channels just added; it is set after the list
            ' is built, unlike in the modem subs.
            radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)
            ' This replaces the empty placeholder from the top of the sub with four "0000" rows.
            radio.Repeater = New RepeaterSetting("ATX", False)
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000") '0
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000") '1
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000") '2
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000") '3
            radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")
            radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
            radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fills radio with the Atlas PL personal locator defaults. Its values are those of ModelSM
    ''' except the description, model string, the NMEA mask holding only four sentences, and a port
    ''' whose CTS threshold is not assigned. Any exception is discarded by the Catch, leaving radio
    ''' partly filled.
    ''' </summary>
    Friend Sub ModelPL(ByRef radio As TornetoModel)
        Try
            radio.Description = "Atlas PL Personal Locator"
            radio.SerialNumber = New FeatureSetting("ATSL", "", False)
            radio.ModelNumber = New FeatureSetting("MODEL", "RV-M7-PL", False)
            radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
            radio.Comments = ""
            radio.BootLoader = BOOTLOADERS.BOOT_2012
            radio.MinBootRev = "D40"
            radio.Repeater = New RepeaterSetting
            radio.Channels = New List(Of Frequency)
            radio.ComPorts = New List(Of SerialComPort)
            radio.Features = New List(Of Feature)
            radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
            radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)

            radio.OTAbaud = New FeatureSetting()
            ' As in ModelSM, the locator settings object is built with 15, and man-down time
            ' defaults to 0 inside 0 to 9999.
            radio.PersonalLocFeatures = New PersonalLocator(15)
            radio.PersonalLocFeatures.ManDownTime = New IntegerFeature("MANDOWN", 0, False, "Mand Down Time", 0, 9999)


            Dim f As Feature
            f = New Feature("ATCH", 0, False, "Hardware Flow Control")
            radio.Features.Add(f)
            f = New Feature("ATRV", 0, False, "Remote Access OTA")
            radio.Features.Add(f)
            f = New Feature("DATAMUTE", 0, False, "Do not transmit serial data")
            radio.Features.Add(f)


            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)

            radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout", 100, 120000)

            ' The TDMA ranges are the same as ModelSM: up to 9999 for slot time, quantity and
            ' epoch time, and up to 32000 for slot number.
            radio.TDMAsettings = New TDMAparameters
            radio.TDMAsettings.SlotTime = New Feature("SLOTTIME", 100, True, "TDMA Slot Time", 10, 9999)
            radio.TDMAsettings.SlotQuantity = New Feature("SLOTQTY", 1, True, "TDMA Slot Qty", 1, 9999)
            radio.TDMAsettings.EpochTime = New Feature("TDMATIME", 10, True, "TDMA Epoch Time", 1, 9999)
            radio.TDMAsettings.SlotNumber = New Feature("SLOTNUM", 1, False, "TDMA Slot Number", 1, 32000, "B23")

            radio.CommandIFBW = "ATBW"
            ' The IF is marked programmable, as for every locator profile.
            radio.IFprogrammable = True
            radio.CommandFreqList = "ATF"

            radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
            radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
            radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
            radio.ListenID = New HexSetting("ATLA", "0001", False, _
                                            "Listen also to this ID", "C22")
            radio.BusyChanLock = New Feature("ATBC", 0, False, "Busy Channel Lockout")
            radio.RemoteAccess = New Feature("ATRV", 0, True, "Remote Access")
            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
            radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0, "C2")
            radio.LEDmodes = New FeatureSetting
            radio.LEDmodes.Command = "ATL"
            radio.LEDmodes.Expert = False
            radio.LEDmodes.Add("0", "LEDs enabled")
            radio.LEDmodes.Add("1", "LEDs disabled")
            ' The alert-only LED choice again sits under key 4, after keys 0 and 1.
            radio.LEDmodes.Add("4", "ALert Only")
            ' Encryption offers OFF, AES and SCR under keys 0 to 2, with the same 3 and 16 bounds.
            radio.Crypto = New FeatureSetting("ATEN", 1, True)
            radio.Crypto.MinValue = 3
            radio.Crypto.MaxValue = 16
            radio.Crypto.Add("0", "OFF")
            radio.Crypto.Add("1", "AES")
            radio.Crypto.Add("2", "SCR")

            radio.SleepModes = New FeatureSetting("ATSM", "0", True)
            radio.SleepModes.Add("0", "Normal")
            ' Sleep choices are keys 0 and 5 only, as in ModelSM.
            radio.SleepModes.Add("5", "TDMA Response")

            radio.OTAbaud = New FeatureSetting()
            radio.OTAbaud.Expert = True
            radio.OTAbaud.Command = "ATR2"
            radio.OTAbaud.Add("0", "800 2L")
            radio.OTAbaud.Add("1", "1200 2L")
            radio.OTAbaud.Add("2", "2400 2L")
            radio.OTAbaud.Add("3", "4800 2L")
            radio.OTAbaud.Add("4", "8000 4L")
            radio.OTAbaud.Add("5", "9600 2L")
            radio.OTAbaud.Add("6", "19200 4L")
            radio.OTAbaud.Add("7", "5142 2L")
            radio.OTAbaud.Add("8", "9600 4L")
            radio.OTAbaud.Add("9", "2000 2L")
            radio.OTAbaud.Add("10", "14400 4L")
            ' Unlike ModelSM, this sub never assigns port.CTSthreshold, so the port holds whatever
            ' value a new SerialComPort starts with.
            Dim port As New SerialComPort
            port.Descr = "Front panel serial port"
            port.StopBits = New IntegerFeature("ATNS", 1, False, "Num of Stop Bits", 1, 2)
            port.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 5, 8)
            port.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
            port.HardwareFlowControl = New Feature("ATCH", 0, False, "Hardware Flow Control")
            port.Echo = New Feature("ATE", 0, False, "Char Echo")

            port.IOmode = New FeatureSetting()
            port.IOmode.Command = "ATIO"
            port.IOmode.Expert = False
            ' The I/O mode list again offers only RS232 under key 0.
            port.IOmode.Add("0", "RS232")


            port.Parity = New FeatureSetting()
            port.Parity.Command = "ATNB"
            port.Parity.Expert = False
            port.Parity.Add("0", "N")
            port.Parity.Add("1", "O")
            port.Parity.Add("2", "E")
            port.Parity.Add("3", "M")
            port.Parity.Add("4", "S")
            port.CDOperation = New FeatureSetting()
            port.CDOperation.Command = "ATR1"
            port.CDOperation.Expert = True
            port.CDOperation.Add("0", "RF Carrier")
            port.CDOperation.Add("1", "Data Det.")
            port.CDOperation.Add("2", "Always On")

            ' The baud rate defaults to key 5, the 38400 label.
            port.BaudRate = New FeatureSetting("ATBD", "5", False)
            port.BaudRate.Add("0", "1200")
            port.BaudRate.Add("1", "2400")
            port.BaudRate.Add("2", "4800")
            port.BaudRate.Add("3", "9600")
            port.BaudRate.Add("4", "19200")
            port.BaudRate.Add("5", "38400")
            port.BaudRate.Add("6", "57600")
            port.BaudRate.Add("7", "115200")
            radio.ComPorts.Add(port)
            radio.ComPorts.Add(port)

            radio.GPSfeatures = New GPSparameters
            radio.GPSfeatures.GPSmodes = New FeatureSetting("GPS", "15", False)
            radio.GPSfeatures.GPSmodes.Expert = False
            radio.GPSfeatures.WPTprefix = New Feature("PREFIX", 0, False, "Waypoint Prefix")
            radio.GPSfeatures.NMEAout = New Feature("NMEAOUT", 1, False, _
                                                    "NMEA Message output enable")
            radio.GPSfeatures.NMEArate = New Feature("NMEARATE", 5, False, _
                                                     "NMEA Message output rate", 0, 99)
            ' The PL mask lists only GGA, GLL, PRAVE and RMC, at positions 0, 1, 7 and 8. GLL is
            ' the only one added as True, so the VTG, GSV, ZDA, HPR and PTNL entries of the SM and
            ' GX masks are absent here.
            radio.GPSfeatures.NMEAmask = New BinMaskedSetting("NMEAMASK", 0, False, "C0")
            radio.GPSfeatures.NMEAmask.Add(0, False, "GGA")
            radio.GPSfeatures.NMEAmask.Add(1, True, "GLL")
            radio.GPSfeatures.NMEAmask.Add(7, False, "PRAVE")
            radio.GPSfeatures.NMEAmask.Add(8, False, "RMC")


            ' The report interval ranges match ModelSM: active and idle up to 9999.
            radio.GPSfeatures.TXrate = New Feature("TXRATE", 10, False, _
                                                   "Active Report Interval", 1, 9999)
            radio.GPSfeatures.IDLErate = New Feature("IDLERATE", 0, False, _
                                                     "Idle Report Interval", 1, 9999)
            radio.GPSfeatures.ProxTrigger = New Feature("PROX", 0, True, _
                                                        "Proximity Trigger Distance", 0, 999)
            radio.GPSfeatures.TrigDx = New Feature("TRIGDX", 0, True, _
                                                   "Movement Trigger Distance", 0, 9999)
            radio.GPSfeatures.TrigSpeed = New Feature("TRIGSPEED", 0, True, _
                                                      "Speed Trigger", 0, 999)
            ' The GPS mode keys start at 0 for disabled, matching ModelSM, and the default of 15
            ' set above is among them.
            radio.GPSfeatures.GPSmodes.Add("0", "GPS Disabled.  MODEM only")
            radio.GPSfeatures.GPSmodes.Add("2", "RavTrack PC/Base")
            radio.GPSfeatures.GPSmodes.Add("3", "Radar")
            radio.GPSfeatures.GPSmodes.Add("4", "GPS Display")
            radio.GPSfeatures.GPSmodes.Add("5", "LX Receive Only")
            radio.GPSfeatures.GPSmodes.Add("11", "GPS and Data")
            radio.GPSfeatures.GPSmodes.Add("15", "Atlas SM")
            ' The three input bits get the same active functions as in ModelSM.
            radio.GPSfeatures.AddInputBit(0, BITFUNCTION.ACTIVELOW)
            radio.GPSfeatures.AddInputBit(1, BITFUNCTION.ACTIVEHIGH)
            radio.GPSfeatures.AddInputBit(2, BITFUNCTION.EXCEPTION)
            ' The six channels match ModelSM, from 148.35 WIDE through 150.6 NARROW, with equal
            ' values in both frequency arguments.
            Dim b As Double = 148.35
            Dim h As Double = 148.35
            Dim bw As Frequency.BANDWIDTHTYPES = Frequency.BANDWIDTHTYPES.WIDE
            Dim fr As Frequency
            fr = New Frequency(b, h, bw, 1)
            radio.Channels.Add(fr)
            b = 150.1
            h = 150.1
            bw = Frequency.BANDWIDTHTYPES.UNKNOWN
            fr = New Frequency(b, h, bw, 2)
            radio.Channels.Add(fr)
            b = 150.3
            h = 150.3
            bw = Frequency.BANDWIDTHTYPES.NARROW
            fr = New Frequency(b, h, bw, 3)
            radio.Channels.Add(fr)
            b = 150.4
            h = 150.4
            bw = Frequency.BANDWIDTHTYPES.NARROW
            fr = New Frequency(b, h, bw, 4)
            radio.Channels.Add(fr)
            b = 150.5
            h = 150.5
            bw = Frequency.BANDWIDTHTYPES.NARROW
            fr = New Frequency(b, h, bw, 5)
            radio.Channels.Add(fr)
            b = 150.6
            h = 150.6
            bw = Frequency.BANDWIDTHTYPES.NARROW
            fr = New Frequency(b, h, bw, 6)
            radio.Channels.Add(fr)
            ' The bound of 1 to 6 matches the six channels.
            radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)
            ' Four "0000" repeater rows replace the placeholder set at the top.
            radio.Repeater = New RepeaterSetting("ATX", False)
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000") '0
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000") '1
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000") '2
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000") '3
            radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")
            radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
            radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fills radio with the Atlas PT personal locator defaults. The values match ModelPL apart from
    ''' the description and model string, including the four-sentence NMEA mask and the unassigned
    ''' CTS threshold. The Catch discards any exception, so a failure leaves radio partly filled.
    ''' </summary>
    Friend Sub ModelPT(ByRef radio As TornetoModel)
        Try
            radio.Description = "Atlas PT Personal Locator"
            radio.SerialNumber = New FeatureSetting("ATSL", "", False)
            radio.ModelNumber = New FeatureSetting("MODEL", "RV-M7-PT", False)
            radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
            radio.Comments = ""
            radio.BootLoader = BOOTLOADERS.BOOT_2012
            radio.MinBootRev = "D40"
            radio.Repeater = New RepeaterSetting
            radio.Channels = New List(Of Frequency)
            radio.ComPorts = New List(Of SerialComPort)
            radio.Features = New List(Of Feature)
            radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
            radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)

            radio.OTAbaud = New FeatureSetting()
            ' The same locator settings object as ModelSM and ModelPL, built with 15, with
            ' man-down time defaulting to 0 inside 0 to 9999.
            radio.PersonalLocFeatures = New PersonalLocator(15)
            radio.PersonalLocFeatures.ManDownTime = New IntegerFeature("MANDOWN", 0, False, "Mand Down Time", 0, 9999)


            Dim f As Feature
            f = New Feature("ATCH", 0, False, "Hardware Flow Control")
            radio.Features.Add(f)
            f = New Feature("ATRV", 0, False, "Remote Access OTA")
            radio.Features.Add(f)
            f = New Feature("DATAMUTE", 0, False, "Do not transmit serial data")
            radio.Features.Add(f)


            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)

            radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout", 100, 120000)

            ' The TDMA values are the wide locator ranges, with slot number going up to 32000.
            radio.TDMAsettings = New TDMAparameters
            radio.TDMAsettings.SlotTime = New Feature("SLOTTIME", 100, True, _
                                                      "TDMA Slot Time", 10, 9999)
            radio.TDMAsettings.SlotQuantity = New Feature("SLOTQTY", 1, True, _
                                                          "TDMA Slot Qty", 1, 9999)
            radio.TDMAsettings.EpochTime = New Feature("TDMATIME", 10, True, _
                                                       "TDMA Epoch Time", 1, 9999)
            radio.TDMAsettings.SlotNumber = New Feature("SLOTNUM", 1, _
                                                        False, "TDMA Slot Number", 1, 32000, "B23")


            radio.CommandIFBW = "ATBW"
            ' The IF is marked programmable here as well.
            radio.IFprogrammable = True
            radio.CommandFreqList = "ATF"

            radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
            radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
            radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
            radio.ListenID = New HexSetting("ATLA", "0001", False, _
                                            "Listen also to this ID", "C22")
            radio.BusyChanLock = New Feature("ATBC", 0, False, "Busy Channel Lockout")
            radio.RemoteAccess = New Feature("ATRV", 0, True, "Remote Access")
            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, _
                                                      "RF Power Output", 0, 110)
            radio.CDthreshold = New IntegerFeature("ATCD", -110, False, _
                                                   "RF Carrier Detect", -127, 0, "C2")
            radio.LEDmodes = New FeatureSetting
            radio.LEDmodes.Command = "ATL"
            radio.LEDmodes.Expert = False
            radio.LEDmodes.Add("0", "LEDs enabled")
            radio.LEDmodes.Add("1", "LEDs disabled")
            radio.LEDmodes.Add("4", "ALert Only")
            ' The three encryption choices and the 3 to 16 bounds match the other locators.
            radio.Crypto = New FeatureSetting("ATEN", 1, True)
            radio.Crypto.MinValue = 3
            radio.Crypto.MaxValue = 16
            radio.Crypto.Add("0", "OFF")
            radio.Crypto.Add("1", "AES")
            radio.Crypto.Add("2", "SCR")


            ' Only the Normal and TDMA Response sleep modes, under keys 0 and 5.
            radio.SleepModes = New FeatureSetting("ATSM", "0", True)
            radio.SleepModes.Add("0", "Normal")
            radio.SleepModes.Add("5", "TDMA Response")

            radio.OTAbaud = New FeatureSetting()
            radio.OTAbaud.Expert = True
            radio.OTAbaud.Command = "ATR2"
            radio.OTAbaud.Add("0", "800 2L")
            radio.OTAbaud.Add("1", "1200 2L")
            radio.OTAbaud.Add("2", "2400 2L")
            radio.OTAbaud.Add("3", "4800 2L")
            radio.OTAbaud.Add("4", "8000 4L")
            radio.OTAbaud.Add("5", "9600 2L")
            radio.OTAbaud.Add("6", "19200 4L")
            radio.OTAbaud.Add("7", "5142 2L")
            radio.OTAbaud.Add("8", "9600 4L")
            radio.OTAbaud.Add("9", "2000 2L")
            radio.OTAbaud.Add("10", "14400 4L")
            Dim port As New SerialComPort
            port.Descr = "Front panel serial port"
            port.StopBits = New IntegerFeature("ATNS", 1, False, "Num of Stop Bits", 1, 2)
            port.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 5, 8)
            port.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
            port.HardwareFlowControl = New Feature("ATCH", 0, False, "Hardware Flow Control")
            port.Echo = New Feature("ATE", 0, False, "Char Echo")

            port.IOmode = New FeatureSetting()
            port.IOmode.Command = "ATIO"
            port.IOmode.Expert = False
            ' RS232 is the only I/O mode for this port.
            port.IOmode.Add("0", "RS232")


            port.Parity = New FeatureSetting()
            port.Parity.Command = "ATNB"
            port.Parity.Expert = False
            port.Parity.Add("0", "N")
            port.Parity.Add("1", "O")
            port.Parity.Add("2", "E")
            port.Parity.Add("3", "M")
            port.Parity.Add("4", "S")
            port.CDOperation = New FeatureSetting()
            port.CDOperation.Command = "ATR1"
            port.CDOperation.Expert = True
            port.CDOperation.Add("0", "RF Carrier")
            port.CDOperation.Add("1", "Data Det.")
            port.CDOperation.Add("2", "Always On")

            ' The default baud key of 5 selects 38400.
            port.BaudRate = New FeatureSetting("ATBD", "5", False)
            port.BaudRate.Add("0", "1200")
            port.BaudRate.Add("1", "2400")
            port.BaudRate.Add("2", "4800")
            port.BaudRate.Add("3", "9600")
            port.BaudRate.Add("4", "19200")
            port.BaudRate.Add("5", "38400")
            port.BaudRate.Add("6", "57600")
            port.BaudRate.Add("7", "115200")
            radio.ComPorts.Add(port)
            radio.ComPorts.Add(port)

            radio.GPSfeatures = New GPSparameters
            radio.GPSfeatures.GPSmodes = New FeatureSetting("GPS", "15", False)
            radio.GPSfeatures.GPSmodes.Expert = False
            radio.GPSfeatures.WPTprefix = New Feature("PREFIX", 0, False, "Waypoint Prefix")
            radio.GPSfeatures.NMEAout = New Feature("NMEAOUT", 1, False, _
                                                    "NMEA Message output enable")
            radio.GPSfeatures.NMEArate = New Feature("NMEARATE", 5, False, _
                                                     "NMEA Message output rate", 0, 99)
            ' The same four-sentence mask as ModelPL, with GLL the only default-true entry.
            radio.GPSfeatures.NMEAmask = New BinMaskedSetting("NMEAMASK", 0, False, "C0")
            radio.GPSfeatures.NMEAmask.Add(0, False, "GGA")
            radio.GPSfeatures.NMEAmask.Add(1, True, "GLL")
            radio.GPSfeatures.NMEAmask.Add(7, False, "PRAVE")
            radio.GPSfeatures.NMEAmask.Add(8, False, "RMC")
            radio.GPSfeatures.TXrate = New Feature("TXRATE", 10, False, _
                                                   "Active Report Interval", 1, 9999)
            radio.GPSfeatures.IDLErate = New Feature("IDLERATE", 0, False, _
                                                     "Idle Report Interval", 1, 9999)
            radio.GPSfeatures.ProxTrigger = New Feature("PROX", 0, True, _
                                                        "Proximity Trigger Distance", 0, 999)
            radio.GPSfeatures.TrigDx = New Feature("TRIGDX", 0, True, _
                                                   "Movement Trigger Distance", 0, 9999)
            radio.GPSfeatures.TrigSpeed = New Feature("TRIGSPEED", 0, True, _
                                                      "Speed Trigger", 0, 999)
            ' The GPS mode list matches ModelSM, with key 0 for disabled and key 15 the default
            ' set above.
            radio.GPSfeatures.GPSmodes.Add("0", "GPS Disabled.  MODEM only")
            radio.GPSfeatures.GPSmodes.Add("2", "RavTrack PC/Base")
            radio.GPSfeatures.GPSmodes.Add("3", "Radar")
            radio.GPSfeatures.GPSmodes.Add("4", "GPS Display")
            radio.GPSfeatures.GPSmodes.Add("5", "LX Receive Only")
            radio.GPSfeatures.GPSmodes.Add("11", "GPS and Data")
            radio.GPSfeatures.GPSmodes.Add("15", "Atlas SM")
            radio.GPSfeatures.AddInputBit(0, BITFUNCTION.ACTIVELOW)
            radio.GPSfeatures.AddInputBit(1, BITFUNCTION.ACTIVEHIGH)
            radio.GPSfeatures.AddInputBit(2, BITFUNCTION.EXCEPTION)
            ' The same six locator channels: 148.35 WIDE, 150.1 UNKNOWN, then 150.3 to 150.6
            ' NARROW.
            Dim b As Double = 148.35
            Dim h As Double = 148.35
            Dim bw As Frequency.BANDWIDTHTYPES = Frequency.BANDWIDTHTYPES.WIDE
            Dim fr As Frequency
            fr = New Frequency(b, h, bw, 1)
            radio.Channels.Add(fr)
            b = 150.1
            h = 150.1
            bw = Frequency.BANDWIDTHTYPES.UNKNOWN
            fr = New Frequency(b, h, bw, 2)
            radio.Channels.Add(fr)
            b = 150.3
            h = 150.3
            bw = Frequency.BANDWIDTHTYPES.NARROW
            fr = New Frequency(b, h, bw, 3)
            radio.Channels.Add(fr)
            b = 150.4
            h = 150.4
            bw = Frequency.BANDWIDTHTYPES.NARROW
            fr = New Frequency(b, h, bw, 4)
            radio.Channels.Add(fr)
            b = 150.5
            h = 150.5
            bw = Frequency.BANDWIDTHTYPES.NARROW
            fr = New Frequency(b, h, bw, 5)
            radio.Channels.Add(fr)
            b = 150.6
            h = 150.6
            bw = Frequency.BANDWIDTHTYPES.NARROW
            fr = New Frequency(b, h, bw, 6)
            radio.Channels.Add(fr)
            ' The channel bound of 6 tracks the six channels added above.
            radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)
            radio.Repeater = New RepeaterSetting("ATX", False)
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000") '0
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000") '1
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000") '2
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000") '3
            radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")
            radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
            radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the first radio in Declarations.MyRadios whose ModelNumber value equals m, ignoring
    ''' case and surrounding spaces. The search is a linear scan in list order, so if two entries
    ''' share a model string, the earlier one wins. m is only read, never written, despite ByRef.
    ''' </summary>
    Function FindRadioModel(ByRef m As String) As TornetoModel
        For Each r As TornetoModel In Declarations.MyRadios
            ' Both sides are uppercased and trimmed before a whole-string comparison. " rv-m7 "
            ' matches RV-M7, but RV-M7 does not match RV-M7-GX. If m is Nothing, the call on it
            ' throws NullReferenceException.
            If (r.ModelNumber.Value.ToUpper.Trim = m.ToUpper.Trim) Then
                Return r
            End If
        Next
        ' When no entry matches, or MyRadios is empty, the result is Nothing, so callers must test
        ' for it before use.
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the zero-based position of the first entry in l whose rate equals b, counting with i
    ''' as it walks the list.
    ''' </summary>
    Private Function FindBaudIndex(ByRef l As List(Of BaudRateType), ByRef b As Integer) As Integer
        Dim i As Integer = 0
        For Each br As BaudRateType In l
            ' For a list with rates 1200, 2400 and 9600 and b of 9600, i reaches 2 on the third
            ' entry, so the function returns 2.
            If (br.rate = b) Then Return i
            i += 1
        Next
        ' A rate that is not in the list, or an empty list, gives -1, which callers must not use
        ' as an index.
        Return -1
    End Function

End Module
