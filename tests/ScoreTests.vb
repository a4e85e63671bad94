''' <summary>
''' Opens the dialogs that the menus and game over show, handling each one from a timer that
''' OnDialog starts before the modal call, and checks what they show and change: the score tables,
''' the last name, the sound setting and the game started. UseNewRegistry gives a test an empty
''' registry file, and StartProgram runs Main so that it reads that file. A second StartProgram then
''' shows what was saved. Shared values such as LeScore, DernierNom and the LesScores tables are set
''' directly before a dialog opens.
''' </summary>
Public Class ScoreTests

    ''' <summary>
    ''' Shows the game-over dialog as TimerGameOver does, types wName once the name entry appears
    ''' and presses OK. Returns the name it showed first, then the rows of any table shown after.
    ''' </summary>
    Private Shared Function GameOver(ByVal wName As String) As List(Of String)
        Dim wShown As New List(Of String)
        ' The name entry counts as ready once Panel1 is visible, and until then the timer keeps
        ' ticking.
        OnDialog(Of FormGameOver)(Function(f) f.Panel1.Visible,
            Sub(f)
                ' The name field opens with DernierNom in it.
                wShown.Add(f.TXT_Nom.Text)
                f.TXT_Nom.Text = wName
                f.BOU_Valider.PerformClick()
            End Sub)
        ' A table opens only after a score is saved, so this timer may never fire.
        Dim wTable As Timer = OnDialog(Of FormScores)(Function(f) True,
            Sub(f)
                For Each wItem As ListViewItem In f.LV_Score.Items
                    wShown.Add(wItem.Text & " " & wItem.SubItems(1).Text & " " & wItem.SubItems(2).Text)
                Next
                f.Close()
            End Sub)
        Dim wGameOver As New FormGameOver
        wGameOver.ShowDialog()
        wGameOver.Dispose()
        ' Disposing it drops the table handler when no table opened, so it cannot act on a
        ' FormScores of a later test.
        wTable.Dispose()
        Return wShown
    End Function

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
        ' 450 falls between 500 and 400, so it takes seventh place and the lowest score, 100,
        ' drops out of the ten.
        LeScore = 450
        DernierNom = "Ann"
        Dim wShown As List(Of String) = GameOver("Bob")
        wForm.Dispose()

        ' The series is shown in hex, so &HABC appears as ABC.
        Dim wTable As String() = {"P0 0 1000", "P1 1 900", "P2 2 800", "P3 3 700", "P4 4 600", "P5 5 500", "Bob ABC 450", "P6 6 400", "P7 7 300", "P8 8 200"}
        ' First comes the prefilled name, then the table rows.
        Assert.Equal(New String() {"Ann"}.Concat(wTable), wShown)
        Assert.Equal("Bob", DernierNom)

        ' Cleared so that the next start has to read the table back from the registry.
        LesScores3 = Nothing
        StartProgram()
        Assert.Equal(wTable, LesScores3.Select(Function(s) s.Nom & " " & Hex(s.Serie) & " " & s.Valeur))
        ' The 4-colour table is kept apart and stays empty.
        Assert.Null(LesScores4(0))
    End Sub

    <Fact>
    Public Sub AnEmptyNameSavesNothingAndShowsNoTable()
        UseNewRegistry()
        StartProgram()
        Dim wForm As New TestFormMain
        wForm.NouveauJeu(4, 0)
        LeScore = 30
        DernierNom = "Ann"
        ' An empty name yields only the prefilled name and no table.
        Assert.Equal({"Ann"}, GameOver(""))
        wForm.Dispose()
        Assert.Null(LesScores4(0))
        StartProgram()
        Assert.Null(LesScores4(0))
    End Sub

    <Fact>
    Public Sub TheSoundSettingIsSavedAndRestoredAtTheNextStart()
        UseNewRegistry()
        ' Both values are tried, so the restored value cannot come from a default.
        For Each wSound As Boolean In {True, False}
            StartProgram()
            Dim wForm As New TestFormMain
            Dim wBefore As Boolean = FlagSound
            ' Starts opposite to FlagSound, so the check fails if the dialog never ran.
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
            ' Changed in memory, so that only the saved value can bring wSound back at the next
            ' start.
            FlagSound = Not wSound
            StartProgram()
            Assert.Equal(wSound, FlagSound)
        Next
    End Sub

    <Fact>
    Public Sub ScoresListsATableAndRejouerReplaysTheSelectedSeries()
        Dim wForm As New TestFormMain
        ' Two rows, highest first, shown by MEN_Scores4.
        LesScores4 = {New ClassScore("Ann", &H1F2E, 300), New ClassScore("Bob", &HABC, 200)}
        Dim wRows As New List(Of String)
        OnDialog(Of FormScores)(Function(f) True,
            Sub(f)
                For Each wItem As ListViewItem In f.LV_Score.Items
                    wRows.Add(f.LAB_NombreCouleurs.Text & " " & wItem.Text & " " & wItem.SubItems(1).Text & " " & wItem.SubItems(2).Text)
                Next
                f.LV_Score.Items(1).Selected = True
                wRows.Add(CStr(f.MEN_Rejouter.Enabled))
                f.MEN_Rejouter.PerformClick()
            End Sub)
        wForm.MEN_Scores4.PerformClick()
        wForm.Dispose()
        Assert.Equal({"4 couleurs. Ann 1F2E 300", "4 couleurs. Bob ABC 200", "True"}, wRows)
        ' Replaying row 1 starts Bob's series with the 4 colours of that table.
        Assert.Equal(&HABC, TheGame.Serie)
        Assert.Equal(4, TheGame.Colors)
    End Sub

    <Fact>
    Public Sub SeriesStartsTheTypedSeriesOnCloseAndAnnulerStartsNothing()
        Dim wForm As New TestFormMain
        OnDialog(Of FormSaisieSerie)(Function(f) True,
            Sub(f)
                f.TXT_Serie.Text = "1F"
                f.OPT_Couleurs5.Checked = True
                ' Closing the window starts the game, with the typed text read as hex: 1F is 31.
                f.Close()
            End Sub)
        wForm.MEN_Series.PerformClick()
        Assert.Equal(&H1F, TheGame.Serie)
        Assert.Equal(5, TheGame.Colors)
        ' Kept to show that Annuler starts no new game.
        Dim wGame As ClassGame = TheGame
        OnDialog(Of FormSaisieSerie)(Function(f) True,
            Sub(f)
                f.TXT_Serie.Text = "2A"
                f.OPT_Couleurs3.Checked = True
                f.BOU_Annuler.PerformClick()
            End Sub)
        wForm.MEN_Series.PerformClick()
        wForm.Dispose()
        Assert.Same(wGame, TheGame)
    End Sub

End Class
