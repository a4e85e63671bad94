''' <summary>
''' Paints one bubble onto a caller-supplied bitmap at Position, using the status to pick how it
''' looks. Show draws the image at index Color from the image list that matches Statut, or fills the
''' rectangle with white when the bubble is Empty. DrawRectangle outlines the same rectangle in
''' black.
''' </summary>
Public Class ClassBubble
    Public Position As Rectangle
    ''' <summary>
    ''' Index into each image list; for the Normal, Selected and Inter statuses it must be below
    ''' that list's image count.
    ''' </summary>
    Public Color As Integer
    Public Statut As EnumBubbleStatus
    Public x, y As Integer

    Private ILNormal As ImageList
    Private ILSelected As ImageList
    Private ILInter As ImageList

    Public Sub New(ByVal wRectangle As Rectangle, ByVal wILNormal As ImageList, ByVal wILSelected As ImageList, ByVal wILInter As ImageList)
        Position = wRectangle
        ' Color keeps its default of 0, so a new bubble shows the first normal image.
        Statut = EnumBubbleStatus.Normal

        ILNormal = wILNormal
        ILSelected = wILSelected
        ILInter = wILInter
    End Sub

    Public Sub Show(ByVal wBitmap As Bitmap)
        Dim Graph As Graphics
        Graph = Graphics.FromImage(wBitmap)
        Select Case Statut
            Case EnumBubbleStatus.Normal
                Graph.DrawImage(ILNormal.Images(Color), Position.Left, Position.Top)
            Case EnumBubbleStatus.Selected
                Graph.DrawImage(ILSelected.Images(Color), Position.Left, Position.Top)
            Case EnumBubbleStatus.Empty
                ' Empty ignores Color and covers the whole rectangle.
                Dim wBrush As New SolidBrush(System.Drawing.Color.White)
                Graph.FillRectangle(wBrush, Position)
                wBrush.Dispose()
            Case EnumBubbleStatus.Inter
                Graph.DrawImage(ILInter.Images(Color), Position.Left, Position.Top)
        End Select

        Graph.Dispose()
    End Sub

    Public Sub DrawRectangle(ByVal wBitmap As Bitmap)
        Dim Graph As Graphics
        Graph = Graphics.FromImage(wBitmap)
        Graph.DrawRectangle(New Pen(System.Drawing.Color.Black), Position)
        Graph.Dispose()
    End Sub

    Public Enum EnumBubbleStatus
        Normal
        Empty
        Selected
        Inter
    End Enum
End Class
