Public Class ScoreTests

    <Fact>
    Public Sub AQualifyingScoreIsEnteredShownAndReadBackByTheNextStart()
        UseNewRegistry()
        StartProgram()
        ' A full table, highest first as the program keeps it; the new score beats the lowest.
        LesScores3 = New ClassScore(9) {}
        For i As Integer = 0 To 9
            LesScores3(i) = New ClassScore("P" & i, i, (10 - i) * 100)
        Next
        Dim wForm As New TestFormMain
        wForm.NouveauJeu(3, &HABC)
        LeScore = 450
        DernierNom = "Ann"
        Dim wShown As New List(Of String)
        OnDialog(Of FormGameOver)(Function(f) f.Panel1.Visible,
            Sub(f)
                wShown.Add(f.TXT_Nom.Text)
                f.TXT_Nom.Text = "Bob"
                f.BOU_Valider.PerformClick()
            End Sub)
        OnDialog(Of FormScores)(Function(f) True,
            Sub(f)
                For Each wItem As ListViewItem In f.LV_Score.Items
                    wShown.Add(wItem.Text & " " & wItem.SubItems(1).Text & " " & wItem.SubItems(2).Text)
                Next
                f.Close()
            End Sub)
        Dim wGameOver As New FormGameOver
        wGameOver.ShowDialog()
        wGameOver.Dispose()
        wForm.Dispose()

        Dim wTable As String() = {"P0 0 1000", "P1 1 900", "P2 2 800", "P3 3 700", "P4 4 600", "P5 5 500", "Bob ABC 450", "P6 6 400", "P7 7 300", "P8 8 200"}
        Assert.Equal(New String() {"Ann"}.Concat(wTable), wShown)
        Assert.Equal("Bob", DernierNom)

        LesScores3 = Nothing
        StartProgram()
        Assert.Equal(wTable, LesScores3.Select(Function(s) s.Nom & " " & Hex(s.Serie) & " " & s.Valeur))
        Assert.Null(LesScores4(0))
    End Sub

    <Fact>
    Public Sub AnEmptyNameSavesNothingAndShowsNoTable()
        UseNewRegistry()
        StartProgram()
        Dim wForm As New TestFormMain
        wForm.NouveauJeu(4, 0)
        LeScore = 30
        Dim wTables As Integer = 0
        OnDialog(Of FormGameOver)(Function(f) f.Panel1.Visible,
            Sub(f)
                f.TXT_Nom.Text = ""
                f.BOU_Valider.PerformClick()
            End Sub)
        OnDialog(Of FormScores)(Function(f) True, Sub(f)
                                                      wTables += 1
                                                      f.Close()
                                                  End Sub)
        Dim wGameOver As New FormGameOver
        wGameOver.ShowDialog()
        wGameOver.Dispose()
        wForm.Dispose()
        Assert.Equal(0, wTables)
        Assert.Null(LesScores4(0))
        StartProgram()
        Assert.Null(LesScores4(0))
    End Sub

    <Fact>
    Public Sub TheSoundSettingIsSavedAndRestoredAtTheNextStart()
        UseNewRegistry()
        For Each wSound As Boolean In {True, False}
            StartProgram()
            Dim wForm As New TestFormMain
            Dim wBefore As Boolean = FlagSound
            Dim wShown As Boolean = Not FlagSound
            OnDialog(Of FormParams)(Function(f) True,
                Sub(f)
                    wShown = f.CHK_Son.Checked
                    f.CHK_Son.Checked = wSound
                    f.Close()
                End Sub)
            wForm.MEN_Parametres.PerformClick()
            wForm.Dispose()
            Assert.Equal(wBefore, wShown)
            FlagSound = Not wSound
            StartProgram()
            Assert.Equal(wSound, FlagSound)
        Next
    End Sub

End Class
