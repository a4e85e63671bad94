''' <summary>
''' Holds a grid of Cols by Rows bubbles, each 20 pixels square, with colors drawn from a random
''' sequence seeded by Serie. It renders the grid into a kept off-screen bitmap that is copied to
''' the caller's Graphics at Left, Top. HitTest locates a bubble, and Find marks its same-colored
''' group as Selected. CancelSelection or ValidateSelection then resolve that selection, MakeGravity
''' and CloseColumn compact the grid, and TestFin reports whether any playable pair is left. Every
''' change copies Statut and Color values; bubble objects never change cells.
''' </summary>
Public Class ClassGame
    ' Attributs publiques
    Public Left As Integer
    Public Top As Integer
    Public Cols As Integer
    Public Rows As Integer
    ' Attributs privés susceptibles d'être accédés
    Private _Matrix As ClassBubble(,)
    Private _Bitmap As Bitmap
    ''' <summary>
    ''' The seed of every color, so storing it is enough to rebuild the same starting board.
    ''' </summary>
    Private _Serie As Long
    Private _IsRunning As Boolean
    Private _Colors As Integer
    ' Propriétés en lecture seule
    Public ReadOnly Property Serie As Long
        Get
            Return _Serie
        End Get
    End Property
    Public ReadOnly Property IsRunning As Boolean
        Get
            Return _IsRunning
        End Get
    End Property
    Public ReadOnly Property Colors As Integer
        Get
            Return _Colors
        End Get
    End Property
    ' Initialisation de la partie
    Public Sub New(ByVal wLeft As Integer, ByVal wTop As Integer, ByVal wCols As Integer, ByVal wRows As Integer, ByVal wColors As Integer, ByVal wSerie As Long)
        Left = wLeft
        Top = wTop
        Cols = wCols
        Rows = wRows
        _Colors = wColors
        ' Each cell is 20 pixels with a 2-pixel margin on every side, so 11 columns give a bitmap
        ' 11*20+4 = 224 pixels wide.
        _Bitmap = New Bitmap((Cols * 20) + 4, (Rows * 20) + 4)
        ' establishement de la série , si la valeur du paramaètre wSerie est null alors calcul d'une serie 
        ' sinon c'est une reprise de partie 
        If wSerie = 0 Then
            ' Timer counts seconds since midnight, and assigning it to Long rounds it, so games
            ' started within the same second share a board.
            _Serie = DateAndTime.Timer
        Else
            _Serie = wSerie
        End If
        Rnd(-1)               ' permet d'avoir la meme suite avec meme serie
        Randomize(_Serie)     ' imposition de la serie au generateur aleatoire 
        Dim x As Integer
        Dim y As Integer
        ReDim _Matrix(wCols, wRows)
        Dim wBubble As ClassBubble
        Dim wRectangle As Rectangle
        ' Initialisation de la matrice des bulles
        For y = 0 To wRows - 1
            For x = 0 To wCols - 1
                wRectangle = New Rectangle((x * 20) + 2, (y * 20) + 2, 20, 20)
                wBubble = New ClassBubble(wRectangle, TheFormMain.IL_Bubbles, TheFormMain.IL_SelBubbles, TheFormMain.IL_InterBubbles)
                With wBubble
                    ' Rnd lies in [0,1), so with 3 colors Int(Rnd()*3) gives 0, 1 or 2. Cells take
                    ' successive values in row order, so changing the loop order would change the
                    ' board produced by a given serie.
                    .Color = Int(Rnd() * wColors)
                    .x = x
                    .y = y
                End With
                _Matrix(x, y) = wBubble
            Next
        Next
        _IsRunning = True
    End Sub

    ''' <summary>
    ''' Rebuilds the whole bitmap: it clears it white, draws a one-pixel black frame inside its
    ''' edges, lets every bubble paint itself, then copies the result to the form.
    ''' </summary>
    Public Sub ReDraw(ByVal wFormGraphics As Graphics)
        Dim x As Integer
        Dim y As Integer
        Dim wGraphics As Graphics = Graphics.FromImage(_Bitmap)
        wGraphics.Clear(Color.White)
        Dim wPen As New Pen(Color.Black)
        wGraphics.DrawRectangle(wPen, 0, 0, _Bitmap.Width - 1, _Bitmap.Height - 1)
        wPen.Dispose()
        wGraphics.Dispose()
        For y = 0 To Rows - 1
            For x = 0 To Cols - 1
                _Matrix(x, y).Show(_Bitmap)
            Next
        Next
        wFormGraphics.DrawImage(_Bitmap, Left, Top)
    End Sub

    ''' <summary>
    ''' Scans row by row and returns the first bubble whose Position contains the point, or Nothing
    ''' when no cell does.
    ''' </summary>
    Public Function HitTest(ByVal px As Integer, ByVal py As Integer) As ClassBubble
        Dim x As Integer
        Dim y As Integer
        Dim wBubble As ClassBubble
        For y = 0 To Rows - 1
            For x = 0 To Cols - 1
                wBubble = _Matrix(x, y)
                If wBubble.Position.Contains(px, py) Then
                    Return wBubble
                End If
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Repaints one bubble into the kept bitmap and copies the whole bitmap, so the rest of the
    ''' board must already be current there.
    ''' </summary>
    Public Sub DrawBubble(ByVal x As Integer, ByVal y As Integer, ByVal wGraphics As Graphics)
        Dim wBubble As ClassBubble = _Matrix(x, y)
        wBubble.Show(_Bitmap)
        wGraphics.DrawImage(_Bitmap, Left, Top)
    End Sub

    Public Sub DrawBubble(ByVal wBubble As ClassBubble, ByVal wGraphics As Graphics)
        wBubble.Show(_Bitmap)
        wGraphics.DrawImage(_Bitmap, Left, Top)
    End Sub

    ''' <summary>
    ''' Flood fill that marks the connected Normal bubbles of wColor as Selected and returns their
    ''' count. Marking before recursing stops double counting: for same-colored neighbours A and B,
    ''' A counts 1, B counts 1, and B's call back to A returns 0 because A is Selected, giving 2.
    ''' Drawing goes only to the bitmap.
    ''' </summary>
    Public Function Find(ByVal x As Integer, ByVal y As Integer, ByVal wColor As Integer) As Integer
        Dim wCount As Integer = 1
        If _Matrix(x, y).Color <> wColor Then Return 0
        If _Matrix(x, y).Statut <> ClassBubble.EnumBubbleStatus.Normal Then Return 0
        _Matrix(x, y).Statut = ClassBubble.EnumBubbleStatus.Selected
        _Matrix(x, y).Show(_Bitmap)
        If y > 0 Then wCount += Find(x, y - 1, wColor)
        If y < Rows - 1 Then wCount += Find(x, y + 1, wColor)
        If x > 0 Then wCount += Find(x - 1, y, wColor)
        If x < Cols - 1 Then wCount += Find(x + 1, y, wColor)
        Return wCount
    End Function

    Public Sub Refresh(ByVal wGraphics As Graphics)
        ' Rafraichissement du graphique
        wGraphics.DrawImage(_Bitmap, Left, Top)
    End Sub

    Public Sub CancelSelection(ByVal wGraphics As Graphics)
        ' Retour des bulles selectionnées en status normal
        Dim x, y As Integer
        Dim wBubble As ClassBubble
        For y = 0 To Rows - 1
            For x = 0 To Cols - 1
                wBubble = _Matrix(x, y)
                If wBubble.Statut = ClassBubble.EnumBubbleStatus.Selected Then
                    wBubble.Statut = ClassBubble.EnumBubbleStatus.Normal
                    wBubble.Show(_Bitmap)
                End If
            Next
        Next
        If Not wGraphics Is Nothing Then
            ' Rafraichissement du graphique
            wGraphics.DrawImage(_Bitmap, Left, Top)
        End If
    End Sub

    ''' <summary>
    ''' Works in two phases. Selected bubbles become Inter and are shown, then after a blocking
    ''' pause (200 ms with sound, 300 ms without) every Inter bubble becomes Empty. Passing Nothing
    ''' updates only the bitmap.
    ''' </summary>
    Public Sub ValidateSelection(ByVal wGraphics As Graphics)
        ' Retour des bulles selectionnées en status inter puis
        Dim x As Integer
        Dim y As Integer
        For y = 0 To Rows - 1
            For x = 0 To Cols - 1
                If _Matrix(x, y).Statut = ClassBubble.EnumBubbleStatus.Selected Then
                    _Matrix(x, y).Statut = ClassBubble.EnumBubbleStatus.Inter
                    _Matrix(x, y).Show(_Bitmap)
                End If
            Next
        Next
        If Not wGraphics Is Nothing Then
            ' Rafraichissement du graphique
            wGraphics.DrawImage(_Bitmap, Left, Top)
        End If
        ' Temporisation de 300 millisecondes
        If FlagSound Then
            Dim wSound As New ClassSound(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("NetBubbles.S07.wav"))
            wSound.Play()
            Threading.Thread.Sleep(200)
        Else
            Threading.Thread.Sleep(300)
        End If
        For y = 0 To Rows - 1
            For x = 0 To Cols - 1
                If _Matrix(x, y).Statut = ClassBubble.EnumBubbleStatus.Inter Then
                    _Matrix(x, y).Statut = ClassBubble.EnumBubbleStatus.Empty
                    _Matrix(x, y).Show(_Bitmap)
                End If
            Next
        Next
        If Not wGraphics Is Nothing Then
            ' Rafraichissement du graphique
            wGraphics.DrawImage(_Bitmap, Left, Top)
        End If
    End Sub

    ''' <summary>
    ''' Repeats bottom-up sweeps of column x, each moving a Normal bubble into an Empty cell just
    ''' below it, until a sweep moves nothing. It returns True if anything moved. From top, Normal,
    ''' Empty, Empty becomes Empty, Normal, Empty, then Empty, Empty, Normal, and a third sweep ends
    ''' the loop.
    ''' </summary>
    Public Function MakeGravity(ByVal x As Integer) As Boolean
        Dim wCell As ClassBubble
        Dim wCellTop As ClassBubble
        Dim y As Integer
        Dim wFlag As Boolean
        Dim wReturn As Boolean
        Do
            wFlag = False
            For y = Rows - 1 To 1 Step -1
                wCell = _Matrix(x, y)
                wCellTop = _Matrix(x, y - 1)
                ' Selected or Inter cells are neither moved nor filled, so they stop a fall.
                If (wCell.Statut = ClassBubble.EnumBubbleStatus.Empty And wCellTop.Statut = ClassBubble.EnumBubbleStatus.Normal) Then
                    wCell.Statut = wCellTop.Statut
                    wCell.Color = wCellTop.Color
                    wCell.Show(_Bitmap)
                    wCellTop.Statut = ClassBubble.EnumBubbleStatus.Empty
                    wCellTop.Show(_Bitmap)
                    wFlag = True
                    wReturn = True
                End If
            Next
        Loop While wFlag
        Return wReturn
    End Function

    ''' <summary>
    ''' While the bottom cell of column ix is Empty, shifts every column left of ix one step right
    ''' and empties column 0. It returns True if any shift happened. With bottoms Normal, Empty,
    ''' Empty, Empty and ix = 3, three shifts bring the filled column to 3 and the loop ends.
    ''' </summary>
    Public Function CloseColumn(ByVal ix As Integer) As Boolean
        Dim wBool As Boolean
        Dim wFlag As Boolean
        Dim x As Integer
        Dim y As Integer
        While _Matrix(ix, Rows - 1).Statut = ClassBubble.EnumBubbleStatus.Empty
            ' Exits when no column from ix down to 0 has a filled bottom cell, so empty columns
            ' are not shifted endlessly.
            For x = ix To 0 Step -1
                If _Matrix(x, Rows - 1).Statut <> ClassBubble.EnumBubbleStatus.Empty Then
                    wFlag = True
                    Exit For
                End If
            Next
            If wFlag = False Then Exit While
            ' Running from ix down to 1 reads each source column x - 1 before that column is
            ' itself overwritten.
            For x = ix To 1 Step -1
                For y = 0 To Rows - 1
                    _Matrix(x, y).Color = _Matrix(x - 1, y).Color
                    _Matrix(x, y).Statut = _Matrix(x - 1, y).Statut
                    _Matrix(x, y).Show(_Bitmap)
                Next
            Next
            For y = 0 To Rows - 1
                _Matrix(0, y).Statut = ClassBubble.EnumBubbleStatus.Empty
                _Matrix(0, y).Show(_Bitmap)
            Next
            wBool = True
        End While
        Return wBool
    End Function

    ''' <summary>
    ''' Returns True, and leaves IsRunning True, only while two vertically or horizontally adjacent
    ''' Normal bubbles share a color; otherwise the game ends. Exit For leaves only the inner loop,
    ''' which is why the outer loops test wFlag.
    ''' </summary>
    Public Function TestFin() As Boolean
        Dim x As Integer
        Dim y As Integer
        Dim wFlag As Boolean
        For x = 0 To Cols - 1
            If Not wFlag Then
                For y = 0 To Rows - 2
                    If (_Matrix(x, y).Statut = ClassBubble.EnumBubbleStatus.Normal And _Matrix(x, y + 1).Statut = ClassBubble.EnumBubbleStatus.Normal) Then
                        If _Matrix(x, y).Color = _Matrix(x, y + 1).Color Then wFlag = True : Exit For
                    End If
                Next
            End If
        Next
        If Not wFlag Then
            For y = 0 To Rows - 1
                If Not wFlag Then
                    For x = 0 To Cols - 2
                        If (_Matrix(x, y).Statut = ClassBubble.EnumBubbleStatus.Normal And _Matrix(x + 1, y).Statut = ClassBubble.EnumBubbleStatus.Normal) Then
                            If _Matrix(x, y).Color = _Matrix(x + 1, y).Color Then wFlag = True : Exit For
                        End If
                    Next
                End If
            Next
        End If
        _IsRunning = wFlag
        Return wFlag
    End Function

    ' Dimensions de la grille pour l'écran de 240 pixels du Pocket PC
    Public Enum EnumCols
        ''' <summary>
        ''' 11 columns make 224 pixels, which start at x 8 and reach x 232 on the 240-pixel screen.
        ''' </summary>
        szTronic = 11
    End Enum
    Public Enum EnumRows
        szTronic = 12
    End Enum
    Public Enum EnumFirstX
        szTronic = 8
    End Enum
    ' Sous les libellés, qui s'arrêtent à y 20
    Public Enum EnumFirstY
        szTronic = 24
    End Enum

End Class
