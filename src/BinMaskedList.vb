''' <summary>
''' One entry of a bit-masked list, holding its bit, its description and whether it is enabled.
''' </summary>
Public Class BinMaskedList
    Public bit As Integer = 0  ' this stores the message bit 
    Public Desc As String = ""  ' list description
    Friend enabled As Boolean = False
    Public Sub New()
    End Sub
    Friend Sub New(ByVal txt As String, ByVal b As Integer, ByVal en As Boolean)
        bit = b
        Desc = txt
        enabled = en
    End Sub
End Class
