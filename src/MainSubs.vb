Option Explicit On

Imports System.IO.Ports
Imports System.Reflection


Module MainSubs
    Public Function TestSub() As Integer

    End Function


    ' input:   a string that is the radio model number(exact had better match)
    ' output:  the TornetoModel with that model number, or else the first one
    Public Function GetRadioModel(ByRef modl As String) As TornetoModel
        Try
            For Each Km As TornetoModel In MyRadios
                If Km.ModelNumber IsNot Nothing AndAlso Km.ModelNumber.Value.ToUpper.Trim = modl.ToUpper.Trim Then Return Km
            Next

            Return MyRadios(0)  ' return the first model radio

        Catch ex As Exception

            Return MyRadios(0) ' default is to return the first model
        End Try
    End Function

    ' input:   a string that is a part of the radio model number
    ' output:  a string that is the full model number
    ' for example input   RV-M7  -> output  "RV-M7-UHF"
    Public Function FindAmodel(ByRef m As String) As String
        Try

            Dim loc As Integer

            For Each Km As TornetoModel In MyRadios      ' try exact match (minus any trailing white spaces)
                If Km.ModelNumber IsNot Nothing Then
                    If Km.ModelNumber.Value.ToUpper.Trim = m.ToUpper.Trim Then Return Km.ModelNumber.Value
                End If
            Next

            ' Drops everything from the first space, so "RV-M7-UHF 12" matches "RV-M7-UHF". A
            ' leading space (loc 0) skips this pass.
            loc = m.IndexOf(" ")      ' trim off the StationNumber in case it is attached to the end of the model name
            If loc > 0 And loc < m.Count Then
                Dim mdl As String = m.Remove(loc).Trim
                For Each Kmd As TornetoModel In MyRadios      ' try exact match (minus StationNumber, and also leading or trailing white spaces)

                    If Kmd.ModelNumber IsNot Nothing Then
                        If Kmd.ModelNumber.Value.ToUpper.Trim = mdl.ToUpper.Trim Then Return Kmd.ModelNumber.Value
                    End If
                Next
            End If

            Return ""

        Catch ex As Exception
            Return ""
        End Try
    End Function
End Module
