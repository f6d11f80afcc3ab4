''' <summary>
''' Holds one baud rate option: a numeric rate with its display text, command string and parameter,
''' set together either by the four-argument constructor or later through SetRate.
''' </summary>
Public Class BaudRateType
    Public rate As Integer = 0
    Public text As String = ""
    Public command As String = ""
    Public parm As String = ""
    Public Sub New()
    End Sub
    Public Sub Copy(ByRef inf As BaudRateType)
    End Sub
    Friend Sub SetRate(ByVal r As Integer, ByVal t As String, ByVal c As String, ByVal p As String)
        rate = r
        text = t
        command = c
        parm = p
    End Sub
    Friend Sub New(ByVal r As Integer, ByVal t As String, ByVal c As String, ByVal p As String)
        rate = r
        text = t
        command = c
        parm = p
    End Sub
End Class
