''' <summary>
''' Drives the main form through taps and menu clicks, then reads the grid, labels and shared scores
''' the game keeps. NouveauJeu starts a game from a colour count and a series. A first tap on a
''' bubble selects its group and shows its value, and a second tap on the same group pops it. When
''' no move is left, the game stops and TimerGameOver is enabled. Each test builds its own
''' TestFormMain, which becomes TheFormMain, and disposes it at the end.
''' </summary>
Public Class GameTests

    <Fact>
    Public Sub NewGameFillsTheGridFromItsSeriesAndAPopScoresTheGroup()
        Dim wForm As New TestFormMain
        wForm.NouveauJeu(3, &H1234)
        Dim wFirst As String() = TestFormMain.Grid(12)
        Assert.All(wFirst, Sub(r) Assert.Matches("^[0-2]{11}$", r))
        ' The grid has 11 columns, 0 to 10, so a point in column 11 hits no bubble.
        Assert.Null(TheGame.HitTest(11 * 20 + 12, 12))
        ' The same series gives the same grid again, which is what lets a series be replayed.
        wForm.NouveauJeu(3, &H1234)
        Assert.Equal(wFirst, TestFormMain.Grid(12))

        ' The first bubble of the bottom row that has a neighbour of its colour above it.
        Dim wX As Integer = 0
        ' A bubble whose upper neighbour has the same colour is in a group of at least two, so a
        ' tap there selects something.
        While TestFormMain.Cell(wX, 11).Color <> TestFormMain.Cell(wX, 10).Color
            wX += 1
        End While
        wForm.Tap(wX, 11)
        Dim wCount As Integer = String.Concat(TestFormMain.Grid(12)).Count(Function(c) c = "*"c)
        Assert.True(wCount > 1)
        ' A group of n bubbles is worth n*(n-1), so 4 bubbles give 12.
        Assert.Equal(wCount * (wCount - 1), ValeurCoup)
        wForm.Tap(wX, 11)
        ' The second tap on the selected group pops it and adds its value to a score that started
        ' at 0.
        Assert.Equal(wCount * (wCount - 1), LeScore)
        Assert.Equal("Score: " & LeScore, wForm.LAB_Score.Text)
        wForm.Dispose()
    End Sub

    <Fact>
    Public Sub TheNouveauMenusStartAGameWithThatManyColours()
        Dim wForm As New TestFormMain
        For Each wItem As MenuItem In {wForm.MEN_Nouveau3, wForm.MEN_Nouveau4, wForm.MEN_Nouveau5}
            ' The first character of each menu text is its colour count.
            Dim wColors As Integer = CInt(wItem.Text.Substring(0, 1))
            ' Both are nonzero, so the labels checked below show that a new game resets them.
            LeScore = 7
            ValeurCoup = 3
            wItem.PerformClick()
            Assert.Equal(wColors, TheGame.Colors)
            Assert.Equal({"Score: 0", "0", "Série: " & Hex(TheGame.Serie)}, {wForm.LAB_Score.Text, wForm.LAB_ValeurCoup.Text, wForm.LAB_Serie.Text})
            Dim wSeen As IEnumerable(Of Integer) = String.Concat(TestFormMain.Grid(12)).Distinct().OrderBy(Function(c) c).Select(Function(c) AscW(c) - AscW("0"c))
            ' Every colour from 0 to wColors-1 appears in the new grid, and no other.
            Assert.Equal(Enumerable.Range(0, wColors), wSeen)
        Next
        wForm.Dispose()
    End Sub

    <Fact>
    Public Sub ATapSelectsTheGroupAndShowsItsValueAndALoneBubbleSelectsNothing()
        Dim wForm As New TestFormMain
        wForm.NouveauJeu(3, 1)
        TestFormMain.Arrange("0..........",
                             "01.........",
                             "002........")
        ' The zeros joined to the tapped cell are the three in column 0 and the one at (1,11): 4
        ' bubbles, worth 4*3 = 12.
        wForm.Tap(0, 11)
        Assert.Equal({"*..........", "*1.........", "**2........"}, TestFormMain.Grid(3))
        Assert.Equal("12", wForm.LAB_ValeurCoup.Text)
        ' Tapping a lone bubble clears the current selection and its value.
        wForm.Tap(1, 10)
        Assert.Equal({"0..........", "01.........", "002........"}, TestFormMain.Grid(3))
        Assert.Equal(0, ValeurCoup)
        Assert.Equal("0", wForm.LAB_ValeurCoup.Text)
        wForm.Dispose()
    End Sub

    <Fact>
    Public Sub ASecondTapPopsTheGroupLetsBubblesFallAndClosesEmptyColumns()
        Dim wForm As New TestFormMain
        wForm.NouveauJeu(3, 1)
        LeScore = 5
        TestFormMain.Arrange("0..........",
                             "01........2",
                             "002......22")
        wForm.Tap(0, 11)
        ' The 4 zeros add 12, so the score goes from 5 to 17. The 1 then falls from row 10 to row
        ' 11, and the non-empty columns are packed against the right edge in their order, so
        ' columns 1 and 2 end in columns 7 and 8.
        wForm.Tap(0, 11)
        Assert.Equal({"...........", "..........2", ".......1222"}, TestFormMain.Grid(3))
        Assert.Equal("Score: 17", wForm.LAB_Score.Text)
        Assert.Equal(0, ValeurCoup)
        ' The 2s still touch, so the game goes on.
        Assert.True(TheGame.IsRunning)
        Assert.False(wForm.TimerGameOver.Enabled)
        wForm.Dispose()
    End Sub

    <Fact>
    Public Sub WhenNoTwoTouchingBubblesShareAColourTheGameIsOverAndTakesNoMoreTaps()
        Dim wForm As New TestFormMain
        wForm.NouveauJeu(3, 1)
        TestFormMain.Arrange("001........")
        wForm.Tap(0, 11)
        ' Popping the two zeros leaves one bubble, which moves to column 10, and no move remains.
        wForm.Tap(0, 11)
        Assert.Equal({"..........1"}, TestFormMain.Grid(1))
        Assert.False(TheGame.IsRunning)
        Assert.True(wForm.TimerGameOver.Enabled)
        ' Disabled so that its tick does not run during the rest of the test.
        wForm.TimerGameOver.Enabled = False
        TestFormMain.Arrange("........111")
        ' Once the game has ended, even a group of three is not selected.
        wForm.Tap(10, 11)
        Assert.Equal({"........111"}, TestFormMain.Grid(1))
        Assert.Equal(0, ValeurCoup)
        wForm.Dispose()
    End Sub

End Class
