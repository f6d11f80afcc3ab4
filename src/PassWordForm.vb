''' <summary>
''' Collects a password into ThePassWord and closes the form: OK or Enter stores the trimmed text,
''' and Escape clears it.
''' </summary>
Public Class PassWordForm

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ThePassWord = PasswordText.Text.Trim
        Me.Close()
    End Sub

    Private Sub PassWordForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            ThePassWord = PasswordText.Text.Trim
            Me.Close()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape stores an empty string rather than keeping any earlier value.
            ThePassWord = ""
            Me.Close()
        End If
 
    End Sub

    Private Sub PassWordForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
