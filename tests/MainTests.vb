''' <summary>
''' Drives the form Main as a player does: its buttons, radio buttons, menus and board cells.
''' </summary>
Public Class MainTests
    Implements IDisposable

    Private ReadOnly f As New Main

    Public Sub New()
        f.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        f.Dispose()
    End Sub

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
        Assert.Equal(20, centreLines)
    End Sub
End Class
