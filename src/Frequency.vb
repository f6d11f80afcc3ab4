''' <summary>
''' Describes one channel: transmit and receive frequencies, a bandwidth class and a channel number,
''' plus shared TX and RX frequency command strings. The three-argument constructor sets the channel
''' number to -1, and the four-argument one takes it from the caller.
''' </summary>
Public Class Frequency
    Public TXfreq As Double
    Public RXfreq As Double
    Enum BANDWIDTHTYPES
        WIDE = 0
        NARROW = 1
        UNKNOWN = 2
    End Enum
    Public Bandwidth As BANDWIDTHTYPES
    Public ChannelNumber As Integer = 0
    Public Description As String = ""
    Friend Shared TXCommand As String = "ATFT"
    Public Shared RXCommand As String = "ATFR"
    Public Sub New()
    End Sub
    Public Sub Copy(ByRef inf As Frequency)
    End Sub
    Public Sub New(ByRef t As Double, ByRef r As Double, ByRef b As BANDWIDTHTYPES)
        Me.TXfreq = t
        Me.RXfreq = r
        Me.Bandwidth = b
        Me.ChannelNumber = -1
    End Sub
    Public Sub New(ByRef t As Double, ByRef r As Double, ByRef b As BANDWIDTHTYPES, ByRef ch As Integer)
        Me.TXfreq = t
        Me.RXfreq = r
        Me.Bandwidth = b
        Me.ChannelNumber = ch
    End Sub
End Class
