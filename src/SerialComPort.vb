''' <summary>
''' Groups one serial port's settings as feature objects, each with its own command and value;
''' HardwareFlowControl and CTSthreshold start as Nothing, while the others are created with the
''' port.
''' </summary>
Public Class SerialComPort
    Public Descr As String = ""
    Public BaudRate As New FeatureSetting
    Public IOmode As New FeatureSetting
    Public CDOperation As New FeatureSetting
    Public NumDataBits As New IntegerFeature
    Public Timeout As New IntegerFeature
    Public StopBits As New IntegerFeature
    Public Parity As New FeatureSetting
    Public HardwareFlowControl As Feature
    Public CTSthreshold As IntegerFeature
    Public Echo As New Feature
    Public Sub Copy(ByRef inf As SerialComPort)
    End Sub
End Class
