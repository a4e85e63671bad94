Partial Class FormMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents MenuPrincipal As System.Windows.Forms.MainMenu
    Friend WithEvents MEN_Quitter As System.Windows.Forms.MenuItem
    Friend WithEvents IL_Bubbles As System.Windows.Forms.ImageList
    Friend WithEvents IL_SelBubbles As System.Windows.Forms.ImageList
    Friend WithEvents MEN_Nouveau As System.Windows.Forms.MenuItem
    Friend WithEvents MEN_Nouveau3 As System.Windows.Forms.MenuItem
    Friend WithEvents MEN_Nouveau4 As System.Windows.Forms.MenuItem
    Friend WithEvents MEN_Nouveau5 As System.Windows.Forms.MenuItem
    Friend WithEvents MEN_Series As System.Windows.Forms.MenuItem
    Friend WithEvents MEN_Options As System.Windows.Forms.MenuItem
    Friend WithEvents MEN_Parametres As System.Windows.Forms.MenuItem
    Friend WithEvents MEN_Scores As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MEN_Apropos As System.Windows.Forms.MenuItem
    Friend WithEvents LAB_Score As System.Windows.Forms.Label
    Friend WithEvents LAB_Serie As System.Windows.Forms.Label
    Friend WithEvents LAB_ValeurCoup As System.Windows.Forms.Label
    Friend WithEvents TimerGameOver As System.Windows.Forms.Timer
    Friend WithEvents MEN_Score3 As System.Windows.Forms.MenuItem
    Friend WithEvents MEN_Scores4 As System.Windows.Forms.MenuItem
    Friend WithEvents MEN_Scores5 As System.Windows.Forms.MenuItem
    Friend WithEvents IL_InterBubbles As System.Windows.Forms.ImageList

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormMain))
        Me.MenuPrincipal = New System.Windows.Forms.MainMenu
        Me.MEN_Nouveau = New System.Windows.Forms.MenuItem
        Me.MEN_Nouveau3 = New System.Windows.Forms.MenuItem
        Me.MEN_Nouveau4 = New System.Windows.Forms.MenuItem
        Me.MEN_Nouveau5 = New System.Windows.Forms.MenuItem
        Me.MEN_Scores = New System.Windows.Forms.MenuItem
        Me.MEN_Score3 = New System.Windows.Forms.MenuItem
        Me.MEN_Scores4 = New System.Windows.Forms.MenuItem
        Me.MEN_Scores5 = New System.Windows.Forms.MenuItem
        Me.MEN_Options = New System.Windows.Forms.MenuItem
        Me.MEN_Parametres = New System.Windows.Forms.MenuItem
        Me.MEN_Series = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MEN_Apropos = New System.Windows.Forms.MenuItem
        Me.MEN_Quitter = New System.Windows.Forms.MenuItem
        Me.IL_Bubbles = New System.Windows.Forms.ImageList
        Me.IL_SelBubbles = New System.Windows.Forms.ImageList
        Me.LAB_Score = New System.Windows.Forms.Label
        Me.LAB_Serie = New System.Windows.Forms.Label
        Me.LAB_ValeurCoup = New System.Windows.Forms.Label
        Me.TimerGameOver = New System.Windows.Forms.Timer
        Me.IL_InterBubbles = New System.Windows.Forms.ImageList
        Me.MenuPrincipal.MenuItems.Add(Me.MEN_Nouveau)
        Me.MenuPrincipal.MenuItems.Add(Me.MEN_Scores)
        Me.MenuPrincipal.MenuItems.Add(Me.MEN_Options)
        Me.MenuPrincipal.MenuItems.Add(Me.MEN_Quitter)
        Me.MEN_Nouveau.MenuItems.Add(Me.MEN_Nouveau3)
        Me.MEN_Nouveau.MenuItems.Add(Me.MEN_Nouveau4)
        Me.MEN_Nouveau.MenuItems.Add(Me.MEN_Nouveau5)
        Me.MEN_Nouveau.Text = "Nouveau"
        Me.MEN_Nouveau3.Text = "3 Couleurs"
        Me.MEN_Nouveau4.Text = "4 Couleurs"
        Me.MEN_Nouveau5.Text = "5 Couleurs"
        Me.MEN_Scores.MenuItems.Add(Me.MEN_Score3)
        Me.MEN_Scores.MenuItems.Add(Me.MEN_Scores4)
        Me.MEN_Scores.MenuItems.Add(Me.MEN_Scores5)
        Me.MEN_Scores.Text = "Scores"
        Me.MEN_Score3.Text = "3 Couleurs"
        Me.MEN_Scores4.Text = "4 Couleurs"
        Me.MEN_Scores5.Text = "5 Couleurs"
        Me.MEN_Options.MenuItems.Add(Me.MEN_Parametres)
        Me.MEN_Options.MenuItems.Add(Me.MEN_Series)
        Me.MEN_Options.MenuItems.Add(Me.MenuItem3)
        Me.MEN_Options.MenuItems.Add(Me.MEN_Apropos)
        Me.MEN_Options.Text = "Options"
        Me.MEN_Parametres.Text = "Paramètres"
        Me.MEN_Series.Text = "Séries"
        Me.MenuItem3.Text = "-"
        Me.MEN_Apropos.Text = "A propos de NetBubbles"
        Me.MEN_Quitter.Text = "Quitter"
        Me.IL_Bubbles.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.IL_Bubbles.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.IL_Bubbles.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.IL_Bubbles.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        Me.IL_Bubbles.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        Me.IL_Bubbles.ImageSize = New System.Drawing.Size(20, 20)
        Me.IL_SelBubbles.Images.Add(CType(resources.GetObject("resource5"), System.Drawing.Image))
        Me.IL_SelBubbles.Images.Add(CType(resources.GetObject("resource6"), System.Drawing.Image))
        Me.IL_SelBubbles.Images.Add(CType(resources.GetObject("resource7"), System.Drawing.Image))
        Me.IL_SelBubbles.Images.Add(CType(resources.GetObject("resource8"), System.Drawing.Image))
        Me.IL_SelBubbles.Images.Add(CType(resources.GetObject("resource9"), System.Drawing.Image))
        Me.IL_SelBubbles.ImageSize = New System.Drawing.Size(20, 20)
        Me.LAB_Score.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LAB_Score.ForeColor = System.Drawing.Color.Blue
        Me.LAB_Score.Location = New System.Drawing.Point(4, 4)
        Me.LAB_Score.Size = New System.Drawing.Size(84, 16)
        Me.LAB_Score.Text = "Score"
        Me.LAB_Serie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LAB_Serie.ForeColor = System.Drawing.Color.Blue
        Me.LAB_Serie.Location = New System.Drawing.Point(92, 4)
        Me.LAB_Serie.Size = New System.Drawing.Size(104, 16)
        Me.LAB_Serie.Text = "Série"
        Me.LAB_ValeurCoup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LAB_ValeurCoup.ForeColor = System.Drawing.Color.Blue
        Me.LAB_ValeurCoup.Location = New System.Drawing.Point(200, 4)
        Me.LAB_ValeurCoup.Size = New System.Drawing.Size(36, 16)
        Me.LAB_ValeurCoup.Text = "0"
        Me.LAB_ValeurCoup.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.TimerGameOver.Interval = 250
        Me.IL_InterBubbles.Images.Add(CType(resources.GetObject("resource10"), System.Drawing.Image))
        Me.IL_InterBubbles.Images.Add(CType(resources.GetObject("resource11"), System.Drawing.Image))
        Me.IL_InterBubbles.Images.Add(CType(resources.GetObject("resource12"), System.Drawing.Image))
        Me.IL_InterBubbles.Images.Add(CType(resources.GetObject("resource13"), System.Drawing.Image))
        Me.IL_InterBubbles.Images.Add(CType(resources.GetObject("resource14"), System.Drawing.Image))
        Me.IL_InterBubbles.ImageSize = New System.Drawing.Size(20, 20)
        Me.Controls.Add(Me.LAB_ValeurCoup)
        Me.Controls.Add(Me.LAB_Serie)
        Me.Controls.Add(Me.LAB_Score)
        Me.ClientSize = New System.Drawing.Size(240, 284)
        Me.Menu = Me.MenuPrincipal
        Me.Text = "Net Bubbles"

    End Sub

#End Region

End Class
