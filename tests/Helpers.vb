''' <summary>
''' The main form as the program builds it, with a tap that goes through OnMouseDown to
''' FormMain_MouseDown, and the grid set and read through the bubbles that ClassGame.HitTest gives.
''' </summary>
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

    ''' <summary>
    ''' Sets the bottom rows of the grid, one string of 11 characters a row: a digit is a Normal
    ''' bubble of that colour, "." an empty cell. The rows above are emptied.
    ''' </summary>
    Public Shared Sub Arrange(ByVal ParamArray wRows() As String)
        For y As Integer = 0 To 11
            For x As Integer = 0 To 10
                Dim wRow As Integer = y - (12 - wRows.Length)
                Dim c As Char = If(wRow < 0, "."c, wRows(wRow)(x))
                Cell(x, y).Statut = If(c = "."c, ClassBubble.EnumBubbleStatus.Empty, ClassBubble.EnumBubbleStatus.Normal)
                If c <> "."c Then Cell(x, y).Color = AscW(c) - AscW("0"c)
            Next
        Next
    End Sub

    ''' <summary>
    ''' The bottom wCount rows as Arrange takes them, with "*" for a Selected bubble.
    ''' </summary>
    Public Shared Function Grid(ByVal wCount As Integer) As String()
        Dim wRows(wCount - 1) As String
        For y As Integer = 12 - wCount To 11
            For x As Integer = 0 To 10
                Dim wBubble As ClassBubble = Cell(x, y)
                Select Case wBubble.Statut
                    Case ClassBubble.EnumBubbleStatus.Normal : wRows(y - 12 + wCount) &= CStr(wBubble.Color)
                    Case ClassBubble.EnumBubbleStatus.Selected : wRows(y - 12 + wCount) &= "*"
                    Case Else : wRows(y - 12 + wCount) &= "."
                End Select
            Next
        Next
        Return wRows
    End Function
End Class

Friend Module Program

    ''' <summary>
    ''' Points the Coredll stand-in's registry at a new, empty file.
    ''' </summary>
    Public Sub UseNewRegistry()
        Environment.SetEnvironmentVariable("NETBUBBLES_REGISTRY", IO.Path.GetTempFileName())
    End Sub

    ''' <summary>
    ''' Runs wAction on the first open form of type T for which wReady holds, from a timer that
    ''' ticks in the modal loop of the code under test. A form that is not ready within ten seconds
    ''' is closed, so that the test fails instead of hanging. Disposing the timer returned drops
    ''' what has not run.
    ''' </summary>
    Public Function OnDialog(Of T As Form)(ByVal wReady As Func(Of T, Boolean), ByVal wAction As Action(Of T)) As Timer
        Dim wTimer As New Timer With {.Interval = 50}
        Dim wDeadline As Date = Now.AddSeconds(10)
        AddHandler wTimer.Tick,
            Sub()
                For Each wForm As Form In Application.OpenForms
                    If TypeOf wForm Is T AndAlso wForm.Visible Then
                        If wReady(DirectCast(CObj(wForm), T)) Then
                            wTimer.Dispose()
                            wAction(DirectCast(CObj(wForm), T))
                        ElseIf Now > wDeadline Then
                            wTimer.Dispose()
                            wForm.Close()
                        End If
                        Exit For
                    End If
                Next
            End Sub
        wTimer.Start()
        Return wTimer
    End Function

    ''' <summary>
    ''' Starts the program as its Sub Main does, and quits it once its main window is shown.
    ''' </summary>
    Public Sub StartProgram()
        OnDialog(Of FormMain)(Function(f) True, Sub(f) f.Close())
        MainModule.Main()
    End Sub
End Module
