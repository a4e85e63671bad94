Partial Class FormScores
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents LV_Score As System.Windows.Forms.ListView
    Friend WithEvents COL_Nom As System.Windows.Forms.ColumnHeader
    Friend WithEvents COL_Serie As System.Windows.Forms.ColumnHeader
    Friend WithEvents COL_Score As System.Windows.Forms.ColumnHeader
    Friend WithEvents IL_Images16 As System.Windows.Forms.ImageList
    Friend WithEvents LeMenu As System.Windows.Forms.MainMenu
    Friend WithEvents LAB_NombreCouleurs As System.Windows.Forms.Label
    Friend WithEvents MEN_Rejouter As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormScores))
        Me.LV_Score = New System.Windows.Forms.ListView()
        Me.COL_Nom = New System.Windows.Forms.ColumnHeader()
        Me.COL_Serie = New System.Windows.Forms.ColumnHeader()
        Me.COL_Score = New System.Windows.Forms.ColumnHeader()
        Me.IL_Images16 = New System.Windows.Forms.ImageList()
        Me.LeMenu = New System.Windows.Forms.MainMenu()
        Me.MEN_Rejouter = New System.Windows.Forms.MenuItem()
        Me.LAB_NombreCouleurs = New System.Windows.Forms.Label()
        '
        'LV_Score
        '
        Me.LV_Score.Columns.Add(Me.COL_Nom)
        Me.LV_Score.Columns.Add(Me.COL_Serie)
        Me.LV_Score.Columns.Add(Me.COL_Score)
        Me.LV_Score.FullRowSelect = True
        Me.LV_Score.Location = New System.Drawing.Point(4, 96)
        Me.LV_Score.Size = New System.Drawing.Size(232, 160)
        Me.LV_Score.SmallImageList = Me.IL_Images16
        Me.LV_Score.View = System.Windows.Forms.View.Details
        '
        'COL_Nom
        '
        Me.COL_Nom.Text = "Nom"
        Me.COL_Nom.Width = 80
        '
        'COL_Serie
        '
        Me.COL_Serie.Text = "Série"
        Me.COL_Serie.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.COL_Serie.Width = 60
        '
        'COL_Score
        '
        Me.COL_Score.Text = "Score"
        Me.COL_Score.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.COL_Score.Width = 60
        '
        'IL_Images16
        '
        Me.IL_Images16.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.IL_Images16.ImageSize = New System.Drawing.Size(16, 16)
        '
        'LeMenu
        '
        Me.LeMenu.MenuItems.Add(Me.MEN_Rejouter)
        '
        'MEN_Rejouter
        '
        Me.MEN_Rejouter.Enabled = False
        Me.MEN_Rejouter.Text = "Rejouer"
        '
        'LAB_NombreCouleurs
        '
        Me.LAB_NombreCouleurs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LAB_NombreCouleurs.Location = New System.Drawing.Point(4, 76)
        Me.LAB_NombreCouleurs.Size = New System.Drawing.Size(72, 20)
        Me.LAB_NombreCouleurs.Text = "x couleurs."
        '
        'FormScores
        '
        Me.ClientSize = New System.Drawing.Size(240, 284)
        Me.Controls.Add(Me.LAB_NombreCouleurs)
        Me.Controls.Add(Me.LV_Score)
        Me.Menu = Me.LeMenu
        Me.Text = "Net Bubbles"

    End Sub

End Class
