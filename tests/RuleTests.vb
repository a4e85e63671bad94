''' <summary>
''' Checks the grid rules of ClassGame directly, without taps. Find marks and counts a group,
''' MakeGravity and CloseColumn move bubbles down and across, and TestFin tells whether a move
''' remains. The constructor runs before each test, so each test starts from a new 3-colour game
''' with series 1 and then sets its rows with Arrange.
''' </summary>
Public Class RuleTests

    Public Sub New()
        Dim wForm As New TestFormMain
        wForm.NouveauJeu(3, 1)
    End Sub

    <Fact>
    Public Sub FindCountsAGroupOnceAndStopsAtOtherColoursAndAtBubblesThatAreNotNormal()
        TestFormMain.Arrange("00100000000",
                             "00111222222",
                             "20002222222")
        ' The zeros joined to (0,10) are (0,9), (1,9), (1,11), (2,11), (3,11) and the cell itself:
        ' 7, each counted once though some are reached by more than one path.
        Assert.Equal(7, TheGame.Find(0, 10, 0))
        Assert.Equal({"**100000000", "**111222222", "2***2222222"}, TestFormMain.Grid(3))
        ' The group just found is Selected now: from it, nothing more is found.
        Assert.Equal(0, TheGame.Find(1, 10, 0))
        ' (2,9) holds a 1, so a search for 0 from it finds nothing.
        Assert.Equal(0, TheGame.Find(2, 9, 0))
        ' The zeros in columns 3 to 10 of row 9 are cut off from the first group by 1s and 2s: 8
        ' bubbles.
        Assert.Equal(8, TheGame.Find(3, 9, 0))
    End Sub

    <Fact>
    Public Sub MakeGravityLetsBubblesFallIntoEveryEmptyCellBelow()
        TestFormMain.Arrange("1.........0",
                             "2.........1",
                             "..........2",
                             "..........0")
        ' Column 0 has two empty cells under its 1 and 2, so both drop two rows and True is
        ' returned. Column 10 is full, so nothing moves and False is returned.
        Assert.True(TheGame.MakeGravity(0))
        Assert.False(TheGame.MakeGravity(10))
        Assert.Equal({"..........0", "..........1", "1.........2", "2.........0"}, TestFormMain.Grid(4))
    End Sub

    <Fact>
    Public Sub CloseColumnFillsAnEmptyColumnFromItsLeftAndLeavesEmptyColumnsAlone()
        TestFormMain.Arrange("..1...2....",
                             "..0..12.0..")
        ' Column 4 is empty, and the stack in column 2 moves across empty column 3 to end in
        ' column 4.
        Assert.True(TheGame.CloseColumn(4))
        Assert.Equal({"....1.2....", "....012.0.."}, TestFormMain.Grid(2))
        ' Columns 0 to 3 are all empty now, so nothing can fill column 3.
        Assert.False(TheGame.CloseColumn(3))
        Assert.Equal({"....1.2....", "....012.0.."}, TestFormMain.Grid(2))
    End Sub

    <Fact>
    Public Sub TheGameGoesOnWhileTwoTouchingBubblesShareAColour()
        TestFormMain.Arrange("0.........1",
                             "1010101010.")
        ' No two cells side by side or one above the other share a colour, so TestFin returns
        ' False and sets IsRunning to False.
        Assert.False(TheGame.TestFin())
        Assert.False(TheGame.IsRunning)
        TestFormMain.Arrange("0..........",
                             "0..........")
        Assert.True(TheGame.TestFin())
        TestFormMain.Arrange("00.........")
        Assert.True(TheGame.TestFin())
        ' A later True result sets IsRunning back.
        Assert.True(TheGame.IsRunning)
    End Sub

End Class
