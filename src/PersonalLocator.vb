''' <summary>
''' Holds the man-down time setting and a GPS mode number; Copy moves only the man-down value, and
''' only when both objects have that setting.
''' </summary>
Public Class PersonalLocator
    Public ManDownTime As IntegerFeature
    Friend GPSmode As Integer = -1
    Public Sub New()
    End Sub
    Public Sub New(ByRef g As Integer)
        GPSmode = g
    End Sub
    Public Sub Copy(ByRef pl As PersonalLocator)
        Try
            If Not ManDownTime Is Nothing And Not pl.ManDownTime Is Nothing Then
                ManDownTime.Value = pl.ManDownTime.Value
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
