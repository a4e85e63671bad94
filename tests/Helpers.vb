' The main form as the program builds it, with a tap that goes through OnMouseDown to
' FormMain_MouseDown, and the grid read back through ClassGame.HitTest.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Class TestFormMain
    Inherits FormMain

    Public Sub New()
        TheFormMain = Me
    End Sub

    Public Sub Tap(ByVal x As Integer, ByVal y As Integer)
        OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, TheGame.Left + x * 20 + 12, TheGame.Top + y * 20 + 12, 0))
    End Sub

    Public Shared Function Cell(ByVal x As Integer, ByVal y As Integer) As ClassBubble
        Return TheGame.HitTest(x * 20 + 12, y * 20 + 12)
    End Function
End Class
