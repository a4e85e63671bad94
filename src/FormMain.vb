''' <summary>
''' Runs the main window of a bubble-clearing game, where the menus start a 3-, 4- or 5-colour game
''' and open the parameters, scores, series and about dialogs. Painting shows an embedded splash
''' image until a game exists, then hands drawing to TheGame. Mouse clicks work in two steps:
''' clicking a normal bubble selects its group and shows what it is worth, and clicking a selected
''' bubble removes the group, adds that value to the score, animates gravity and closes columns. The
''' handlers share the state held in TheGame, LeScore, ValeurCoup and FlagSound, and NouveauJeu must
''' create TheGame before clicks do anything.
''' </summary>
Public Class FormMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub MEN_Quitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MEN_Quitter.Click
        Application.Exit()
    End Sub

    Private Sub FormMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' With no game yet, the labels are hidden and the splash is decoded from the resource
        ' stream on every paint, and the bitmap and stream are released each time.
        If TheGame Is Nothing Then
            Me.LAB_Score.Visible = False
            Me.LAB_ValeurCoup.Visible = False
            Me.LAB_Serie.Visible = False
            Dim LeStream As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("NetBubbles.Splash.jpg")
            Dim LeSplash As New Bitmap(LeStream)
            e.Graphics.DrawImage(LeSplash, 0, 0)
            LeSplash.Dispose()
            LeStream.Close()
        Else
            ' The surface is cleared first so that bubbles no longer in the grid do not stay on
            ' screen after Refresh redraws.
            e.Graphics.Clear(Color.White)
            Me.LAB_Score.Visible = True
            Me.LAB_ValeurCoup.Visible = True
            Me.LAB_Serie.Visible = True

            TheGame.Refresh(e.Graphics)
        End If
    End Sub

    Private Sub FormMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        Dim wSound As ClassSound
        Dim wNbBulles As Integer
        Dim wBubble As ClassBubble
        Dim wColIndex As Integer
        Dim wGraph As Graphics

        If TheGame Is Nothing Then
            Exit Sub
        End If
        If TheGame.IsRunning = False Then
            Exit Sub
        End If

        ' The click is converted to coordinates relative to the grid origin before hit testing, so
        ' a click in the form margin or on empty space returns Nothing and is ignored.
        wBubble = TheGame.HitTest(e.X - TheGame.Left, e.Y - TheGame.Top)
        If wBubble Is Nothing Then
            Exit Sub
        End If

        ' This Graphics is disposed at the end of the handler, and every branch below falls
        ' through to that Dispose.
        wGraph = Me.CreateGraphics

        ' A Normal bubble starts a new selection, replacing any earlier one, while a Selected
        ' bubble confirms the current group; any other status does nothing.
        If wBubble.Statut = ClassBubble.EnumBubbleStatus.Normal Then
            ' Nettoyage graphique de la grille
            TheGame.CancelSelection(wGraph)

            ' Recherche des bulles et sélection
            ValeurCoup = 0
            Me.AfficherValeurCoup()
            ' Find returns the size of the same-coloured group reached from the clicked cell, and
            ' a size of 1 means an isolated bubble, which is rejected with the error sound.
            wNbBulles = TheGame.Find(wBubble.x, wBubble.y, wBubble.Color)

            If wNbBulles > 1 Then
                ' Redessiner les bulles
                TheGame.Refresh(wGraph)

                ' A move is worth n*(n-1): 5 bubbles give 20, 12 give 132 and take the lower
                ' sound, while 13 give 156 and pass the 150 threshold.
                ValeurCoup = wNbBulles * (wNbBulles - 1)
                Me.AfficherValeurCoup()

                ' Son de sélection
                If ValeurCoup > 150 Then
                    wSound = New ClassSound(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("NetBubbles.S06.wav"))
                Else
                    wSound = New ClassSound(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("NetBubbles.S02.wav"))
                End If
            Else
                ' Nettoyage graphique de la grille
                TheGame.CancelSelection(wGraph)
                ValeurCoup = 0
                Me.AfficherValeurCoup()
                ' Son erreur
                wSound = New ClassSound(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("NetBubbles.S03.wav"))
            End If
            ' The sound object is built even when sound is off, and FlagSound only controls
            ' whether it plays.
            If FlagSound = True Then
                wSound.Play()
            End If
        ElseIf wBubble.Statut = ClassBubble.EnumBubbleStatus.Selected Then

            ' Effacer les bulles et descendre
            TheGame.ValidateSelection(wGraph)

            ' Score
            LeScore = LeScore + ValeurCoup
            AfficherScore()

            ValeurCoup = 0
            Me.AfficherValeurCoup()

            ' Son de destruction
            wSound = New ClassSound(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("NetBubbles.S01.wav"))


            ' Gravity is applied column by column from left to right, and each changed column is
            ' redrawn and followed by a 25 ms pause to animate the fall, blocking the UI thread
            ' meanwhile.
            For wColIndex = 0 To TheGame.Cols - 1
                If TheGame.MakeGravity(wColIndex) = True Then
                    ' Redessiner les bulles
                    TheGame.Refresh(wGraph)

                    If FlagSound = True Then
                        wSound.Play()
                    End If

                    System.Threading.Thread.Sleep(25)
                End If
            Next

            ' Son de fermeture
            wSound = New ClassSound(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("NetBubbles.S05.wav"))

            ' Column closing runs from the last column down to index 1, with the same redraw,
            ' sound and pause for each column that changed, and CloseColumn is never called with
            ' 0.
            For wColIndex = TheGame.Cols - 1 To 1 Step -1
                If TheGame.CloseColumn(wColIndex) = True Then
                    ' Redessiner les bulles
                    TheGame.Refresh(wGraph)
                    If FlagSound = True Then
                        wSound.Play()
                    End If
                    System.Threading.Thread.Sleep(25)
                End If
            Next

            ' When TestFin returns False the game is over, and the game-over dialog is opened by
            ' enabling the timer instead of from inside this mouse handler.
            If TheGame.TestFin = False Then
                If FlagSound = True Then
                    ' Son de da2
                    wSound = New ClassSound(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("NetBubbles.S04.wav"))
                    wSound.Play()
                End If
                TimerGameOver.Enabled = True
            End If
        End If
        wGraph.Dispose()

    End Sub

    Private Sub MEN_Nouveau3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MEN_Nouveau3.Click
        Me.NouveauJeu(3, 0)
    End Sub

    Private Sub MEN_Nouveau4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MEN_Nouveau4.Click
        Me.NouveauJeu(4, 0)
    End Sub

    Private Sub MEN_Nouveau5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MEN_Nouveau5.Click
        Me.NouveauJeu(5, 0)
    End Sub

    ''' <summary>
    ''' Score and move value are reset before the game object is built, so the labels show zeros,
    ''' and the grid size comes from the szTronic members of ClassGame's enums; the menus always
    ''' pass a series of 0.
    ''' </summary>
    Public Sub NouveauJeu(ByVal wColors As Integer, ByVal wSerie As Long)
        Dim wGraph As Graphics
        Cursor.Current = Cursors.WaitCursor

        ' Nettoyer le dessin
        wGraph = Me.CreateGraphics
        wGraph.Clear(Color.White)

        ' Initialiser le score
        LeScore = 0
        Me.AfficherScore()

        ' Initialiser la bulle courante et le nombre de bulles sélectionnées
        ValeurCoup = 0
        Me.AfficherValeurCoup()

        ' Traiter la série
        TheGame = New ClassGame(ClassGame.EnumFirstX.szTronic, ClassGame.EnumFirstY.szTronic, ClassGame.EnumCols.szTronic, ClassGame.EnumRows.szTronic, wColors, wSerie)
        ' The full new grid is drawn at once through a temporary Graphics that is disposed right
        ' after.
        TheGame.ReDraw(wGraph)
        wGraph.Dispose()

        Me.AfficherSerie()

        Me.LAB_Score.Visible = True
        Me.LAB_ValeurCoup.Visible = True
        Me.LAB_Serie.Visible = True

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub AfficherScore()
        Me.LAB_Score.Text = "Score: " & CStr(LeScore)
    End Sub

    Private Sub AfficherValeurCoup()
        Me.LAB_ValeurCoup.Text = CStr(ValeurCoup)
    End Sub

    Private Sub AfficherSerie()
        ' The series number is shown in hexadecimal, so a series of 255 appears as FF.
        Me.LAB_Serie.Text = "Série: " & Hex(TheGame.Serie)
    End Sub

    Private Sub MEN_Parametres_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MEN_Parametres.Click
        Dim wForm As New FormParams
        wForm.PreparerAffichageParametres()
        wForm.ShowDialog()
        wForm.Dispose()
    End Sub

    Private Sub TimerGameOver_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerGameOver.Tick
        ' The timer is switched off before the modal dialog opens, so it fires once per game end
        ' rather than reopening the dialog on every tick.
        Me.TimerGameOver.Enabled = False
        Dim wForm As New FormGameOver
        wForm.ShowDialog()
        wForm.Dispose()
    End Sub

    Private Sub MEN_Score3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MEN_Score3.Click
        Me.AfficherScores(LesScores3, 3)
    End Sub

    Private Sub MEN_Scores4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MEN_Scores4.Click
        Me.AfficherScores(LesScores4, 4)
    End Sub

    Private Sub MEN_Scores5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MEN_Scores5.Click
        Me.AfficherScores(LesScores5, 5)
    End Sub

    ''' <summary>
    ''' The score table for the given colour count is listed in a modal form, which is disposed
    ''' explicitly because ShowDialog does not dispose it on close.
    ''' </summary>
    Private Sub AfficherScores(ByVal wTableau() As ClassScore, ByVal wColors As Integer)
        Dim wForm As New FormScores
        wForm.ListerScores(wTableau, wColors)
        wForm.ShowDialog()
        wForm.Dispose()
    End Sub

    Private Sub MEN_Series_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MEN_Series.Click
        Dim wForm As New FormSaisieSerie
        wForm.ShowDialog()
        wForm.Dispose()
    End Sub

    Private Sub MEN_Apropos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MEN_Apropos.Click
        Dim wMess As String

        ' The <CRLF> markers are replaced with vbNewLine so the message box shows each item on its
        ' own line.
        wMess = Replace("NetBubbles<CRLF>Freeware VB.NET<CRLF>Par Jean Martin<CRLF>contact@mail.example<CRLF>www.site.example", "<CRLF>", vbNewLine)
        MsgBox(wMess, MsgBoxStyle.Information, "A propos de NetBubbles")
    End Sub

    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
End Class
