''' <summary>
''' Keeps a repeater table as a list of RepeaterTableLine entries, each pairing a source ID and mask
''' with a destination ID and mask, alongside the command strings and an enabled flag. AddEntry
''' builds one line and appends it, so entries keep the order of the calls.
''' </summary>
Public Class RepeaterSetting
    Public TableEntries As List(Of RepeaterTableLine)
    Public Command As String = ""
    Public CommandReadAll As String = "ATX"    ' read out all the repeater text lines.
    Public Enabled As Boolean = False
    Public Sub New()
        Try
            TableEntries = New List(Of RepeaterTableLine)
        Catch ex As Exception
        End Try
    End Sub
    Public Sub New(ByRef cmd As String, ByRef en As Boolean)
        Try
            TableEntries = New List(Of RepeaterTableLine)
            Command = cmd
            Enabled = en
        Catch ex As Exception
        End Try
    End Sub
    Public Sub AddEntry(ByVal fromId As String, ByVal fromMask As String, ByVal toId As String, ByVal toMask As String)
        Try
            Dim rTL As New RepeaterTableLine(fromId, fromMask, toId, toMask)
            TableEntries.Add(rTL)
        Catch ex As Exception
        End Try
    End Sub
End Class 'Repeater

Public Class RepeaterTableLine
    Public FromID As String = "0"
    Public ToID As String = "0"
    Public FromMask As String = "0"
    Public ToMask As String = "0"
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Arguments come as from ID, from mask, to ID, to mask, the order AddEntry passes them, which
    ''' differs from the field declaration order.
    ''' </summary>
    Public Sub New(ByRef fid As String, ByRef fmask As String, ByRef tid As String, ByRef tmask As String)
        Try
            FromID = fid
            ToID = tid
            FromMask = fmask
            ToMask = tmask
        Catch ex As Exception
        End Try
    End Sub
End Class
