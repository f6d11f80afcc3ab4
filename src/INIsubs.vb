Option Explicit On

Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Xml.Serialization
Imports System.Reflection

Public Module INIsubs
    ''' <summary>
    ''' Any failure while restoring is ignored, so rd keeps whatever state it had, or was left in,
    ''' when the error occurred.
    ''' </summary>
    Public Sub LoadProductConfigXML(ByVal Fname As String, ByRef rd As TornetoModel)
        Dim xs As New XMLsaver

        Try
            xs.RestoreXMLobject(Fname, rd)
        Catch ex As Exception

        End Try

        xs = Nothing

    End Sub


    Public Sub SaveConfig(ByVal ConfigFile As String)

        Try
            ' File number 2 is shared with LoadConfig, which closes it first. Each line is written
            ' as "Key, value" so IniParse can read it back by its first word.
            FileOpen(2, ConfigFile, OpenMode.Output, OpenAccess.Default)
            PrintLine(2, "MANAGER Configuration file")
            PrintLine(2, "SavedOn, " & DateString & ", " & TimeString)
            PrintLine(2, "SerPortNum, " & ManagerIOport)
            PrintLine(2, "SerBaud, " & Manager.MyCommPipe.COMbaud.ToString)
            PrintLine(2, "MODEL, ", Trim(Manager.ModelNumBox.Text))
            PrintLine(2, "AutoDetectRadio, " & Str(BoolToInt(Manager.AutoDetect.Checked)))
            PrintLine(2, "FactoryFunctions, " & Str(BoolToInt(FactoryFunctions)))
            PrintLine(2, "CommMode, " & ManagerCommMode)
            PrintLine(2, "HostIP, " & HostIPaddress)
            PrintLine(2, "HostPort, " & HostPortNumber.ToString)
            PrintLine(2, "END")
            FileClose(2)
        Catch ex As Exception
            ' Closes number 2 even after a failed write, so the next FileOpen on that number does
            ' not fail, and tells the user the settings were not saved.
            FileClose(2)
            MsgBox("Manager.ini could not be written: " & ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Keys match the first word without regard to case. Lines with unknown keys, such as the
    ''' title, SavedOn and END lines, are ignored.
    ''' </summary>
    Public Sub IniParse(ByVal AL As String)
        Dim Kmd, CmmType As String

        Kmd = Trim(UCase(GetCSWord(AL, 1)))

        Select Case Kmd
            Case UCase("HostIP")
                HostIPaddress = GetCSWord(AL, 2)
                Manager.MyCommPipe.HostIP = HostIPaddress
            Case UCase("HostPort")
                HostPortNumber = GetCSInt(AL, 2)
                Manager.MyCommPipe.HostPort = HostPortNumber
            Case UCase("MyCompanyName")
                MyCompanyName = GetCSWord(AL, 2)
            Case UCase("RadioModel")
                Dim str As String = GetCSWord(AL, 2)
                CurrentRadio = GetRadioModel(str)
            Case UCase("SerPortNum")
                ManagerIOport = GetCSWord(AL, 2)
            Case UCase("SerBaud")
                Manager.MyCommPipe.COMbaud = GetCSInt(AL, 2)
                PositionCombo(Manager.COMBaudBox, GetCSInt(AL, 2))
            Case UCase("AutoDetectRadio")
                Manager.AutoDetect.Checked = IsOne(GetCSInt(AL, 2))
            Case UCase("CommMode")
                CmmType = GetCSWord(AL, 2)
                ' The value must equal an enum name exactly, case included; any other value leaves
                ' the current method unchanged.
                If CmmType = CommunicationPipe.CommunicationMethod.COMport.ToString Then Manager.MyCommPipe.SetCommMethod(CommunicationPipe.CommunicationMethod.COMport)
                If CmmType = CommunicationPipe.CommunicationMethod.TCPclient.ToString Then Manager.MyCommPipe.SetCommMethod(CommunicationPipe.CommunicationMethod.TCPclient)
            Case UCase("FactoryFunctions")
                FactoryFunctions = IsOne(GetCSInt(AL, 2))
                If FactoryFunctions = True Then
                    Manager.FactoryBox.Visible = True ' factory windows
                Else
                    Manager.FactoryBox.Visible = False ' non-factory
                End If

            Case UCase("MODEL")
                Try
                    PositionCombo(Manager.ModelNumBox, Trim(GetCSWord(AL, 2)))
                    ' Runs only after the combo has been positioned. If either step throws, the
                    ' user is told and parsing goes on with the next line.
                    Manager.InitConfigWindows(Manager.ModelNumBox.SelectedIndex)   ' reconfigures the setup for this model radio
                Catch ex As Exception
                    MsgBox("Unsupported model: " & Trim(GetCSWord(AL, 2)))
                End Try
        End Select

    End Sub

    ' loads the startup settings
    Public Sub LoadConfig(ByVal ConfigFile As String)
        Dim AL As String = ""
        Dim i, q As Integer

        ' Releases file number 2 in case an earlier open was left unclosed.
        FileClose(2)

        Try
            FileOpen(2, ConfigFile, OpenMode.Input)  ' open the .ini disk file
            i = 0
            ' Lines apply in file order, so a repeated key ends with its last value.
            Do Until EOF(2)    ' read all lines of the file
                AL = LineInput(2)
                IniParse(AL)    ' parse the .ini  config file
                i = i + 1
            Loop
            FileClose(2)
        Catch ex As Exception
            ' i counts the lines parsed before the failure, and AL is the last line read. Number 2
            ' is closed first, so that Yes can rewrite the file from the current settings; No
            ' ends the program.
            FileClose(2)
            q = MsgBox("Critical Error!  Manager.ini file is corrupt or missing. Line:" & Str(i) & " " & AL & vbCr & "Recreate it?", MsgBoxStyle.YesNo)
            If q = MsgBoxResult.Yes Then
                SaveConfig(ConfigFile)
            Else
                End
            End If
        End Try

    End Sub

    ' Given an input string with parameters delimited with either a space, comma or equal sign, we determine how many words are in there.
    Public Function CountCSWords(ByVal S As Object) As Integer ' count the number of words in a comma/space/equal delimited string
        Dim DL As String = ""
        Dim I As Integer
        Dim CNT As Integer

        ' Comma wins over equals, which wins over space. Every delimiter adds a word, so "a,,b"
        ' counts 3; an empty or non-string value counts 0.
        If InStr(S, "=") > 0 Then DL = "="
        If InStr(S, ",") > 0 Then DL = ","
        If DL = "" Then DL = " "

        If Not VarType(S) = Microsoft.VisualBasic.VariantType.String Or Len(S) = 0 Then Return 0

        I = 1
        CNT = 1
        I = InStr(S, DL)
        Do While I > 0
            CNT = CNT + 1
            I = InStr(I + 1, S, DL)
        Loop

        Return CNT
    End Function

    Public Function GetWordInString(ByVal s As String, ByVal Indx As Integer)
        Dim I, CNT As Integer
        Dim R, DL As String
        Dim Flg As Boolean

        I = 1
        R = ""
        CNT = 0
        Flg = False

        ' Any of comma, colon, space, semicolon or equals separates words, and runs of them
        ' collapse, so "A,, B=C" gives word 3 = "C". An out-of-range index returns "".
        Do While I <= Len(s)
            DL = Mid(s, I, 1)
            If InStr(",: ;=", DL) = 0 Then
                Flg = True    ' we have hit a character
                R = R & DL
            Else
                If Flg Then  ' is this the end of a word
                    Flg = False
                    CNT = CNT + 1  ' a space is terminating the word, we found a new one
                    If CNT = Indx Then ' is this our word
                        Return R
                    End If
                    R = ""
                End If
            End If
            I = I + 1  ' look at the next character
        Loop

        If Flg Then CNT = CNT + 1 ' we hit the end of the string

        If CNT = Indx And Flg Then
            Return R
        End If
        Return ""

    End Function

    Public Function GetCSWord(ByVal s As String, ByVal Indx As Integer) As Object   ' extract a word from a comma delimited string
        Dim I, X, CNT, B As Integer
        Dim DL As String = ""

        s = Trim(s)

        ' Priority here is colon, then comma, then equals, then space.
        If InStr(s, "=") > 0 Then DL = "="
        If InStr(s, ",") > 0 Then DL = ","
        If InStr(s, ":") > 0 Then DL = ":"
        If DL = "" Then DL = " "

        CNT = CountCSWords(s)

        ' Index is 1-based; e.g. "HostPort, 5000" with index 2 gives "5000".
        If Indx < 1 Or Indx > CNT Then Return ""

        I = 1
        X = 1
        For I = 2 To Indx
            X = InStr(X, s, DL) + 1
        Next

        B = InStr(X, s, DL) - 1 ' last char of the word
        ' With no delimiter after the last word, InStr returns 0, so B is set to take the rest of
        ' the string.
        If B <= 0 Or B < X Then B = Len(s)
        Return Trim(Mid(s, X, B - X + 1))

    End Function

    ' return a COMMA DELIMITED integer from the string -   The parameters are separated with commas
    Public Function GetCSInt(ByVal S As String, ByVal Indx As Integer) As Long  ' extract an integer from a comma delimited string
        Dim I, X, Cnt As Integer
        Dim Q As String

        On Error GoTo L0

        Cnt = CountCSWords(S)
        If Indx < 1 Or Indx > Cnt Then Return 0

        I = 1
        X = 1
        For I = 2 To Indx
            ' Always splits on commas, whatever delimiter CountCSWords chose for counting.
            X = InStr(X, S, ",") + 1
        Next
        I = InStr(X, S, ",") - 1  ' last char of the word
        If I <= 0 Or I < X Then I = Len(S)
        Q = Trim(Mid(S, X, I - X + 1))

        ' Val reads the leading digits, so "9600 baud" gives 9600 and plain text gives 0. Any
        ' runtime error also returns 0.
        If Len(Q) > 0 Then Return Val(Q)

        Return 0
L0:
        Return 0
    End Function

#Region "Save all radio data"
    Public Sub SaveRadioData(ByVal Fname As String, ByRef rd As TornetoModel)
        Dim xs As New XMLsaver

        Try
            ' Serialized by the runtime type of rd. A failure is shown to the user.
            xs.SaveToXML(Fname, rd, rd.GetType)
        Catch ex As Exception
            MsgBox("Radio data could not be saved: " & ex.Message)

        End Try
        xs = Nothing

    End Sub
#End Region


End Module
