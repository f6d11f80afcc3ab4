''' <summary>
''' Plain holders for device settings. Each keeps a current value as text, an integer, a boolean or
''' a bit mask, along with a description for display, and sometimes a command code, limits and a
''' minimum version. Each Copy method moves only current values from another instance and leaves
''' descriptions, commands and limits as they are. BinMaskedSetting keeps a list of BinaryFeature
''' bits, rebuilds its integer Value from them and mirrors them into an attached CheckedListBox.
''' GPSparameters turns an ordered list of DigitalBit entries into three trigger masks. Properties
''' marked XmlIgnore are extra views over the same fields, and XmlSerializer skips Friend fields, so
''' only public fields are written to XML.
''' </summary>
Public Class Setting

    Public Value As String = ""
    Friend Description As String = ""

    Public Sub New()
        Value = ""
        Description = ""
    End Sub

    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String)
        Value = CStr(val)
        Description = Descr
    End Sub

    ''' <summary>
    ''' Only Value is taken and Description is kept. There is no Nothing check or Try here, so a
    ''' Nothing argument raises NullReferenceException.
    ''' </summary>
    Public Sub Copy(ByRef st As Setting)
        Value = st.Value
    End Sub

    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String, ByRef Min As Double, ByRef Max As Double)
        Value = CStr(val)
        Description = Descr
    End Sub

    ''' <summary>
    ''' Reading gives Description, but assigning stores into Value. A Nothing assignment is ignored,
    ''' so Value cannot become Nothing through this setter.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()>
    Public Property ListedText() As String
        Get
            Return Description
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                Me.Value = value
            End If
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()>
    Public Property DescriptionText() As String
        Get
            Return Description
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                Me.Description = value
            End If
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()>
    Public Property ListedBinaryVal() As Boolean
        Get
            Dim S As String
            ' Count on a String counts its characters. An empty Value returns False before
            ' Value(0), which would throw on an empty string.
            If Value.Count = 0 Then
                Return False
            End If
            ' Only the first character is tested. InStr returns its 1-based position in "1TtYyOo"
            ' or 0, and any nonzero result counts as True. So "Yes", "true" and "On" read True,
            ' while "No", "0" and "F" read False.
            S = Value(0)
            Try
                If InStr("1TtYyOo", S) Then
                    Return True
                End If
            Catch ex As Exception

            End Try
            Return False
        End Get
        Set(ByVal value As Boolean)
            ' These two strings are the canonical forms, and the getter above reads them back as
            ' True and False.
            If value Then
                Me.Value = "1"
            Else
                Me.Value = "0"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same first-character rule as ListedBinaryVal, as a method rather than a property.
    ''' </summary>
    Public Function BinaryValue() As Boolean
        Dim S As String
        If Value.Count = 0 Then
            Return False
        End If
        S = Value(0)
        Try
            If InStr("1TtYyOo", S) Then
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

    Public Function IntegerValue() As Integer
        Dim S As String
        Dim N As Integer = 0
        Try
            If Value Is Nothing Then Return 0
            S = Value
            If S.Length = 0 Then Return 0
            ' IsNumeric accepts more than Convert.ToInt32 does. For example, "1.5" passes here,
            ' then Convert.ToInt32 throws FormatException and the Catch returns 0. "3000000000"
            ' overflows Int32 and also returns 0.
            If Not IsNumeric(Value) Then Return 0
            N = Convert.ToInt32(S)
            Return N
        Catch ex As Exception
            Return 0
        End Try

    End Function

End Class

