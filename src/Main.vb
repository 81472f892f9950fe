''' <summary>
''' Plays five-in-a-row on a 15 by 15 board of clickable picture boxes, with the human placing W
''' stones and the computer placing B stones. At load it lists every straight run of five cells as
''' one of 572 numbered lines and records which cells belong to each line in pwin and cwin. Each
''' move then closes the opponent's lines in pflag or cflag. A click runs PlaceOn, then checkwin,
''' then ComputerAction, which scores the empty cells over the open lines, places the best one
''' through PlaceOn and checks again. Clicks count only while playing is True and win is False, and
''' undo and the confirmation prompts read the same two flags.
''' </summary>
Public Class Main
    ''' <summary>
    ''' Indexed (column, row), each 0 to 14; a control's name encodes its indices as letters A to O,
    ''' which the click handler decodes.
    ''' </summary>
    Public Positions(14, 14) As PictureBox
    ''' <summary>
    ''' Cell contents: "N" is empty, "W" is the player's stone and "B" is the computer's stone.
    ''' </summary>
    Public Table(14, 14) As Char
    ''' <summary>
    ''' Per-cell attack (cscore) and defence (pscore) weights, rebuilt from zero by each
    ''' ComputerAction call.
    ''' </summary>
    Public pscore(14, 14), cscore(14, 14) As Integer
    ''' <summary>
    ''' Third index is the line number 0 to 571: 165 horizontal, 165 vertical, 121 diagonal and 121
    ''' anti-diagonal runs of five; both arrays hold the same layout.
    ''' </summary>
    Public pwin(14, 14, 571), cwin(14, 14, 571) As Boolean
    ''' <summary>
    ''' A True flag means the line is still winnable for that side, that is, no opposing stone lies
    ''' in it yet.
    ''' </summary>
    Public pflag(571), cflag(571) As Boolean
    Public playing As Boolean
    ''' <summary>
    ''' Move history as column and row letters, in playing order, sized for all 225 cells.
    ''' </summary>
    Public RecordX(224), RecordY(224) As Char
    Public RecordPointer As Byte
    ''' <summary>
    ''' Starts True so the radio-button and exit prompts stay silent before the first game.
    ''' </summary>
    Public win As Boolean = True
    ''' <summary>
    ''' "C" when the computer moved first, "P" otherwise; only the record export reads it.
    ''' </summary>
    Public First As Char
    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i, j, temp As Integer
        For i = 0 To 14
            For j = 0 To 14
                ' Column i sets Left and row j sets Top, on a 24-pixel pitch, so cell (7,7) sits
                ' at (189,218).
                Positions(i, j) = New PictureBox
                Positions(i, j).Name = "Position" & Chr(65 + i) & Chr(65 + j)
                Positions(i, j).Width = 22
                Positions(i, j).Height = 22
                Positions(i, j).Left = 21 + 24 * i
                Positions(i, j).Top = 50 + 24 * j
                Positions(i, j).Image = ImageList1.Images.Item(0)
                Me.Controls.Add(Positions(i, j))
                Positions(i, j).BringToFront()
                AddHandler Positions(i, j).Click, AddressOf Positions_Click
            Next
        Next
        ' temp numbers the lines and runs on across all four loops, ending at 572.
        temp = 0
        For i = 0 To 14
            ' j = 0 to 10 is each start position where five cells still fit in 15, giving 11 × 15
            ' = 165 horizontal lines.
            For j = 0 To 10
                For k = 0 To 4
                    pwin(j + k, i, temp) = True
                    cwin(j + k, i, temp) = True
                Next
                temp += 1
            Next
        Next
        For i = 0 To 14
            For j = 0 To 10
                For k = 0 To 4
                    pwin(i, j + k, temp) = True
                    cwin(i, j + k, temp) = True
                Next
                temp += 1
            Next
        Next
        For i = 0 To 10
            For j = 0 To 10
                For k = 0 To 4
                    pwin(j + k, i + k, temp) = True
                    cwin(j + k, i + k, temp) = True
                Next
                temp += 1
            Next
        Next
        For i = 0 To 10
            ' Starting at the right edge and stepping down-left covers the anti-diagonals; j stops
            ' at 4 so j − 4 stays on the board.
            For j = 14 To 4 Step -1
                For k = 0 To 4
                    pwin(j - k, i + k, temp) = True
                    cwin(j - k, i + k, temp) = True
                Next
                temp += 1
            Next
        Next
        First = "C"
    End Sub
    Private Sub Positions_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Clearing playing before PlaceOn stops a second click while the computer answers; PlaceOn
        ' with "B" sets it back.
        If playing And win = False Then
            Dim cellname As String = CType(sender, PictureBox).Name
            playing = False
            ' "Position" is eight characters, so characters 9 and 10 are the column and row
            ' letters.
            PlaceOn(Mid(cellname, 9, 1), Mid(cellname, 10, 1), "W")
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The text is "Start again" only while a game is in progress; checkwin changes it to
        ' "Start" when a game ends.
        If Button1.Text = "Start again" Then
            If MsgBox("This game doesn't end, do you want to start again?", vbYesNo + vbQuestion + vbDefaultButton2, "give up") = MsgBoxResult.No Then Exit Sub
        End If
        Restart()
    End Sub
    Private Sub Restart()
        Dim i, j As Integer
        Button1.Text = "Start again"
        win = False
        RecordPointer = 0
        ' With the computer moving first, it opens on H,H, index (7,7), the centre cell.
        First = IIf(RadioButton1.Checked, "C", "P")
        For i = 0 To 14
            For j = 0 To 14
                Table(i, j) = "N"
                Positions(i, j).Image = ImageList1.Images.Item(0)
                Positions(i, j).Enabled = True
                Positions(i, j).Cursor = Cursors.Hand
            Next
        Next
        ' Reopens all 572 lines for both sides; pwin and cwin never change after load.
        For i = 0 To 571
            pflag(i) = True
            cflag(i) = True
        Next
        If RadioButton1.Checked = True Then
            PlaceOn("H", "H", "B")
        End If
        playing = True
    End Sub
    Private Sub PlaceOn(ByVal x As Char, ByVal y As Char, ByVal type As Char)
        Dim i As Integer
        RecordX(RecordPointer) = x
        RecordY(RecordPointer) = y
        RecordPointer += 1
        ' Letters map to indices through Asc − 65, so "A" is 0 and "O" is 14.
        Table(Asc(x) - 65, Asc(y) - 65) = type
        Positions(Asc(x) - 65, Asc(y) - 65).Enabled = False
        Positions(Asc(x) - 65, Asc(y) - 65).Cursor = Cursors.Default
        If type = "B" Then
            Positions(Asc(x) - 65, Asc(y) - 65).Image = ImageList1.Images.Item(3)
            ' After the increment, RecordPointer − 3 is the computer's previous stone, which is
            ' switched from the newest-stone image to the older one.
            If RecordPointer > 2 Then Positions(Asc(RecordX(RecordPointer - 3)) - 65, Asc(RecordY(RecordPointer - 3)) - 65).Image = ImageList1.Images.Item(1)
            For i = 0 To 571
                ' A computer stone closes every player line through this cell for good.
                If pflag(i) = True And pwin(Asc(x) - 65, Asc(y) - 65, i) = True Then
                    pflag(i) = False
                End If
            Next
            playing = True
        Else
            Positions(Asc(x) - 65, Asc(y) - 65).Image = ImageList1.Images.Item(2)
            For i = 0 To 571
                If cflag(i) = True And cwin(Asc(x) - 65, Asc(y) - 65, i) = True Then
                    cflag(i) = False
                End If
            Next
            ' The player's move is checked first, and the computer answers only if that move did
            ' not end the game.
            checkwin()
            If win = False Then ComputerAction()
        End If
    End Sub
    Private Sub checkwin()
        Dim i As Integer
        Dim ii, j As Integer
        Dim temp As Integer = 0
        For i = 0 To 571
            ' A draw is declared once every line holds stones of both colours, so neither side can
            ' still make five.
            If cflag(i) = False And pflag(i) = False Then
                temp = temp + 1
            End If
        Next
        If temp = 572 Then
            MsgBox("End with draw！", MsgBoxStyle.Information, "Draw")
            playing = False
            win = True
            Button1.Text = "Start"
            Exit Sub
        End If
        ' Computer wins are tested before player wins, and each side counts only its own open
        ' lines, so five stones in one of them means five in a row.
        For ii = 0 To 571
            If cflag(ii) = True Then
                temp = 0
                For i = 0 To 14
                    For j = 0 To 14
                        If Table(i, j) = "B" And cwin(i, j, ii) = True Then temp += 1
                    Next
                Next
                If temp = 5 Then
                    win = True
                    MsgBox("You lose！", MsgBoxStyle.Information, "Lose")
                    playing = False
                    Button1.Text = "Start"
                    Exit Sub
                End If
            End If
        Next
        For ii = 0 To 571
            If pflag(ii) = True Then
                temp = 0
                For i = 0 To 14
                    For j = 0 To 14
                        If Table(i, j) = "W" And pwin(i, j, ii) = True Then temp += 1
                    Next
                Next
                If temp = 5 Then
                    win = True
                    MsgBox("Congratulations! You win！" & Chr(13) & "author@mail.example", MsgBoxStyle.Information, "Win")
                    playing = False
                    Button1.Text = "Start"
                    Exit Sub
                End If
            End If
        Next
    End Sub
    Private Sub ComputerAction()
        Dim i, j As Integer
        Dim x, y As Integer
        Dim maxscore, temp As Integer
        For i = 0 To 14
            For j = 0 To 14
                pscore(i, j) = 0
                cscore(i, j) = 0
            Next
        Next
        ' For each line the computer can still complete, every empty cell in it gains weight by
        ' the B stones already there: 1→6, 2→21, 3→150, 4→800, and 0 adds nothing.
        For i = 0 To 571
            If cflag(i) = True Then
                For j = 0 To 14
                    For k = 0 To 14
                        If Table(j, k) = "N" And cwin(j, k, i) = True Then
                            temp = 0
                            For m = 0 To 14
                                For n = 0 To 14
                                    If Table(m, n) = "B" And cwin(m, n, i) = True Then
                                        temp += 1
                                    End If
                                Next
                            Next
                            Select Case temp
                                Case 1
                                    cscore(j, k) += 6
                                Case 2
                                    cscore(j, k) += 21
                                Case 3
                                    cscore(j, k) += 150
                                Case 4
                                    cscore(j, k) += 800
                            End Select
                        End If
                    Next
                Next
            End If
        Next
        ' Blocking weights are slightly below the attack weights, so an equal threat favours
        ' building. Example: a cell in one computer line with 3 B and one player line with 2 W
        ' scores 150 + 20 = 170.
        For i = 0 To 571
            If pflag(i) = True Then
                For j = 0 To 14
                    For k = 0 To 14
                        If Table(j, k) = "N" And pwin(j, k, i) = True Then
                            temp = 0
                            For m = 0 To 14
                                For n = 0 To 14
                                    If Table(m, n) = "W" And pwin(m, n, i) = True Then
                                        temp += 1
                                    End If
                                Next
                            Next
                            Select Case temp
                                Case 1
                                    pscore(j, k) += 5
                                Case 2
                                    pscore(j, k) += 20
                                Case 3
                                    pscore(j, k) += 100
                                Case 4
                                    pscore(j, k) += 500
                            End Select
                        End If
                    Next
                Next
            End If
        Next
        ' Only empty cells count. Sums are never negative, so the first empty cell scanned beats
        ' -5000; the strict > keeps the earliest cell in column-then-row order on ties.
        maxscore = -5000
        For i = 0 To 14
            For j = 0 To 14
                If Table(i, j) = "N" And cscore(i, j) + pscore(i, j) > maxscore Then
                    maxscore = cscore(i, j) + pscore(i, j)
                    x = i
                    y = j
                End If
            Next
        Next
        PlaceOn(Chr(65 + x), Chr(65 + y), "B")
        ' A computer win is caught here; PlaceOn with "B" itself does not check.
        checkwin()
    End Sub
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' Offers a restart only while a game is running; otherwise the choice takes effect at the
        ' next Restart.
        If win = False Then
            If MsgBox("Start again now?", vbYesNo + vbQuestion + vbDefaultButton2, "Ask") = MsgBoxResult.Yes Then
                Restart()
            End If
        End If
    End Sub
    Private Sub 关于ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 关于ToolStripMenuItem.Click
        MsgBox("GoBang 3.0 By Jordan Miller")
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If win = False Then
            If MsgBox("The game doesn't end, sure to exit?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Exit") = MsgBoxResult.No Then Exit Sub
        End If
        End
    End Sub
    Private Sub 退出ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 退出ToolStripMenuItem.Click
        If win = False Then
            If MsgBox("The game doesn't end, sure to exit?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Exit") = MsgBoxResult.No Then Exit Sub
        End If
        End
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' While playing is True, the last record is a computer stone and the one before it is the
        ' player's, so two entries are taken back together.
        If playing = True And win = False And RecordPointer >= 2 Then
            Dim i As Integer
            RecordPointer -= 1
            Positions(Asc(RecordX(RecordPointer)) - 65, Asc(RecordY(RecordPointer)) - 65).Image = ImageList1.Images.Item(0)
            Positions(Asc(RecordX(RecordPointer)) - 65, Asc(RecordY(RecordPointer)) - 65).Enabled = True
            Positions(Asc(RecordX(RecordPointer)) - 65, Asc(RecordY(RecordPointer)) - 65).Cursor = Cursors.Hand
            Table(Asc(RecordX(RecordPointer)) - 65, Asc(RecordY(RecordPointer)) - 65) = "N"
            RecordPointer -= 1
            Positions(Asc(RecordX(RecordPointer)) - 65, Asc(RecordY(RecordPointer)) - 65).Image = ImageList1.Images.Item(0)
            Positions(Asc(RecordX(RecordPointer)) - 65, Asc(RecordY(RecordPointer)) - 65).Enabled = True
            Positions(Asc(RecordX(RecordPointer)) - 65, Asc(RecordY(RecordPointer)) - 65).Cursor = Cursors.Hand
            Table(Asc(RecordX(RecordPointer)) - 65, Asc(RecordY(RecordPointer)) - 65) = "N"
            For i = 0 To 571
                ' RecordPointer now points at the removed player stone; a computer line it closed
                ' reopens if all five cells are empty or B, for example 2 B and 3 empty.
                If cwin(Asc(RecordX(RecordPointer)) - 65, Asc(RecordY(RecordPointer)) - 65, i) = True And cflag(i) = False Then
                    Dim temp, j, k As Integer
                    temp = 0
                    For j = 0 To 14
                        For k = 0 To 14
                            If (Table(j, k) = "N" Or Table(j, k) = "B") And cwin(j, k, i) = True Then temp += 1
                        Next
                    Next
                    If temp = 5 Then cflag(i) = True
                End If
                ' RecordPointer + 1 is the removed computer stone, and a player line it closed
                ' reopens under the same all-five test with W.
                If pwin(Asc(RecordX(RecordPointer + 1)) - 65, Asc(RecordY(RecordPointer + 1)) - 65, i) = True And pflag(i) = False Then
                    Dim temp, j, k As Integer
                    temp = 0
                    For j = 0 To 14
                        For k = 0 To 14
                            If (Table(j, k) = "N" Or Table(j, k) = "W") And pwin(j, k, i) = True Then temp += 1
                        Next
                    Next
                    If temp = 5 Then pflag(i) = True
                End If
            Next
        End If
    End Sub
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Written to Record.txt in the working directory, overwriting any earlier file.
        Dim sw As System.IO.TextWriter = New System.IO.StreamWriter("Record.txt")
        Dim temp As Integer
        Dim tempfirst As Char
        tempfirst = First
        For temp = 0 To RecordPointer - 1
            ' Each line is the mover, the 1-based column from Str (which adds a leading space) and
            ' the row letter, for example "C 8H" for a computer opening at H,H; the mover
            ' alternates from First.
            sw.WriteLine(tempfirst & Str(Asc(RecordX(temp)) - 65 + 1) & RecordY(temp))
            If tempfirst = "C" Then
                tempfirst = "P"
            Else
                tempfirst = "C"
            End If
        Next
        sw.Close()
    End Sub

    Private Sub output()
        Dim sw As System.IO.TextWriter = New System.IO.StreamWriter("c:\test.txt")
        For temp = 0 To 14
            For temp1 = 0 To 14
                ' Per cell it writes the code column × 100 + row, then both scores and the cell
                ' char with no separators, so (6,7) begins with "607".
                sw.Write((temp * 100) + temp1)
                sw.Write(cscore(temp, temp1))
                sw.Write(pscore(temp, temp1))
                sw.WriteLine(Table(temp, temp1))
            Next
        Next
        sw.Close()
    End Sub

    Private Sub TestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i, j, k, temp As Integer
        ' Repeats the player-weight part of ComputerAction for cell (6,7) alone and shows the
        ' total.
        pscore(6, 7) = 0
        For i = 0 To 571
            If pflag(i) = True Then
                j = 6
                k = 7
                If Table(j, k) = "N" And pwin(j, k, i) = True Then
                    temp = 0
                    For m = 0 To 14
                        For n = 0 To 14
                            If Table(m, n) = "W" And pwin(m, n, i) = True Then
                                temp += 1
                            End If
                        Next
                    Next
                    Select Case temp
                        Case 1
                            pscore(j, k) += 5
                        Case 2
                            pscore(j, k) += 20
                        Case 3
                            pscore(j, k) += 100
                        Case 4
                            pscore(j, k) += 500
                    End Select
                End If
            End If
        Next
        MsgBox(pscore(6, 7))
    End Sub
End Class
