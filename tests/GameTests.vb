Public Class GameTests

    <Fact>
    Public Sub NewGameFillsTheGridFromItsSeriesAndAPopScoresTheGroup()
        Dim wForm As New TestFormMain
        wForm.NouveauJeu(3, &H1234)
        Dim wFirst(10, 11) As Integer
        For y As Integer = 0 To 11
            For x As Integer = 0 To 10
                Assert.Equal(ClassBubble.EnumBubbleStatus.Normal, TestFormMain.Cell(x, y).Statut)
                wFirst(x, y) = TestFormMain.Cell(x, y).Color
            Next
        Next
        Assert.Null(TheGame.HitTest(11 * 20 + 12, 12))
        wForm.NouveauJeu(3, &H1234)
        For y As Integer = 0 To 11
            For x As Integer = 0 To 10
                Assert.Equal(wFirst(x, y), TestFormMain.Cell(x, y).Color)
            Next
        Next

        ' The first bubble of the bottom row that has a neighbour of its colour above it.
        Dim wX As Integer = 0
        While TestFormMain.Cell(wX, 11).Color <> TestFormMain.Cell(wX, 10).Color
            wX += 1
        End While
        wForm.Tap(wX, 11)
        Dim wCount As Integer = 0
        For y As Integer = 0 To 11
            For x As Integer = 0 To 10
                If TestFormMain.Cell(x, y).Statut = ClassBubble.EnumBubbleStatus.Selected Then wCount += 1
            Next
        Next
        Assert.True(wCount > 1)
        Assert.Equal(wCount * (wCount - 1), ValeurCoup)
        wForm.Tap(wX, 11)
        Assert.Equal(wCount * (wCount - 1), LeScore)
        Assert.Equal("Score: " & LeScore, wForm.LAB_Score.Text)
        wForm.Dispose()
    End Sub

End Class
