' Holds the program's entry point and its shared state. Main makes sure the settings and score
' registry keys exist, reads the sound flag and the score tables for 3, 4 and 5 colours, then runs
' the main form. The public fields are globals that the forms read and write. The list-view
' helpers reach the native control through Coredll calls, using the handle of whichever window
' currently has focus.
Imports Microsoft.WindowsCE.Forms

Module MainModule

    Private Declare Function SendMessage Lib "Coredll" Alias "SendMessageW" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Private Declare Function GetFocus Lib "Coredll" Alias "GetFocus" () As Integer
    Private Const LVM_GETEXTENDEDLISTVIEWSTYLE As Integer = &H1037 '= (LVM_FIRST + 55)
    Private Const LVM_SETEXTENDEDLISTVIEWSTYLE As Integer = &H1036 ' /* optional wParam == mask */
    Private Const LVM_SETCOLUMNWIDTH As Integer = &H1000 + 30
    Private Const LVS_EX_HEADERDRAGDROP As Integer = &H10
    Private Const LVS_EX_FULLROWSELECT As Integer = &H20
    Private Const LVS_EX_GRIDLINES As Integer = &H1

    Public TheFormMain As FormMain
    Public TheGame As ClassGame

    'Score
    Public LeScore As Integer
    Public ValeurCoup As Integer

    'Sound
    Public FlagSound As Boolean

    Public LeSIP As New InputPanel
    Public LesScores3() As ClassScore
    Public LesScores4() As ClassScore
    Public LesScores5() As ClassScore
    Public DernierNom As String

    Public Sub Main()

        ' Creating both keys first means later QueryValue calls open an existing key, even on the
        ' first run.
        CreateNewKey(HKEY_LOCAL_MACHINE, RegKeyParams)
        CreateNewKey(HKEY_LOCAL_MACHINE, RegKeyScores)

        ' Only the text "1" turns sound on. A missing value yields Nothing, which compares unequal
        ' to "1".
        FlagSound = QueryValue(HKEY_LOCAL_MACHINE, RegKeyParams, "Sound") = "1"

        LireScores("Couleurs3", LesScores3)
        LireScores("Couleurs4", LesScores4)
        LireScores("Couleurs5", LesScores5)

        TheFormMain = New FormMain()
        Application.Run(TheFormMain)

    End Sub

    ''' <summary>
    ''' The registry string holds records separated by ChrW(2), each with three ChrW(1)-separated
    ''' fields: name, series and value. For example,
    ''' "A"+ChrW(1)+"12"+ChrW(1)+"300"+ChrW(2)+"B"+ChrW(1)+"7"+ChrW(1)+"90" splits into two records
    ''' and gives two scores. A non-numeric series or value field makes CLng throw.
    ''' </summary>
    Private Sub LireScores(ByVal wRegKey As String, ByRef wLesScores() As ClassScore)
        Dim wChaine As String
        Dim wTableau() As String
        wChaine = QueryValue(HKEY_LOCAL_MACHINE, RegKeyScores, wRegKey)
        Dim wTabLigne() As String = Split(wChaine, ChrW(2))
        Dim wNbScores As Integer
        If wTabLigne.Length <= 10 Then
            wNbScores = wTabLigne.Length - 1
        Else
            wNbScores = 4
        End If
        ' ReDim sets the upper bound, so N split records give N slots. ByRef lets the new array
        ' replace the caller's.
        ReDim wLesScores(wNbScores)
        For I As Integer = 0 To wNbScores
            wTableau = Split(wTabLigne(I), ChrW(1))
            ' A record without exactly three fields leaves its slot Nothing. An empty registry
            ' value splits into one empty record, so the table becomes a single Nothing, which
            ' ListerScores checks for.
            If wTableau.Length = 3 Then
                wLesScores(I) = New ClassScore(wTableau(0), CLng(wTableau(1)), CLng(wTableau(2)))
            End If
        Next
        ' The resulting order comes from ClassScore's own comparison.
        Array.Sort(wLesScores)
    End Sub

#Region " Tri des listview "
    Public Sub LVAutosize(ByVal wLV As ListView)
        ' Focus returns True only when the list view actually took focus, which is what makes
        ' GetFocus return its handle.
        If wLV.Focus = True Then
            Dim wHand As Integer = GetFocus()
            For iColumn As Integer = 0 To wLV.Columns.Count - 1
                SendMessage(wHand, LVM_SETCOLUMNWIDTH, iColumn, -2)
            Next iColumn
        End If
    End Sub

    Public Sub InitListView(ByVal wLV As ListView)

        Dim lWndHandle As Integer
        Dim lExStyle As Integer
        wLV.Focus()
        lWndHandle = GetFocus()
        ' The current extended style is read first so that the OR keeps the bits already set.
        lExStyle = SendMessage(lWndHandle, _
                               LVM_GETEXTENDEDLISTVIEWSTYLE, _
                               0, 0)

        lExStyle = lExStyle Or _
           LVS_EX_FULLROWSELECT Or LVS_EX_GRIDLINES

        SendMessage(lWndHandle, _
                    LVM_SETEXTENDEDLISTVIEWSTYLE, _
                    0, lExStyle)

    End Sub
#End Region

    Public Const RegKeyParams As String = "Software\NetBubbles\Params"
    Public Const RegKeyScores As String = "Software\NetBubbles\Scores"

End Module
