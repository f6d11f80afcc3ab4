' Displays incoming serial data as text or hex, sends typed keys out through a shared comm pipe,
' and keeps the text box from growing without limit. Received bytes go through the Byte overload
' of AddText, which handles CR, LF and backspace; the String overload appends whole strings. Both
' overloads add to CharCount, refresh the byte-count label and trim old text once MAX_TEXT_COUNT
' is passed. While Paused is set, both overloads drop input without counting it. Closing the form
' only hides it, so the text and the count survive.
Option Explicit On

Public Class TerminalForm
    Public Connected As Boolean = False
    Public Paused As Boolean = False
    Public MAX_TEXT_COUNT As Integer = 2500
    ''' <summary>
    ''' Set after a CR in the Byte overload so that a following LF is swallowed. The String overload
    ''' clears it.
    ''' </summary>
    Dim LastWasCR As Boolean = False
    Dim CharCount As Long = 0
    Private Sub TerminalForm_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
    End Sub

    Private Sub TerminalForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Cancelling the close and hiding keeps this instance, with its text and count, for
            ' later reuse.
            e.Cancel = True
            Me.Hide()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TerminalForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Sub AddText(ByRef t As String)
        Dim l, i As Integer
        i = 0
        If Paused = True Then Exit Sub
        Try
            l = TerminalText.Lines.Count

            TerminalText.Text = TerminalText.Text & t

            CharCount += t.Count
            LastWasCR = False
            UpdateByteCount()
            ' The trim removes 1000 more characters than the excess. For example, at 2600
            ' characters it removes 2600-2500+1000 = 1100, leaving 1500, so trimming does not run
            ' again on every call.
            If TerminalText.Text.Count > MAX_TEXT_COUNT Then
                i = TerminalText.Text.Count - MAX_TEXT_COUNT + 1000
                TerminalText.Text = TerminalText.Text.Remove(0, i)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Sub AddText(ByRef B As Byte)
        Dim L As Integer
        Dim ch As Integer = B
        L = 0
        Static CRseen As Boolean = True
        Try
            If Paused = True Then Return

            CharCount += 1
            If ch = 8 Then 'backspace
            End If
            L = TerminalText.GetFirstCharIndexOfCurrentLine()
            Dim A As String
            ' Hex mode skips all control-character handling, so byte 10 shows as "0A " because Hex
            ' gives "A", which is padded to two digits.
            If ShowHexBox.CheckState = CheckState.Checked Then
                A = Hex(B)
                If A.Length = 1 Then A = "0" & A
                A = A & " "
                TerminalText.AppendText(A)
                GoTo done
            End If
            Select Case ch
                Case &HA 'linefeed
                    ' An LF right after a CR is dropped, so a CRLF pair produces only what the CR
                    ' branch appended.
                    If (LastWasCR = True) Then
                        ch = ch
                    Else
                        A = Convert.ToChar(B)
                        TerminalText.AppendText(A)
                    End If
                    LastWasCR = False
                    GoTo done
                Case &H8 'back-space
                    LastWasCR = False
                    If TerminalText.Text.Count > 0 Then
                        ' Backspace deletes the last character of the whole text, not the
                        ' character at the caret.
                        TerminalText.Text = TerminalText.Text.Remove(TerminalText.Text.Count - 1, 1)
                    End If
                    GoTo done
                Case &HD 'CR
                    A = Convert.ToChar(B)
                    TerminalText.AppendText(A)
                    ' With this box checked, each CR is followed by an LF so that a lone CR still
                    ' breaks the line in the text box.
                    If RXcrlfCB.Checked = True Then
                        A = Chr(10)
                        TerminalText.AppendText(A)
                    End If
                    LastWasCR = True
                    GoTo done
                Case Else
                    A = Convert.ToChar(B)
                    TerminalText.AppendText(A)
                    LastWasCR = False
            End Select
done:
            UpdateByteCount()

            If TerminalText.Text.Count > MAX_TEXT_COUNT Then
                ' The margin here is 200, so 2550 characters lose 250 and leave 2300.
                ch = TerminalText.Text.Count - MAX_TEXT_COUNT + 200
                TerminalText.Text = TerminalText.Text.Remove(0, ch)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub UpdateByteCount()
        ByteCountText.Text = "Bytes In:" & CharCount.ToString
    End Sub
    Sub Clear()
        TerminalText.Clear()
    End Sub

    Sub ConnectedLook(ByVal conn As Boolean)
        Try
            If conn = False Then
                ' This also syncs the Pause caption with Paused, which Pause_Click does not update
                ' itself.
                TerminalText.BackColor = Color.Gainsboro
            Else
                TerminalText.BackColor = Color.Khaki
            End If

            If Paused Then
                Pause.Text = "Un-Pause"
            Else
                Pause.Text = "Pause"
            End If
            UpdateByteCount()
        Catch ex As Exception
        End Try
    End Sub


    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        TerminalText.Text = ""

    End Sub

    Private Sub TerminalText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TerminalText.KeyPress
        ' Esc clears the display locally and sends nothing. Other keys are sent and marked handled
        ' so the text box does not insert them itself.
        If e.KeyChar = Chr(27) Then
            TerminalText.Clear()
        Else
            Manager.MyCommPipe.Write(e.KeyChar)
            e.Handled = True
            If (LocalEchoCB.Checked = True) Then
                ' A Char widens only to String, so local echo uses the String overload and skips
                ' the CR and LF handling.
                AddText(e.KeyChar)
            End If
        End If
    End Sub

    Private Sub TerminalText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerminalText.TextChanged
    End Sub

    Private Sub Pause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pause.Click

        Paused = Not Paused
    End Sub

    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        TerminalText.Clear()
    End Sub

    Private Sub PPPbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PPPbutton.Click
        Try
            Manager.MyCommPipe.Write("+++")
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ByteCountText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByteCountText.Click
        Try
            ' The label keeps the old number until the next UpdateByteCount call.
            CharCount = 0
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ShowHexBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHexBox.CheckedChanged

    End Sub
End Class
