''' <summary>
''' Represents one radio setting reached through a command string, holding the current Value and a
''' Descr text for the chosen state. Add builds the list of allowed Setting choices, and ChangeValue
''' or the ComboBox handler picks one, so Value and Descr change together. IsTrue and IntValue read
''' the same Value string as a flag or a number, while Copy takes over only Value from another
''' instance.
''' </summary>
Public Class FeatureSetting
    Public Command As String = ""  ' the command (eg "ATG") used to access this feature
    Public Value As String = ""  ' the expected response (eg. "1")
    Friend Expert As Boolean = False  ' is this for expert mode only
    Friend Descr As String = ""   ' this is the state-> "Disabled"
    Friend MaxValue As Double = 0
    Friend MinValue As Double = 0
    Friend FeatureList As List(Of Setting)
    Friend MinVersion As String = ""
    Public Sub New()
        FeatureList = New List(Of Setting)
    End Sub
    Public Sub New(ByVal Cmd As String, ByVal DefVal As String, ByVal Exprt As Boolean)
        Try
            FeatureList = New List(Of Setting)
            Command = Cmd
            Value = DefVal
            Expert = Exprt
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only Value is taken over, so Descr and ListedText keep their old text until ChangeValue or a
    ''' ComboBox selection sets them.
    ''' </summary>
    Public Sub Copy(ByRef fs As FeatureSetting)
        Try
            If Not fs Is Nothing Then
                Value = fs.Value
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Matching ignores case and surrounding spaces, but the stored text is the entry's own: entry
    ''' "1"/"Enabled" with V = " 1 " gives Value "1", Descr "Enabled" and True. The first match
    ''' wins; with no match or an empty list nothing changes and the result is False.
    ''' </summary>
    Public Function ChangeValue(ByRef V As String) As Boolean
        Try
            For Each sim In FeatureList
                If sim.Value.ToUpper.Trim = V.ToUpper.Trim Then
                    Value = sim.Value
                    Descr = sim.Description
                    Return True
                End If
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Entries are appended without a duplicate check, so a later entry with an equal value is
    ''' never chosen by ChangeValue.
    ''' </summary>
    Public Sub Add(ByVal val As String, ByVal Descr As String)
        Try
            Dim im As New Setting
            im.Value = val
            im.Description = Descr
            FeatureList.Add(im)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only the first character decides: "Yes", "True", "1" and "On" give True, while "0", "No" and
    ''' an empty Value give False.
    ''' </summary>
    Public Function IsTrue() As Boolean
        Dim v As String
        If Value.Count = 0 Then Return False
        v = Value(0)
        Try
            If InStr("1TtYyOo", v) <> 0 Then
                Return True
            End If
            Return False
        Catch ex As Exception
        End Try
        Return False
    End Function
    Public ReadOnly Property ListedText() As String
        Get
            Return Descr  ' this is the text of the state.
        End Get
    End Property
    Friend Sub ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cm As ComboBox
        Dim s As Setting
        If TypeOf (sender) Is ComboBox Then
            cm = sender
            Try
                If TypeOf cm.SelectedItem Is Setting Then
                    s = cm.SelectedItem
                    Value = s.Value
                    Descr = s.Description
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
    Public Sub SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Setting, ind As Integer, retval As Integer = 0
        Dim cm As CheckedListBox
        Try
            ind = 0
            retval = 0
            If (TypeOf sender Is CheckedListBox) Then
                cm = sender
                If cm.SelectedIndex <> -1 Then
                    i = cm.SelectedItem
                    ind = cm.SelectedIndex
                    ' The check state is written into the selected Setting item itself as "1" or
                    ' "0", not into this object's Value.
                    If cm.GetItemCheckState(ind) = CheckState.Checked Then
                        i.Value = "1"
                    Else
                        i.Value = "0"
                    End If
                End If
                ind = 0
                For ind = 0 To cm.Items.Count - 1
                    i = cm.Items(ind)
                    retval = i.IntegerValue
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' XmlIgnore keeps this integer view out of XML serialization, so only the string Value is
    ''' stored; setting 12 writes "12".
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore>
    Friend Property IntValue() As Integer
        Get
            Return StringToInt(Value)
        End Get
        Set(ByVal newValue As Integer)
            Value = newValue.ToString
        End Set
    End Property
End Class