Public Class HexSetting
    Friend Command As String = ""
    Public Value As String = ""
    Friend MinVal As String
    Friend MaxVal As String
    Friend Description As String = ""
    Friend Expert As Boolean = False
    Friend Digits As Integer = 4
    Friend MinVersion As String = ""

    Public Sub New()
        Value = ""
        Description = ""
    End Sub

    Public Sub New(ByVal Cmd As String, ByVal val As String, ByVal exp As Boolean, ByVal Descr As String)
        Value = val
        Description = Descr
        Expert = exp
        Command = Cmd
    End Sub

    Public Sub New(ByVal Cmd As String, ByVal val As String, ByVal exp As Boolean, ByVal Descr As String, ByRef ver As String)
        Value = val
        Description = Descr
        Expert = exp
        Command = Cmd
        MinVersion = ver
    End Sub

    ''' <summary>
    ''' Exceptions are swallowed, so a Nothing argument leaves Value unchanged instead of failing.
    ''' </summary>
    Public Sub Copy(ByRef inf As HexSetting)
        Try
            Value = inf.Value
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The integer is turned into decimal text with CStr, so 255 becomes "255", not a hex string.
    ''' Min and Max are kept as text.
    ''' </summary>
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String, ByRef Min As String, ByRef Max As String)
        Value = CStr(val)
        Description = Descr
        Expert = exp
        MinVal = Min
        MaxVal = Max
        Command = Cmd
    End Sub

    <Xml.Serialization.XmlIgnore()>
    Public ReadOnly Property ListedText() As String
        Get
            Return Description
        End Get
    End Property

    ''' <summary>
    ''' Another view of Value. XmlIgnore keeps it out of XML, so Value is written only once.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()>
    Public Property ValueProperty() As String
        Get
            Return Value
        End Get
        Set(ByVal value As String)
            Me.Value = value
        End Set
    End Property
End Class

''' <summary>
''' Value is kept as text, and the IntegerProperty and Binary properties below read it in different
''' ways. MinValue and MaxValue stay 0 unless a constructor with limits is used.
''' </summary>
Public Class Feature
    Public Command As String = ""
    Public Value As String = ""
    Public Expert As Boolean = False
    Public Description As String = ""
    Public MaxValue As Double = 0
    Public MinValue As Double = 0
    Friend MinVersion As String = ""

    Public Sub New()
        Command = ""
        Value = ""
        Expert = False
        Description = ""
        MaxValue = 0
        MinValue = 0
    End Sub
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String, ByRef version As String)
        Command = Cmd
        Value = val.ToString
        Expert = exp
        Description = Descr
        MaxValue = 0
        MinValue = 0
        MinVersion = version
    End Sub
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String)
        Command = Cmd
        Value = val.ToString
        Expert = exp
        Description = Descr
        MaxValue = 0
        MinValue = 0
    End Sub

    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String, ByRef Min As Double, ByRef Max As Double)
        Command = Cmd
        Value = val.ToString
        Expert = exp
        Description = Descr
        MaxValue = Max
        MinValue = Min
    End Sub

    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String, ByRef Min As Double, ByRef Max As Double, ByRef version As String)
        Try
            Command = Cmd
            Value = val.ToString
            Expert = exp
            Description = Descr
            MaxValue = Max
            MinValue = Min
            MinVersion = version
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only Value is copied. A Nothing argument throws inside the Try and leaves Value as it was.
    ''' </summary>
    Public Sub Copy(ByRef ft As Feature)
        Try
            Value = ft.Value
        Catch ex As Exception

        End Try
    End Sub

    <Xml.Serialization.XmlIgnore()>
    Public ReadOnly Property ListedText() As String
        Get
            Return Description
        End Get
    End Property

    <Xml.Serialization.XmlIgnore()>
    Public Property ValueProperty() As String
        Get
            Return Value
        End Get
        Set(ByVal value As String)
            Me.Value = value
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()>
    Public Property IntegerProperty() As Integer
        Get
            Dim I As Integer
            Try
                ' Int rounds down before CInt. "7.9" gives 7 and "-2.5" gives -3. Non-numeric text
                ' gives 0, and a number beyond the Integer range makes CInt throw, which the Catch
                ' also turns into 0.
                If IsNumeric(Value) Then
                    I = CInt(Int(Value))
                Else
                    I = 0
                End If
            Catch ex As Exception
                I = 0
            End Try
            Return I
        End Get
        Set(ByVal value As Integer)
            Me.Value = value.ToString
        End Set
    End Property

    Friend Sub SetBinaryOneValue(ByRef B As Boolean)
        Try
            If B Then
                Value = "1"
            Else
                Value = "0"
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Uses the same first-character rule as Setting.BinaryValue but stores "1" or "0". An empty
    ''' string leaves Value untouched. A Nothing argument fails at Count, which runs before the Try.
    ''' </summary>
    Friend Sub SetBinaryOneValue(ByRef S As String)
        Dim SS As String
        If S.Count = 0 Then Exit Sub
        SS = S(0)
        Try
            If InStr("1TtYyOo", SS) Then
                Me.Value = "1"
            Else
                Me.Value = "0"
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' The Catch falls through with no Return, so an exception yields False. The setter writes "1"
    ''' or "0", which the getter reads back as True and False.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()>
    Public Property BinaryOneProperty() As Boolean
        Get
            Try
                ' Unlike BinaryValue, this searches for the whole Value inside "1TtYyOo". "1" or
                ' "T" matches, but a longer word such as "Yes" does not, and so reads as False. An
                ' empty Value, which InStr would find at 1, reads as False too.
                If Len(Value) > 0 AndAlso InStr("1TtYyOo", Value) Then
                    Return True
                End If
                Return False
            Catch ex As Exception
            End Try
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Me.Value = "1"
            Else
                Me.Value = "0"
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the exact inverse of BinaryOneProperty. "0" or an empty Value reads True and "1"
    ''' reads False. Setting True stores "0".
    ''' </summary>
    <Xml.Serialization.XmlIgnore()>
    Public Property BinaryZeroProperty() As Boolean
        Get
            Try
                If Len(Value) > 0 AndAlso InStr("1TtYyOo", Value) Then
                    Return False
                End If
                Return True
            Catch ex As Exception
            End Try
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Me.Value = "0"
            Else
                Me.Value = "1"
            End If
        End Set
    End Property


End Class

''' <summary>
''' Unlike Feature, the value and its limits are held as integers, so no text parsing is needed.
''' </summary>
Public Class IntegerFeature
    Friend Command As String = ""
    Public Value As Integer = 0
    Friend Expert As Boolean = False
    Friend Description As String = ""
    Friend MaxValue As Integer = 0
    Friend MinValue As Integer = 0
    Friend MinVersion As String = ""

    Public Sub New()
        Command = ""
        Value = 0
        Expert = False
        Description = ""
        MaxValue = 0
        MinValue = 0
    End Sub
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String)
        Command = Cmd
        Value = val
        Expert = exp
        Description = Descr
        MaxValue = 0
        MinValue = 0
    End Sub
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String, ByRef ver As String)
        Command = Cmd
        Value = val
        Expert = exp
        Description = Descr
        MaxValue = 0
        MinValue = 0
        MinVersion = ver
    End Sub

    ''' <summary>
    ''' This is the only Copy in the class group that checks for Nothing before using its argument.
    ''' </summary>
    Public Sub Copy(ByRef inf As IntegerFeature)
        Try
            If inf Is Nothing Then Exit Sub
            Value = inf.Value
        Catch ex As Exception

        End Try
    End Sub


    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String, ByRef Min As Integer, ByRef Max As Integer)
        Command = Cmd
        Value = val
        Expert = exp
        Description = Descr
        MaxValue = Max
        MinValue = Min
        MinVersion = ""
    End Sub

    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, ByVal Descr As String, ByRef Min As Integer, ByRef Max As Integer, ByRef ver As String)
        Try
            Command = Cmd
            Value = val
            Expert = exp
            Description = Descr
            MaxValue = Max
            MinValue = Min
            MinVersion = ver
        Catch ex As Exception

        End Try
    End Sub

    <Xml.Serialization.XmlIgnore()>
    Friend ReadOnly Property ListedText() As String
        Get
            Return Description
        End Get
    End Property

    <Xml.Serialization.XmlIgnore()>
    Public Property ValueProperty() As Integer
        Get
            Return Value
        End Get
        Set(ByVal value As Integer)
            Me.Value = value
        End Set
    End Property

End Class

''' <summary>
''' Value is an integer mask in which bit n is set when BitList holds a BinaryFeature with BitNum n
''' and Value True. The methods below keep Value, BitList and MyCheckListbox in step.
''' </summary>
Public Class BinMaskedSetting
    Public Command As String = "" ' 2 digit command to set the val
    Public Value As Integer
    Friend Expert As Boolean = False
    Public Descr As String = "" ' value shown in parent
    ''' <summary>
    ''' Each constructor creates an empty list, so BitList is not Nothing until a caller replaces
    ''' it.
    ''' </summary>
    Public BitList As List(Of BinaryFeature)
    ''' <summary>
    ''' UpdateCLB casts every item of this box to BinaryFeature. If any item is of another type, the
    ''' cast throws and the update stops at that item.
    ''' </summary>
    Friend MyCheckListbox As System.Windows.Forms.CheckedListBox
    Friend MinVersion As String = ""

    Public Sub New()
        BitList = New List(Of BinaryFeature)
    End Sub

    Public Sub New(ByVal Cmd As String, ByVal DefVal As Integer, ByVal Exprt As Boolean)
        Try
            BitList = New List(Of BinaryFeature)
            Command = Cmd
            Value = DefVal
            Expert = Exprt
            MinVersion = ""
        Catch ex As Exception

        End Try
    End Sub

    Public Sub New(ByVal Cmd As String, ByVal DefVal As Integer, ByVal Exprt As Boolean, ByRef ver As String)
        Try
            BitList = New List(Of BinaryFeature)
            Command = Cmd
            Value = DefVal
            Expert = Exprt
            MinVersion = ver
        Catch ex As Exception

        End Try
    End Sub


    Public Sub Copy(ByRef inf As BinMaskedSetting)
        Try
            Value = inf.Value
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' This returns True as soon as the matching bit is set, after Value is recomputed and the
    ''' checked list refreshed.
    ''' </summary>
    Function ChangeValue(ByRef bt As Integer, ByRef V As Boolean) As Boolean
        Try
            ' Only the first entry with a matching BitNum is changed. If none matches, Value stays
            ' as it was, the box is refreshed anyway and the function returns False.
            For Each b As BinaryFeature In BitList
                If b.BitNum = bt Then
                    b.Value = V
                    ComputeMask()
                    UpdateCLB()
                    Return True
                End If
            Next
            UpdateCLB()
        Catch ex As Exception

        End Try
        Return False
    End Function

    ''' <summary>
    ''' Entries are not checked for duplicates, and Value is not recomputed here. A new bit affects
    ''' Value only after ComputeMask runs through ChangeValue or SelectedValueChanged.
    ''' </summary>
    Sub Add(ByVal btnum As Integer, ByVal val As Boolean, ByVal Descr As String)
        Dim B As BinaryFeature
        Try
            B = New BinaryFeature
            B.BitNum = btnum
            B.Value = val
            B.Descr = Descr
            BitList.Add(B)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Box items are matched to BitList entries by Descr, not by BitNum, and every item is compared
    ''' with every entry. If two entries share a Descr, the last one in BitList sets the check
    ''' state.
    ''' </summary>
    Public Sub UpdateCLB()
        Dim a As BinaryFeature
        Dim BF As BinaryFeature
        Try
            If (MyCheckListbox IsNot Nothing) And (BitList IsNot Nothing) Then
                If (MyCheckListbox.Items.Count > 0) And BitList.Count > 0 Then
                    For i As Integer = 0 To MyCheckListbox.Items.Count - 1
                        For Each a In BitList
                            BF = CType(MyCheckListbox.Items(i), BinaryFeature)
                            If a.Descr = BF.Descr Then
                                If a.Value Then
                                    MyCheckListbox.SetItemCheckState(i, System.Windows.Forms.CheckState.Checked)
                                Else
                                    MyCheckListbox.SetItemCheckState(i, System.Windows.Forms.CheckState.Unchecked)
                                End If
                            End If
                        Next
                    Next
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub


    Public ReadOnly Property ListedText() As String
        Get
            Return Descr
        End Get
    End Property

    ''' <summary>
    ''' Event handler for the box. It copies the check state of the selected item into that item. An
    ''' Indeterminate state counts as False.
    ''' </summary>
    Public Sub SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim bl As BinaryFeature
        Try
            If TypeOf sender Is System.Windows.Forms.CheckedListBox Then
                Dim CLB As System.Windows.Forms.CheckedListBox = CType(sender, System.Windows.Forms.CheckedListBox)
                If CLB.SelectedIndex <> -1 Then
                    ' The new state reaches Value through ComputeMask only when the box items are
                    ' the same BinaryFeature objects that BitList holds.
                    bl = CLB.SelectedItem
                    Dim ini As Integer = CLB.SelectedIndex
                    If CLB.GetItemCheckState(ini) = CheckState.Checked Then
                        bl.Value = True
                    Else
                        bl.Value = False
                    End If
                End If
                ' This runs even when nothing is selected, so Value is rebuilt from BitList on
                ' every call.
                ComputeMask()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each set bit adds 2^BitNum. Bits 0 and 3 give 1 Or 8 = 9. A set BitNum of 31 gives
    ''' 2147483648, CInt overflows, and the Catch sets the whole mask to 0.
    ''' </summary>
    Private Sub ComputeMask()
        Dim C As Integer = 0
        If BitList Is Nothing Then Return
        C = 0
        Try
            For Each b As BinaryFeature In BitList
                If b.Value Then C = CInt(C Or CLng(2 ^ b.BitNum))
            Next
        Catch ex As Exception
            C = 0
        End Try
        Value = C
    End Sub

    ''' <summary>
    ''' Sets each entry with BitNum 0 through 15 from the matching bit of i. Entries with higher
    ''' BitNum keep their old Value. Value is then rebuilt from BitList, so bits of i with no entry
    ''' are dropped. For example, i = 5 with entries only for bits 0 and 1 sets bit 0 True, bit 1
    ''' False and Value to 1.
    ''' </summary>
    Public Sub ChangeValue(ByRef i As Integer)
        Dim c As Integer = 0
        If BitList Is Nothing Then Exit Sub
        Try
            c = 0
            Do
                For Each b As BinaryFeature In BitList
                    If b.BitNum = c Then b.Value = ((2 ^ c) And i) > 0
                Next
                c = c + 1
            Loop While c <= 15
            ComputeMask()
            UpdateCLB()
        Catch ex As Exception
        End Try
    End Sub

