''' <summary>
''' Holds the program-wide state and constants shared by the forms and the serial parser: the
''' NewComms reply flags and Lines buffer that ProcessNewData fills, the command queue, connection
''' wait values, product codes, and the enumerations for responses, connection states and operator
''' actions. Module members are visible everywhere without qualification, so any form reads and
''' writes them directly.
''' </summary>
Public Module Declarations

    ''' <summary>
    ''' Holds one radio setting as a command and parameter pair, with flags recording where its
    ''' value came from and how writing it went.
    ''' </summary>
    Structure FlashData
        Dim Command As String
        Dim Parameter As String
        Dim UserSet As Boolean 'stores the last set value commanded by the user
        Dim Factory As Boolean ' set to true if this is one of the factory default values sent
        Dim ReadIn As Boolean 'set to true if we get a response from the radio
        Dim Changed As Boolean
        Dim CannotWrite As Boolean 'set if an attempt to write this to the radio fails
    End Structure
    ''' <summary>
    ''' The fields have no As clause, so each is Object.
    ''' </summary>
    Structure IObits 'repersents output triggers from SC command
        Dim TrigBits
        Dim TrigPol
        Dim TrigEX
    End Structure
    ''' <summary>
    ''' ProcessNewData sets GotOK, GotError, GotEndRPR, GotTIMEOUT and GotBootloadPrompt. NothingYet
    ''' is 0, the value a fresh structure starts with. The parser reports a password prompt through
    ''' GotPASSprompt rather than through this enum.
    ''' </summary>
    Enum RadioResponses
        NothingYet
        GotOK
        GotError
        GotEndRPR
        GotTIMEOUT
        TimedOut
        GotJunk
        PasswordPrompt
        GotBootloadPrompt
    End Enum
    ''' <summary>
    ''' Tracks the replies to the current exchange. TotalLines indexes Lines, and GotEOL stays true
    ''' from a CR until the next printable byte. InputBytes gathers every stored char with no line
    ''' breaks, and TotalBytes counts every byte received, including dropped LFs.
    ''' </summary>
    Structure RadioCommands
        Dim Response As RadioResponses
        Dim GotEOL As Boolean
        Dim GotRPR As Boolean
        Dim GotPASSprompt As Boolean
        Dim CommandSent As String
        Dim ParameterSent As String
        Dim InputBytes As String
        Dim TotalLines As Integer
        Dim TotalBytes As Integer
        Dim AbortOnErr As Boolean
    End Structure
    ''' <summary>
    ''' This is a structure held in a module field, so the parser updates it in place; copying it to
    ''' a local gives a snapshot that will not see later bytes.
    ''' </summary>
    Public NewComms As RadioCommands
    Structure QueueItems
        ''' <summary>
        ''' Marks a slot in CommandQueue as holding a command.
        ''' </summary>
        Dim EntryInQueue As Boolean
        Dim CommandToSend As String 'text Command syntax
        Dim ParameterToSend As String 'text Parameter
        Dim Status As RadioResponses
    End Structure
    Enum BITFUNCTION
        NOTUSED
        ActiveHigh
        ActiveLow
        Exception
        UnknownOperation
    End Enum
    Enum ConnectionMachinestates
        NoRadioOffline
        StartConnection
        CheckForCTS
        OnlineNot_CM
        BeginSearchCommandMode
        BeginSearchCMSearchCommandModeNoK
        SearchCMSearchCommandModeNoOK
        BeginPWsub
        GetATOKreplyFromCom
        GotPASSofTIMEOUT
        SearchCMGotPASSofTIMEOUTatCM
        DoSearchCMCommandModeFound
        RadioCommandQueue1_2
        RadioCommandQueue1_PING
        RadioCommandQueue1_GotERR
        COM_ERROR
        RadioCommandQueue1_GetOK
        DoFW_Updates_AtCommandMode
        DisconnectAttempt
    End Enum
    Enum CurrentOperations
        None
        Reading
        Writing
        Writing_then_Resetting
        Connecting
        Disconnecting
    End Enum
    Enum BOOTLOADERS
        BOOT_NONE
        BOOT_2012
    End Enum
    Enum viewMODES
        BASIC
        EXPERT
    End Enum
    Enum OperatorActions
        Idle
        StoringSettings
        StoringSettingsandExiting
        ReadingAllSettings
        FindingRadio
        ExitandClose
        PortClosed
    End Enum
    Enum csSTATE
        IDLE
        SEND_PLUSPLUSPLUS
        WAIT4COMMAND_MODE
        WAIT4PASSWORDPROMPT
        GET_PASS_FROM_USER
        SENDPASSWORD_STATE
        OK_PASSWORD_STATE

        FAILED_ENTERING
        WAITING_TO_CONNECT
        OPEN_CONNECTION
        COMOPEN_BUT_OFFLINE
        READY4COMMAND
        WAIT4RESPONSE
        WAIT4PINGANSWER

        VALID_RESPONSE
        INVALID_RESPONSE
        NO_RESPONSE

        FIRMWARE_UPDATE
        GOING_TO_IDLE
    End Enum
    Public Const maxCHANNELS As Integer = 99
    Public Const maxPARAMETERS As Integer = 200
    ''' <summary>
    ''' Product codes run from 0 to 5. maxProducts equals the highest code, not the count of six
    ''' values.
    ''' </summary>
    Public Const productNONE As Integer = 0
    Public Const productM7 As Integer = 1
    Public Const productM7GX As Integer = 2
    Public Const productM5 As Integer = 3
    Public Const productM3 As Integer = 4
    Public Const productPL As Integer = 5
    Public Const maxProducts As Integer = 5
    Public Const maxSERIALRATES As Integer = 20
    Public Const maxOTARATES As Integer = 20
    Public Const maxTRIGBITS As Integer = 16
    Public Const FileExtension As String = "rdax"
    Public Const FileExtension_Old As String = "rdat"

    Public Const MaxComPortTries As Integer = 3
    ''' <summary>
    ''' ProcessNewData trims the terminal pane once it passes this size plus the current batch.
    ''' </summary>
    Public Const MAX_TERMINAL_CHARS As Integer = 10000 'The terminal windows can only contain this many chars
    Public Const maxCOMPORTS As Integer = 24
    Public Const maxCOMMANDLINES As Integer = 200
    Public Const PPP_WAIT As Double = 1.5
    Public const PPPTCP_WAIT as integer = 5
    Public Const PASS_WAIT As Double = 0.5
    Public Const MAX_PASS_WAIT As Integer = 30
    Public Const ENTERED_PASS_WAIT As Double = 1.5
    Public Const COMMAND_WAIT As Double = 1.5
    Public Const COMMAND_WAIT_PING As Integer = 5
    ''' <summary>
    ''' The queue and the line buffer share maxCOMMANDLINES, so both arrays below have slots 0
    ''' through 200.
    ''' </summary>
    Public Const maxQUEUE As Integer = maxCOMMANDLINES
    Public Const TX_TIME_MAX As Integer = 20
    ''' <summary>
    ''' LoadComPortBox appends these labels after the serial ports it finds.
    ''' </summary>
    Public Const TCPCLIENT_TXT As String = "TCP Client"
    Public Const TCPSERVER_TXT As String = "TCP Server"
    Public Const STOP_SERVER As String = "Stop Server"
    Public Const IMG_CH As String = "IMG_CH"
    Public Const IMG_TX As String = "IMG_TX"
    Public Const IMG_RX As String = "IMG_RX"
    Public Const IMG_WIDE As String = "IMG_WIDE"
    Public Const IMG_NARROW As String = "IMG_NARROW"
    Public Const IMG_BANDWIDTH = "IMG_BANDWIDTH"
    Public ChangesSaved As Boolean = True
    Public ManagerCommMode As String
    Public MyCompanyName As String = ""
    Public HostIPaddress As String = "10.10.10.10"
    Public HostPortNumber As Integer = 23
    ''' <summary>
    ''' The declared bound is the last index, so this holds 201 entries.
    ''' </summary>
    Public CommandQueue(maxQUEUE) As QueueItems 'every thing gets put in here before transmitting
    ''' <summary>
    ''' Receives the reply lines from ProcessNewData. The first line lands at index 1, and once the
    ''' index reaches 200, later text joins that last slot up to 200 chars.
    ''' </summary>
    Public Lines(maxCOMMANDLINES) As String
    Public PingTimeOut As Boolean = False
    Public CommandCount As Integer = 0
    Public CommandErrorCount As Integer = 0
    Public CommandModeTimeout As Integer = 60 'seconds, this is timeout waiting for commands to complete
    Public ThePassWord As String = "" 'use whatever the radio returns
    'ManagerCommMode can contain "", sTCPClient, sTCPserver, <com port name> 

    Public ManagerDataDir As String
    Public LastStoreDirectory As String
    ''' <summary>
    ''' This value is passed only as the list's initial capacity, so the list still grows past 20.
    ''' </summary>
    Public MAXRADIOMODELS As Integer = 20 'arbirary
    Public MyRadios As New List(Of TornetoModel)(MAXRADIOMODELS) 'the actual locations arent known until the INI file is read
    Public CommandModeTries As Integer
    Public BaudTries As Integer
    Public DataBitTries As Integer
    Public FactoryFunctions As Boolean
    Public RadioIsTransmitting As Boolean
    Public TXtimer As Single
    Public FactoryReadIn As Boolean
    Public ProgramOperation As viewMODES
    Public ComTimer As Single
    Public ComState As Integer
    Public GotOK As Boolean
    Public ConnectedInCommandMode As Boolean

    Public CurrentOperation As Integer
    Public Successful As Boolean
    Public ErrorLog As String
    Public LogFileName As String
    Public LogFilePath As String
    Public FirmwareVersion As String
    Public RadioSerialNum As String
    Public ManagerIOport As String
    Public ManagerConfigFile As String
    Public mytip As ToolTip
    Public CurrentChannelNodeClicked As Integer = -1
    Public CurrentChannelBranchClicked As Integer = -1
    Public TotalRepeaterEntries As Integer
    ''' <summary>
    ''' ProcessNewData passes every received byte to this form through AddText.
    ''' </summary>
    Public MyTerminal As TerminalForm
    Public LastRXfreq As Double
  
    Friend CurrentRadio As TornetoModel

 
   End Module
