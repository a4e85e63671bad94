''' <summary>
''' Shows the high-score table for one colour count in a list view and lets the player replay the
''' game behind a chosen score. ListerScores fills the rows and stores the colour count. The replay
''' menu item is enabled only while a row is selected. When clicked, it parses that row's hex series
''' back to a number, passes the series and colour count to TheFormMain.NouveauJeu, and closes the
''' form. Each Paint draws an embedded background image, and the first activation applies list-view
''' styles through InitListView.
''' </summary>
Public Class FormScores

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Dim _FlagInitListview As Boolean
    Dim _Colors As Integer

#Region " Méthodes en public "

    ''' <summary>
    ''' Each row holds the name, the series in hexadecimal and the value. The colour count is kept
    ''' in _Colors for the replay, so this must run before the menu item is used.
    ''' </summary>
    Public Sub ListerScores(ByVal wTableau() As ClassScore, ByVal wColors As Integer)
        LAB_NombreCouleurs.Text = String.Format("{0} couleurs.", wColors)
        LV_Score.Items.Clear()
        _Colors = wColors
        ' An empty score list from LireScores is a one-slot array holding Nothing, so in that case
        ' the list view is left empty.
        If wTableau(0) Is Nothing Then Exit Sub
        Dim wLstItem As System.Windows.Forms.ListViewItem
        Dim wLstSubItem As System.Windows.Forms.ListViewItem.ListViewSubItem
        For Each wScore As ClassScore In wTableau
            wLstItem = New ListViewItem(wScore.Nom)
            wLstItem.ImageIndex = 0
            LV_Score.Items.Add(wLstItem)
            wLstSubItem = New System.Windows.Forms.ListViewItem.ListViewSubItem()
            ' Series 255 is shown as "FF". MEN_Rejouter_Click reads it back with the &h prefix.
            wLstSubItem.Text = Hex$(wScore.Serie)
            wLstItem.SubItems.Add(wLstSubItem)
            wLstSubItem = New System.Windows.Forms.ListViewItem.ListViewSubItem()
            wLstSubItem.Text = CStr(wScore.Valeur)
            wLstItem.SubItems.Add(wLstSubItem)
        Next
    End Sub

#End Region

    Private Sub FormScores_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim wStream As IO.Stream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("NetBubbles.Scores.jpg")
        Dim wBMP As New Bitmap(wStream)
        e.Graphics.DrawImage(wBMP, 0, 0)
        wBMP.Dispose()
        wStream.Close()
    End Sub

    Private Sub FormScores_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' This runs on activation, when the form is on screen, because InitListView gives the list
        ' view focus and takes its native handle from GetFocus. The flag limits it to the first
        ' activation.
        If _FlagInitListview = False Then
            InitListView(LV_Score)
            _FlagInitListview = True
        End If
    End Sub

    Private Sub FormScores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LV_Score.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
    End Sub

    Private Sub LV_Score_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LV_Score.SelectedIndexChanged
        MEN_Rejouter.Enabled = LV_Score.SelectedIndices.Count > 0
    End Sub

    Private Sub MEN_Rejouter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MEN_Rejouter.Click
        If LV_Score.SelectedIndices.Count = 0 Then Exit Sub
        Dim wLstItem As System.Windows.Forms.ListViewItem = LV_Score.Items(LV_Score.SelectedIndices(0))
        Dim wSerie As Long
        Try
            ' The "&h" prefix makes CLng read the text as hexadecimal, so "FF" becomes 255. Text
            ' that is not valid hex lands in the Catch.
            wSerie = CLng("&h" & wLstItem.SubItems(1).Text)
        Catch ex As Exception
            MsgBox(String.Format("{0} n'est pas une série valide !", wLstItem.SubItems(1).Text), MsgBoxStyle.Exclamation)
            Exit Sub
        End Try
        'Appel TheFormMain
        TheFormMain.NouveauJeu(_Colors, wSerie)
        Me.Close()
    End Sub

End Class
