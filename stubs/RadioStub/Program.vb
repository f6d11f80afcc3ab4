' The stand-in radio's console: a plain replacement for the data radio, which these machines lack.
' Usage: RadioStub.exe (--listen PORT | --dial PORT) [--model RV-M7] [--password PW] [--station TEXT]
'   --listen PORT  waits on 127.0.0.1:PORT for the program's "TCP Client"
'   --dial PORT    calls 127.0.0.1:PORT, the program's "TCP Server"
' Typed lines: "reset" resets the radio (as the person at the radio would), "quit" ends it.
Module Program
    Sub Main(args As String())
        Dim r As New Radio
        Dim port As Integer = 0, dial As Boolean = False
        For i = 0 To args.Length - 2
            Select Case args(i).ToLower
                Case "--listen" : port = CInt(args(i + 1))
                Case "--dial" : port = CInt(args(i + 1)) : dial = True
                Case "--model" : r.Model = args(i + 1)
                Case "--password" : r.Password = args(i + 1)
                Case "--station" : r.Station = args(i + 1)
            End Select
        Next
        If port = 0 Then
            Console.WriteLine("RadioStub.exe (--listen PORT | --dial PORT) [--model RV-M7] [--password PW] [--station TEXT]")
            Return
        End If
        AddHandler r.Shown, Sub(t) Console.WriteLine(t)
        If dial Then r.Dial(port) Else r.Listen(port)
        Console.WriteLine(r.Model & (If(dial, " calling", " listening on")) & " 127.0.0.1:" & port)
        Do
            Dim l = Console.ReadLine()
            If l Is Nothing OrElse l.Trim.ToLower = "quit" Then Exit Do
            If l.Trim.ToLower = "reset" Then r.Reset()
        Loop
        r.Close()
    End Sub
End Module
