' Ends a game by painting the game-over image and showing LeScore. If the score earns a place in
' the ten-best table for TheGame.Colors, TimerSaisie reveals a name box prefilled with DernierNom
' and turns on LeSIP. Closing with a name inserts the score into LesScores3, LesScores4 or
' LesScores5 and writes that table to the registry. The closed handler then turns LeSIP off and,
' only when a score was stored, lists the table in FormScores.
Imports System.ComponentModel

Public Class FormGameOver

    ''' <summary>
    ''' Set only after the closing handler has stored a score, and read afterwards to decide whether
    ''' the table is shown.
    ''' </summary>
    Private _FlagEntreeScore As Boolean

    ''' <summary>
    ''' The image is read from the embedded resource on every paint and disposed, with its stream,
    ''' right after drawing, so no bitmap is kept between paints.
    ''' </summary>
    Private Sub FormGameOver_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim wStream As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("NetBubbles.GameOver.jpg")
        Dim wImage As New Bitmap(wStream)
        e.Graphics.DrawImage(wImage, 0, 0)
        wImage.Dispose()
        wStream.Close()
    End Sub

    ''' <summary>
    ''' A score qualifies when its table is empty, when it strictly beats the last and lowest entry
    ''' (200 over a lowest 150 qualifies, 150 does not), or when fewer than 10 are kept. Color
    ''' counts other than 3 to 5 never open name entry.
    ''' </summary>
    Private Sub FormGameOver_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LAB_Score.Text = LeScore
        Select Case TheGame.Colors
            Case 3
                If LesScores3(0) Is Nothing Then TimerSaisie.Enabled = True : Exit Select
                If LeScore > LesScores3(LesScores3.Length - 1).Valeur Or LesScores3.Length < 10 Then
                    TimerSaisie.Enabled = True
                End If
            Case 4
                If LesScores4(0) Is Nothing Then TimerSaisie.Enabled = True : Exit Select
                If LeScore > LesScores4(LesScores4.Length - 1).Valeur Or LesScores4.Length < 10 Then
                    TimerSaisie.Enabled = True
                End If
            Case 5
                If LesScores5(0) Is Nothing Then TimerSaisie.Enabled = True : Exit Select
                If LeScore > LesScores5(LesScores5.Length - 1).Valeur Or LesScores5.Length < 10 Then
                    TimerSaisie.Enabled = True
                End If
        End Select
    End Sub

    Private Sub TimerSaisie_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerSaisie.Tick
        ' Disabling the timer first makes the name panel appear only once.
        TimerSaisie.Enabled = False
        Panel1.Visible = True
        TXT_Nom.Text = DernierNom
        TXT_Nom.Focus()
        LeSIP.Enabled = True
    End Sub

    Private Sub FormGameOver_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' An empty name saves nothing and leaves the flag False, so no table follows.
        If TXT_Nom.Text = "" Then Exit Sub
        Dim wScore As New ClassScore(TXT_Nom.Text, TheGame.Serie, LeScore)
        Select Case TheGame.Colors
            Case 3
                AjouterScore(LesScores3, wScore)
                EnregistrerScores("Couleurs3", LesScores3)
            Case 4
                AjouterScore(LesScores4, wScore)
                EnregistrerScores("Couleurs4", LesScores4)
            Case 5
                AjouterScore(LesScores5, wScore)
                EnregistrerScores("Couleurs5", LesScores5)
            Case Else
                Exit Sub
        End Select
        DernierNom = TXT_Nom.Text
        _FlagEntreeScore = True
    End Sub

    ''' <summary>
    ''' ByRef is needed because ReDim Preserve builds a new array that must replace the caller's
    ''' table. An empty table is one slot holding Nothing and receives the score there. Otherwise
    ''' the table grows by one, is sorted highest first through ClassScore.CompareTo, and an 11th
    ''' entry, the lowest, is dropped.
    ''' </summary>
    Private Sub AjouterScore(ByRef wTableau() As ClassScore, ByVal wScore As ClassScore)

        ' est-ce que le tableau contient déjà des scores ?
        If Not (wTableau(0) Is Nothing) Then
            ' Oui le tableau contient déjà des scores
            ReDim Preserve wTableau(wTableau.Length)   '  alors redimmensionnement du tableau et conservation des elements
        End If
        wTableau(wTableau.Length - 1) = wScore
        Array.Sort(wTableau)
        If wTableau.Length > 10 Then ReDim Preserve wTableau(9)

    End Sub

    Private Sub EnregistrerScores(ByVal wRegKey As String, ByRef wTableau() As ClassScore)
        ' Sauvegarde des scores en registre sous la clé wRegKey (Couleurs3, Couleurs4, Couleurs5)
        Dim wScore As ClassScore
        Dim wValeur As String
        Dim i As Integer
        For i = 0 To wTableau.Length - 1
            wScore = wTableau(i)
            ' wValeur starts as Nothing, which compares equal to "", so Chr(2) falls only between
            ' records while Chr(1) separates name, serie and value.
            If wValeur <> "" Then wValeur &= Chr(2)
            wValeur = wValeur & wScore.Nom & Chr(1) & wScore.Serie & Chr(1) & wScore.Valeur
        Next
        SetKeyValue(HKEY_LOCAL_MACHINE, RegKeyScores, wRegKey, wValeur, REG_SZ)
    End Sub

    Private Sub FormGameOver_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        LeSIP.Enabled = False
        If _FlagEntreeScore Then
            Dim LeTableau() As ClassScore
            Select Case TheGame.Colors
                Case 3
                    LeTableau = LesScores3
                Case 4
                    LeTableau = LesScores4
                Case 5
                    LeTableau = LesScores5
            End Select
            Dim wFormScores As New FormScores
            wFormScores.ListerScores(LeTableau, TheGame.Colors)
            wFormScores.ShowDialog()
            wFormScores.Dispose()
        End If
    End Sub

    Private Sub TXT_Nom_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_Nom.GotFocus
        ' Le curseur dans le champ de saisie est placé à la fin du nom 
        ' pré affiché
        TXT_Nom.SelectionStart = TXT_Nom.Text.Length
    End Sub

    Private Sub BOU_Valider_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BOU_Valider.Click
        ' Closing runs the closing handler, which saves the name, and then the closed handler,
        ' which lists the scores.
        Me.Close()
    End Sub

End Class
