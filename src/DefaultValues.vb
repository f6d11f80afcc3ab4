''' <summary>
''' Shows default parameter and value pairs in a grid and sends a row when its content is clicked.
''' Rows are built by calling InitDefaultGrid and then AddDefaultValueRow once per text line. When
''' the link is connected and the form is visible, a click queues the pair as a command; otherwise
''' the parameter text is written straight to the pipe. Sent rows turn light blue until the white
''' button resets them.
''' </summary>
Public Class DefaultValues

    Private Sub DefaultValues_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub
    Public Sub InitDefaultGrid()
        ValuesGrid.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Text of 3 chars or fewer after trimming is skipped, and one leading comma is dropped, so ",X
    ''' 1" becomes "X 1" before the first and second words are taken.
    ''' </summary>
    Public Sub AddDefaultValueRow(ByVal R As String)
        R = R.Trim
        If R.Length > 3 Then
            If Microsoft.VisualBasic.Left(R, 1) = "," Then
                R = Microsoft.VisualBasic.Right(R, R.Length - 1)
            End If
            Try
                ValuesGrid.Rows().Add()
                ' Count - 2 is the row just added while the grid keeps its empty new-row line
                ' last; an out-of-range index is swallowed by the Catch.
                With ValuesGrid.Rows.Item(ValuesGrid.Rows.Count - 2)
                    .Cells.Item("Parameter").Value = GetWordInString(R, 1)
                    .Cells.Item("Value").Value = GetWordInString(R, 2)
                    .Cells.Item("Send").Value = "Send"
                End With

            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub ValuesGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ValuesGrid.CellContentClick
        Dim row As Integer
        row = e.RowIndex
        ' RowIndex is -1 for a header click, which this skips.
        If row >= 0 AndAlso ValuesGrid.Rows.Count > row Then
            If Manager.MyCommPipe.Connected Then
                Manager.TerminalWindow.Text = ""
            End If
            SendGridValue(ValuesGrid.Rows.Item(row))
            ValuesGrid.Rows.Item(row).Cells(0).Style.BackColor = Color.LightSkyBlue
        End If
    End Sub
    Private Sub SendGridValue(ByVal dgr As DataGridViewRow)
        Dim param As String
        Dim sendValue As String
        If Manager.MyCommPipe.Connected And Me.Visible Then

            param = dgr.Cells("Parameter").Value
            sendValue = dgr.Cells("Value").Value
            If dgr.Cells("Value").Value Is Nothing Then
                sendValue = ""
            End If
            If dgr.Cells("Parameter").Value IsNot Nothing Then
                ' A trailing space is appended to the parameter, and a missing value is sent as
                ' empty.
                Subs.PutInCommandQueue(dgr.Cells("Parameter").Value.ToString & " ", sendValue)
            End If

        Else
            param = dgr.Cells("Parameter").Value
            Dim sendText As String
            Dim temp As Integer
            'Handle strings
            temp = InStr(param, "\r")
            ' Only the first \r and the first \n are turned into CR and LF, so AT\r\n becomes AT
            ' followed by CR LF, while a second \r would stay literal.
            If temp > 0 Then
                sendText = Microsoft.VisualBasic.Left(param, temp - 1) & Chr(13) & Mid(param, temp + 2)
            Else
                sendText = param
            End If
            temp = InStr(sendText, "\n")
            If temp > 0 Then
                sendText = Microsoft.VisualBasic.Left(sendText, temp - 1) & Chr(10) & Mid(sendText, temp + 2)
            End If

            Manager.MyCommPipe.Write(sendText)
            Manager.TerminalWindow.SelectionStart = Manager.TerminalWindow.Text.Length
        End If
    End Sub

    Private Sub ValuesGrid_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ValuesGrid.CellValueChanged

    End Sub

    Private Sub WhiteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WhiteButton.Click
        Dim i As Integer
        For i = 0 To ValuesGrid.Rows.Count - 1
            Try
                ' Each row has its own Try, so one failure does not stop the rest from being
                ' reset.
                ValuesGrid.Rows(i).Cells(0).Style.BackColor = Color.White
            Catch ex As Exception

            End Try
        Next


    End Sub
End Class
