''' <summary>
''' Each of the two classes holds a mode's display text, its command string and an integer value.
''' They are filled either by the three-argument constructor or field by field after the empty one.
''' </summary>
Friend Class GPSmodeType
    Public modevalue As Integer = 0
    Public text As String = ""
    Public command As String = ""
    Public parm As String = ""
    Public Sub New()
    End Sub

    Friend Sub New(ByVal ModeText As String, ByVal Val As String, ByVal cmd As String)
        text = ModeText
        command = cmd
        ' Val is a String that becomes an Integer on assignment, so "3" stores 3, and text such as
        ' "x" throws an InvalidCastException.
        modevalue = Val
    End Sub

End Class

Public Class IOmodeType
    Public modevalue As Integer = 0
    Public text As String = ""
    Public command As String = ""
    Public parm As String = ""
    Friend Sub New()
    End Sub

    Friend Sub New(ByVal ModeText As String, ByVal Val As String, ByVal cmd As String)
        text = ModeText
        command = cmd
        ' The same String-to-Integer conversion applies here, and parm keeps its empty default.
        modevalue = Val
    End Sub
End Class
