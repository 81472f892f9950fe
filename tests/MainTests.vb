''' <summary>
''' Drives the form Main as a player does: its buttons, radio buttons, menus and board cells.
''' </summary>
Public Class MainTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test gets its own fresh
    ''' form, and Dispose closes it afterwards.
    ''' </summary>
    Private ReadOnly f As New Main

    Public Sub New()
        ' The form must be shown so that it appears in Application.OpenForms; Answer relies on
        ' this to tell the game form apart from a message box.
        f.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Runs act, answers the message box it opens with the button reply, and gives back the
    ''' box's caption and text as "caption|text". MsgBox is modal, so a timer answers it from
    ''' inside its own message loop; the text is read from Mono's message box form.
    ''' </summary>
    Private Function Answer(reply As String, act As Action) As String
        ' Stays Nothing if act opens no box, so a caller that expects a box then fails on its
        ' StartsWith assertion.
        Dim seen As String = Nothing
        ' A modal MsgBox keeps pumping window messages, so this timer still ticks while act is
        ' blocked inside the box.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick,
            Sub()
                For Each box As Form In Application.OpenForms
                    If box IsNot f Then
                        seen = box.Text & "|" & box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)
                        ' Stopped before the click so that no second tick can fire while the box
                        ' is closing.
                        t.Stop()
                        For Each c As Control In box.Controls
                            If c.Text.Replace("&", "") = reply Then CType(c, Button).PerformClick()
                        Next
                        Exit Sub
                    End If
                Next
            End Sub
        t.Start()
        act()
        ' Also stops the timer when act returned without ever showing a box.
        t.Stop()
        Return seen
    End Function

    ''' <summary>A player's click on cell (i, j), through the cell's own Click handler.</summary>
    Private Sub ClickCell(i As Integer, j As Integer)
        ' OnClick is protected, so it is invoked through reflection; this raises the cell's Click
        ' event the way a mouse click does.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.Positions(i, j), {EventArgs.Empty})
    End Sub

    ''' <summary>Sets a stone straight on the board and closes the other side's lines through it.</summary>
    Private Sub Put(i As Integer, j As Integer, type As Char)
        f.Table(i, j) = type
        ' The 572 winning lines of a 15 by 15 board are 15×11 horizontal, 15×11 vertical and 11×11
        ' for each diagonal direction. That gives 165+165+121+121.
        For k = 0 To 571
            ' A B stone kills every line in pflag through the cell, and a W stone kills every line
            ' in cflag. Each side's flags therefore track lines the opponent has not yet blocked.
            If f.pwin(i, j, k) And type = "B" Then f.pflag(k) = False
            If f.cwin(i, j, k) And type = "W" Then f.cflag(k) = False
        Next
    End Sub

    Private Function Count(type As Char) As Integer
        Count = 0
        ' For Each over a two-dimensional array visits all 225 cells.
        For Each c As Char In f.Table
            If c = type Then Count += 1
        Next
    End Function

    <Fact>
    Public Sub StartShowsTheBoardWithItsCellsAndLines()
        Assert.Equal("Gobang 3.0", f.Text)
        Dim empty As Color = CType(f.ImageList1.Images.Item(0), Bitmap).GetPixel(10, 10)
        Dim centreLines As Integer = 0
        For i = 0 To 14
            For j = 0 To 14
                Assert.True(f.Controls.Contains(f.Positions(i, j)))
                Assert.Equal(empty, CType(f.Positions(i, j).Image, Bitmap).GetPixel(10, 10))
            Next
        Next
        ' Each line must cover exactly five cells, and both sides must share the same line map.
        For k = 0 To 571
            Dim cells As Integer = 0
            For i = 0 To 14
                For j = 0 To 14
                    If f.pwin(i, j, k) Then cells += 1
                    Assert.Equal(f.pwin(i, j, k), f.cwin(i, j, k))
                Next
            Next
            Assert.Equal(5, cells)
            If f.pwin(7, 7, k) Then centreLines += 1
        Next
        ' The centre lies on 5 lines in each of the 4 directions, which gives 20.
        Assert.Equal(20, centreLines)
    End Sub

    <Fact>
    Public Sub StartPlacesTheComputersFirstStoneOrLeavesTheBoardEmpty()
        f.Button1.PerformClick()
        Assert.Equal("B"c, f.Table(7, 7))
        Assert.Equal(1, Count("B"))
        Assert.Equal("Start again", f.Button1.Text)
        ' A second press of Start during a game asks to give up; answering No leaves the record at
        ' the single opening move.
        Assert.StartsWith("give up|This game doesn't end, do you want to start again?", Answer("No", AddressOf f.Button1.PerformClick))
        Assert.Equal(1, f.RecordPointer)
        Assert.Equal("B"c, f.Table(7, 7))
        ' Answering No keeps the current game, but RadioButton2 stays checked. The following
        ' restart therefore lets the player move first on an empty board.
        Answer("No", Sub() f.RadioButton2.Checked = True)
        Answer("Yes", AddressOf f.Button1.PerformClick)
        Assert.Equal(0, Count("B") + Count("W"))
    End Sub

    <Fact>
    Public Sub AMovePlacesWhiteAndTheComputerAnswers()
        ' Before Start is pressed, a click on a cell places nothing.
        ClickCell(3, 3)
        Assert.Equal(0, Count("W"))
        f.Button1.PerformClick()
        ClickCell(8, 7)
        Assert.Equal("W"c, f.Table(8, 7))
        Assert.Equal(2, Count("B"))
        ' The pointer is 3 after the opening stone, the player's stone and the reply.
        Assert.Equal(3, f.RecordPointer)
        Assert.False(f.Positions(8, 7).Enabled)
        ' RecordX and RecordY hold letters, so subtracting Asc("A") = 65 turns them back into
        ' board indices.
        Dim reply = f.Positions(Asc(f.RecordX(2)) - 65, Asc(f.RecordY(2)) - 65)
        ' The newest computer stone shows image 3, while the earlier stone at (7,7) now shows
        ' image 1.
        Assert.Equal(CType(f.ImageList1.Images.Item(3), Bitmap).GetPixel(0, 0), CType(reply.Image, Bitmap).GetPixel(0, 0))
        Assert.Equal(CType(f.ImageList1.Images.Item(1), Bitmap).GetPixel(0, 0), CType(f.Positions(7, 7).Image, Bitmap).GetPixel(0, 0))
    End Sub

    <Fact>
    Public Sub TheComputerCompletesItsOwnFiveRatherThanBlockAndTheGameIsLost()
        f.RadioButton2.Checked = True
        f.Button1.PerformClick()
        ' This gives four B stones in column 0 and four W stones in column 2. The player's click
        ' at (14,14) blocks neither line, so the computer can finish at (4,0) or block at (4,2).
        For i = 0 To 3
            Put(i, 0, "B")
            Put(i, 2, "W")
        Next
        Assert.StartsWith("Lose|You lose", Answer("OK", Sub() ClickCell(14, 14)))
        Assert.Equal("B"c, f.Table(4, 0))
        ' The blocking cell stays empty ("N"), which shows that the computer chose its own win
        ' over the block.
        Assert.Equal("N"c, f.Table(4, 2))
        Assert.True(f.win)
        Assert.Equal("Start", f.Button1.Text)
    End Sub

    <Fact>
    Public Sub FiveWhiteWinsAndLaterClicksDoNothing()
        f.RadioButton2.Checked = True
        f.Button1.PerformClick()
        For i = 0 To 3
            Put(i, 0, "W")
        Next
        Assert.StartsWith("Win|Congratulations! You win", Answer("OK", Sub() ClickCell(4, 0)))
        Assert.True(f.win)
        Assert.Equal("Start", f.Button1.Text)
        ' The winning move ends the game before the computer replies.
        Assert.Equal(0, Count("B"))
        ClickCell(8, 8)
        Assert.Equal("N"c, f.Table(8, 8))
    End Sub

    <Fact>
    Public Sub WithNoScoringCellTheComputerTakesAnEmptyOneAndNoOpenLineLeftIsADraw()
        f.Button1.PerformClick()
        For k = 0 To 571
            f.pflag(k) = False
            f.cflag(k) = False
        Next
        f.cflag(5) = True
        ClickCell(0, 0)
        Assert.Equal("W"c, f.Table(0, 0))
        Assert.Equal(2, Count("B"))
        ' With every line closed for both sides, the next player move ends in a draw without a
        ' computer reply.
        f.cflag(5) = False
        Assert.StartsWith("Draw|End with draw", Answer("OK", Sub() ClickCell(14, 14)))
        Assert.True(f.win)
        Assert.Equal(2, Count("B"))
    End Sub

    <Fact>
    Public Sub TakeBackRemovesTheLastMoveAndItsReplyAndReopensTheirLines()
        f.Button1.PerformClick()
        f.Button3.PerformClick()
        ' A take-back right after Start leaves the computer's opening stone in place.
        Assert.Equal(1, f.RecordPointer)
        Dim pflag = f.pflag.Clone(), cflag = f.cflag.Clone()
        ClickCell(8, 7)
        Dim replyX = f.RecordX(2), replyY = f.RecordY(2)
        f.Button3.PerformClick()
        Assert.Equal(1, f.RecordPointer)
        Assert.Equal(1, Count("B"))
        Assert.Equal(0, Count("W"))
        ' Undoing must restore both flag arrays exactly, not only the stones.
        Assert.Equal(pflag, f.pflag)
        Assert.Equal(cflag, f.cflag)
        ClickCell(8, 7)
        Assert.Equal("W"c, f.Table(8, 7))
        ' The same position yields the same reply, so the computer's choice is repeatable.
        Assert.Equal(replyX, f.RecordX(2))
        Assert.Equal(replyY, f.RecordY(2))
    End Sub

    <Fact>
    Public Sub ChoosingWhoMovesFirstDuringAGameAsksToStartAgain()
        f.Button1.PerformClick()
        Assert.StartsWith("Ask|Start again now?", Answer("No", Sub() f.RadioButton2.Checked = True))
        Assert.Equal("B"c, f.Table(7, 7))
        Answer("No", Sub() f.RadioButton1.Checked = True)
        Answer("Yes", Sub() f.RadioButton2.Checked = True)
        Assert.Equal(0, Count("B"))
        Assert.False(f.win)
    End Sub

    <Fact>
    Public Sub OutputProcedureWritesTheMovesToRecordTxt()
        ' Record.txt is written to the current directory, which is set to the temporary folder
        ' here.
        Environment.CurrentDirectory = IO.Path.GetTempPath()
        f.Button1.PerformClick()
        ClickCell(8, 7)
        f.ToolStripMenuItem1.PerformClick()
        Dim lines = IO.File.ReadAllLines("Record.txt")
        ' Coordinates are written as a 1-based number plus a letter. The opening stone at (7,7)
        ' becomes 8 and "H", and the player's stone at (8,7) becomes "P 9H".
        Assert.Equal({"C 8H", "P 9H", "C " & (Asc(f.RecordX(2)) - 64) & f.RecordY(2)}, lines)
    End Sub

    <Fact>
    Public Sub OutputProcedureLabelsWhoMadeEachMoveOfTheGameRecorded()
        Environment.CurrentDirectory = IO.Path.GetTempPath()
        f.RadioButton2.Checked = True
        f.Button1.PerformClick()
        ClickCell(7, 7)
        ' Answering No keeps the game, so the record must still label the first move as the
        ' player's.
        Answer("No", Sub() f.RadioButton1.Checked = True)
        f.ToolStripMenuItem1.PerformClick()
        Dim lines = IO.File.ReadAllLines("Record.txt")
        Assert.Equal("P 8H", lines(0))
        Assert.StartsWith("C ", lines(1))
    End Sub

    <Fact>
    Public Sub AboutNamesTheGame()
        Assert.EndsWith("|GoBang 3.0 By Jordan Miller", Answer("OK", AddressOf f.关于ToolStripMenuItem.PerformClick))
    End Sub

    <Fact>
    Public Sub ExitDuringAGameAnsweredNoKeepsTheGame()
        f.Button1.PerformClick()
        Assert.StartsWith("Exit|The game doesn't end, sure to exit?", Answer("No", AddressOf f.Button2.PerformClick))
        ' The Exit menu item asks the same question as Button2.
        Answer("No", AddressOf f.退出ToolStripMenuItem.PerformClick)
        Assert.False(f.win)
        Assert.Equal("B"c, f.Table(7, 7))
    End Sub
End Class