End Class

''' <summary>
''' One bit of a BinMaskedSetting. BitNum defaults to 0, and the four-argument constructor also sets
''' it to 0, so BinMaskedSetting.Add sets BitNum after construction.
''' </summary>
Public Class BinaryFeature
    Public Command As String = ""
    Public Value As Boolean = False
    Public BitNum As Integer = 0
    Public Expert As Boolean = False
    Public Descr As String = ""
    Friend MinVersion As String = ""

    Sub New()
    End Sub

    Public Sub Copy(ByRef inf As BinaryFeature)
        Try
            Value = inf.Value
        Catch ex As Exception

        End Try
    End Sub

    Sub New(ByVal Cmd As String, ByVal val As Boolean, ByVal exp As Boolean, ByVal Descr As String)
        Me.Command = Cmd
        Value = val
        Expert = exp
        Me.Descr = Descr
        BitNum = 0
    End Sub

    <Xml.Serialization.XmlIgnore()>
    Public Property ValueProp() As Boolean
        Get
            Return Value
        End Get
        Set(ByVal value As Boolean)
            Me.Value = value
        End Set
    End Property

    ''' <summary>The inverse of ValueProp, for a check box that shows the feature inverted.</summary>
    <Xml.Serialization.XmlIgnore()>
    Public Property InvertedProp() As Boolean
        Get
            Return Not Value
        End Get
        Set(ByVal value As Boolean)
            Me.Value = Not value
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()>
    Public Property CommandProp() As String
        Get
            If Value Then Return "1"
            Return "0"
        End Get
        Set(ByVal value As String)
            ' Only "0" and "1" change Value. Any other text, such as "2" or "", leaves it as it
            ' was.
            If value = "0" Then Me.Value = False
            If value = "1" Then Me.Value = True
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()>
    Public ReadOnly Property ListedText() As String
        Get
            Return Descr
        End Get
    End Property

End Class

''' <summary>
''' Tells how one trigger input is used. GPSparameters uses the position of this entry in TrigBits,
''' not bitnumber, when it builds the masks.
''' </summary>
Public Class DigitalBit
    Public value As BITFUNCTION
    Public bitnumber As Integer
    Public inverted As Boolean = False

    Public Sub New()
        inverted = False
        value = BITFUNCTION.NOTUSED
    End Sub
    Public Sub New(ByRef bnum As Integer, ByRef vl As BITFUNCTION, ByRef inv As Boolean)
        Try
            inverted = inv
            value = vl
            bitnumber = bnum
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies all three fields, unlike the value-only Copy methods of the other classes.
    ''' </summary>
    Public Sub Copy(ByRef db As DigitalBit)
        Try
            If db Is Nothing Then Exit Sub
            value = db.value
            bitnumber = db.bitnumber
            inverted = db.inverted
        Catch ex As Exception

        End Try
    End Sub

