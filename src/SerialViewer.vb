''' <summary>
''' Shows serial traffic byte by byte in two grids, one for received and one for transmitted data,
''' each byte taking a column with its character, hex and decimal value in three rows. Load builds
''' both grids, then UpdateRXviewer and UpdateTXviewer write at their own column cursors, scrolling
''' left once the row is full. The Pause flag, toggled by the pause button, makes both update
''' methods drop incoming bytes. The clear button blanks both grids and resets both cursors.
''' </summary>
Public Class SerialViewer
    ''' <summary>
    ''' The setup loops run Index from 0 through MAX_COLS inclusive, so each grid gets 101 columns.
    ''' </summary>
    Const MAX_COLS = 100
    ''' <summary>
    ''' Column where the next received byte goes; it reaches 100 after an append and is pulled back
    ''' to 99 on the next call.
    ''' </summary>
    Dim CurrentCol As Integer = 0
    Dim CurrentTxCol As Integer = 0
    Dim Pause As Boolean = False
    Private Sub SerialViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Index As Integer = 0
        Do
            DataGridViewTX.Columns.Add(Index.ToString, Index.ToString)
            Index += 1
        Loop Until Index > MAX_COLS
        ' Rows hold the character, hex and decimal value; only rows 0 and 1 are seeded with 0
        ' below.
        DataGridViewTX.Rows.Add()
        DataGridViewTX.Rows.Add()
        DataGridViewTX.Rows.Add()
        DataGridViewTX.ColumnHeadersVisible = False
        DataGridViewTX.RowHeadersVisible = False
        Index = 0
        Do
            DataGridViewTX.Rows(0).Cells(Index).Value = 0
            DataGridViewTX.Rows(1).Cells(Index).Value = 0
            DataGridViewTX.Columns(Index).Width = 40
            Index += 1
        Loop Until Index > MAX_COLS
        Index = 0
        Do
            DataGridViewRX.Columns.Add(Index.ToString, Index.ToString)
            Index += 1
        Loop Until Index > MAX_COLS
        DataGridViewRX.Rows.Add()
        DataGridViewRX.Rows.Add()
        DataGridViewRX.Rows.Add()
        DataGridViewRX.ColumnHeadersVisible = False
        DataGridViewRX.RowHeadersVisible = False
        Index = 0
        Do
            DataGridViewRX.Rows(0).Cells(Index).Value = 0
            DataGridViewRX.Rows(1).Cells(Index).Value = 0
            DataGridViewRX.Columns(Index).Width = 40
            Index += 1
        Loop Until Index > MAX_COLS
        PausedLabel.Visible = Pause
    End Sub
    Public Sub ClearViewer()

    End Sub
    Public Sub UpdateRXviewer(ByVal Ch As Char, ByVal CharCode As Integer)
        Dim Index As Integer
        PausedLabel.Visible = Pause
        If Pause Then Exit Sub
        ' Skips writing if Load has not yet added the rows.
        If DataGridViewRX.Rows.Count > 1 Then
            ' Example: after 100 bytes CurrentCol is 100, so columns 1 to 99 are copied into 0 to
            ' 98 and the cursor drops to 99, where the new byte overwrites the last visible value.
            If CurrentCol > 99 Then
                Index = 0
                Do
                    DataGridViewRX.Rows(0).Cells(Index).Value = DataGridViewRX.Rows(0).Cells(Index + 1).Value
                    ' The colour is copied along with the hex value so a highlight stays with its
                    ' byte as the row scrolls.
                    DataGridViewRX.Rows(1).Cells(Index).Style.BackColor = DataGridViewRX.Rows(1).Cells(Index + 1).Style.BackColor
                    DataGridViewRX.Rows(1).Cells(Index).Value = DataGridViewRX.Rows(1).Cells(Index + 1).Value
                    DataGridViewRX.Rows(2).Cells(Index).Value = DataGridViewRX.Rows(2).Cells(Index + 1).Value
                    Index += 1
                Loop Until Index > (MAX_COLS - 2)
                CurrentCol = (MAX_COLS - 1)
            End If
            ' Codes below 10 turn the hex cell pink, and codes 1 to 4 are then overridden to
            ' yellow. For example, 3 ends yellow, 7 pink and 65 white.
            If CharCode < 10 Then
                DataGridViewRX.Item(CurrentCol, 1).Style.BackColor = Color.Pink
            Else
                DataGridViewRX.Item(CurrentCol, 1).Style.BackColor = Color.White
            End If
            If (CharCode = 1) Or (CharCode = 2) Or (CharCode = 4) Or (CharCode = 3) Then
                DataGridViewRX.Item(CurrentCol, 1).Style.BackColor = Color.Yellow
            End If
            ' Control codes below 32 are shown as "*" in the character row.
            If CharCode >= 32 Then
                DataGridViewRX.Rows(0).Cells(CurrentCol).Value = Ch
            Else
                DataGridViewRX.Rows(0).Cells(CurrentCol).Value = "*"
            End If
            ' Hex does not pad, so 10 shows as "0xA" and 255 as "0xFF".
            DataGridViewRX.Rows(1).Cells(CurrentCol).Value = "0x" & Hex(CharCode)
            DataGridViewRX.Rows(2).Cells(CurrentCol).Value = CharCode.ToString()
            CurrentCol += 1
        End If
    End Sub
    Public Sub UpdateTXviewer(ByVal Ch As Char, ByVal CharCode As Integer)
        Dim Index As Integer
        PausedLabel.Visible = Pause
        If Pause Then Exit Sub
        If DataGridViewTX.Rows.Count > 1 Then
            ' Scrolls the same way as the receive grid, but no colour is copied because transmit
            ' cells are never coloured.
            If CurrentTxCol > 99 Then
                Index = 0
                Do
                    DataGridViewTX.Rows(0).Cells(Index).Value = DataGridViewTX.Rows(0).Cells(Index + 1).Value
                    DataGridViewTX.Rows(1).Cells(Index).Value = DataGridViewTX.Rows(1).Cells(Index + 1).Value
                    DataGridViewTX.Rows(2).Cells(Index).Value = DataGridViewTX.Rows(2).Cells(Index + 1).Value
                    Index += 1
                Loop Until Index > (MAX_COLS - 2)
                CurrentTxCol = (MAX_COLS - 1)
            End If
            DataGridViewTX.Rows(2).Cells(CurrentTxCol).Value = CharCode.ToString()
            DataGridViewTX.Rows(1).Cells(CurrentTxCol).Value = "0x" & Hex(CharCode)
            ' Unlike the receive grid, the character is written as given, with no "*" for control
            ' codes.
            DataGridViewTX.Rows(0).Cells(CurrentTxCol).Value = Ch
            CurrentTxCol += 1
        End If
    End Sub

    ''' <summary>
    ''' Blanks all 101 columns of both grids, resets the receive highlight to white and returns both
    ''' cursors to column 0.
    ''' </summary>
    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        Dim Index As Integer = 0
        Do
            DataGridViewTX.Rows(0).Cells(Index).Value = ""
            DataGridViewTX.Rows(1).Cells(Index).Value = ""
            DataGridViewTX.Rows(2).Cells(Index).Value = ""
            DataGridViewRX.Rows(0).Cells(Index).Value = ""
            DataGridViewRX.Rows(1).Cells(Index).Value = ""
            DataGridViewRX.Rows(2).Cells(Index).Value = ""
            DataGridViewRX.Rows(1).Cells(Index).Style.BackColor = Color.White
            Index += 1
        Loop Until Index > MAX_COLS
        PausedLabel.Visible = Pause
        CurrentCol = 0
        CurrentTxCol = 0
    End Sub

    ''' <summary>
    ''' Flips the flag that both update methods check before writing anything.
    ''' </summary>
    Private Sub PauseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PauseButton.Click
        If Pause Then
            Pause = False
        Else
            Pause = True
        End If
        PausedLabel.Visible = Pause
    End Sub
End Class