End Class

Public Class GPSparameters
    Public GPSmodes As FeatureSetting
    Public WPTprefix As Feature
    Public NMEAout As Feature
    Public NMEArate As Feature
    Public NMEAmask As BinMaskedSetting
    Public TXrate As Feature
    Public IDLErate As Feature
    Public ProxTrigger As Feature
    Public TrigDx As Feature
    Public TrigBits As New List(Of DigitalBit)
    Public TrigSpeed As Feature
    Friend TrigMask As Integer = 0
    Friend TrigPol As Integer = 0
    Friend TrigEx As Integer = 0

    ''' <summary>
    ''' Each member is copied only when this instance already holds it. Feature.Copy swallows a
    ''' Nothing source, so one missing member in inf does not stop the rest.
    ''' </summary>
    Sub Copy(ByRef inf As GPSparameters)
        Dim bit As DigitalBit
        Dim bt As DigitalBit
        Dim i As Integer = 0
        Try
            If inf Is Nothing Then Exit Sub
            If Not WPTprefix Is Nothing Then WPTprefix.Copy(inf.WPTprefix)
            If Not NMEAout Is Nothing Then NMEAout.Copy(inf.NMEAout)
            If Not GPSmodes Is Nothing Then GPSmodes.Copy(inf.GPSmodes)
            If Not NMEArate Is Nothing Then NMEArate.Copy(inf.NMEArate)
            If Not NMEAmask Is Nothing And Not inf.NMEAmask Is Nothing Then
                NMEAmask.Copy(inf.NMEAmask)
                For Each b As BinaryFeature In NMEAmask.BitList
                    ' Bits are paired by BitNum, not by list position. When inf has no such bit,
                    ' Find returns Nothing, and BinaryFeature.Copy swallows the error and leaves
                    ' the bit unchanged. NMEAmask.Value is copied as a number and not rebuilt from
                    ' these bits.
                    b.Copy(inf.NMEAmask.BitList.Find(Function(x) x.BitNum = b.BitNum))
                Next
            End If
            If Not TXrate Is Nothing Then TXrate.Copy(inf.TXrate)
            If Not IDLErate Is Nothing Then IDLErate.Copy(inf.IDLErate)
            If Not ProxTrigger Is Nothing Then ProxTrigger.Copy(inf.ProxTrigger)
            If Not TrigDx Is Nothing Then TrigDx.Copy(inf.TrigDx)
            If Not ProxTrigger Is Nothing Then ProxTrigger.Copy(inf.ProxTrigger)
            If Not TrigSpeed Is Nothing Then TrigSpeed.Copy(inf.TrigSpeed)
            ' The masks are copied before TrigBits. If inf.TrigBits is Nothing, the Count check
            ' below throws into the Catch after the masks are already in place.
            TrigMask = inf.TrigMask
            TrigPol = inf.TrigPol
            TrigEx = inf.TrigEx
            ' Entries are paired by position. Extra entries here keep their values, extra entries
            ' in inf are ignored, and the list length never changes.
            If (Not TrigBits Is Nothing) And (inf.TrigBits.Count > 0) Then
                For Each bit In TrigBits
                    bt = Nothing
                    If i < inf.TrigBits.Count Then bt = inf.TrigBits(i)
                    If bt IsNot Nothing Then
                        bit.Copy(bt)
                    End If
                    i = i + 1
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Position in TrigBits decides which mask bit this input controls in BuildTrigMasks. The new
    ''' entry's inverted stays False.
    ''' </summary>
    Public Sub AddInputBit(ByVal b As Integer, ByVal t As BITFUNCTION)
        Dim v As DigitalBit
        Try
            If TrigBits Is Nothing Then TrigBits = New List(Of DigitalBit)
            v = New DigitalBit
            v.value = t
            v.bitnumber = b
            TrigBits.Add(v)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' bt is a list position, not a bitnumber. A position past the end gives NOTUSED. A negative
    ''' position throws into the Catch, and the function then returns the enum's zero value.
    ''' </summary>
    Public Function GetTrigbit(ByVal bt As Integer) As BITFUNCTION
        Try
            If bt >= Me.TrigBits.Count Then
                GetTrigbit = BITFUNCTION.NOTUSED
                Exit Function
            End If
            GetTrigbit = TrigBits.Item(bt).value

        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Bit i of each mask comes from the ith list entry, and inverted is not consulted.
    ''' [ACTIVEHIGH, NOTUSED, ACTIVELOW, EXCEPTION] gives TrigMask 1+4+8=13, TrigPol 4 and TrigEx 8.
    ''' The masks are cleared before the Try, so a Nothing TrigBits leaves all three at 0.
    ''' </summary>
    Public Sub BuildTrigMasks()
        Dim i As Integer = 0
        TrigMask = 0
        TrigPol = 0
        TrigEx = 0
        Try
            For Each b As DigitalBit In TrigBits
                Select Case b.value
                    Case BITFUNCTION.NOTUSED
                        'nothing to do
                    Case BITFUNCTION.ACTIVEHIGH
                        ' Adding is the same as Or here, because each position adds its own power
                        ' of two only once. A used entry at position 31 overflows CInt, and the
                        ' Catch keeps only bits 0 to 30.
                        TrigMask = CInt(TrigMask + 2 ^ i)
                    Case BITFUNCTION.ACTIVELOW
                        TrigMask = CInt(TrigMask + 2 ^ i)
                        TrigPol = CInt(TrigPol + 2 ^ i)
                    Case BITFUNCTION.EXCEPTION : TrigMask = CInt(TrigMask + 2 ^ i) : TrigEx = CInt(TrigEx + 2 ^ i)
                End Select
                i = i + 1
            Next
        Catch ex As Exception

        End Try
    End Sub

End Class

Public Class TDMAparameters
    Public SlotTime As Feature
    Public EpochTime As Feature
    Public SlotQuantity As Feature
    Public SlotNumber As Feature
    ''' <summary>
    ''' A Nothing tdp throws on its first member access, and the Catch then leaves all four values
    ''' unchanged.
    ''' </summary>
    Public Sub Copy(ByRef tdp As TDMAparameters)
        Try
            If SlotTime IsNot Nothing Then SlotTime.Copy(tdp.SlotTime)
            If EpochTime IsNot Nothing Then EpochTime.Copy(tdp.EpochTime)
            If SlotQuantity IsNot Nothing Then SlotQuantity.Copy(tdp.SlotQuantity)
            If SlotNumber IsNot Nothing Then SlotNumber.Copy(tdp.SlotNumber)
        Catch ex As Exception

        End Try
    End Sub
End Class
