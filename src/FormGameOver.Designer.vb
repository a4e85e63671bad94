Partial Class FormGameOver
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents BOU_Valider As System.Windows.Forms.Button
    Friend WithEvents TimerSaisie As System.Windows.Forms.Timer
    Friend WithEvents TXT_Nom As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LAB_Score As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LeMenu As System.Windows.Forms.MainMenu

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.LAB_Score = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TXT_Nom = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TimerSaisie = New System.Windows.Forms.Timer
        Me.LeMenu = New System.Windows.Forms.MainMenu
        Me.BOU_Valider = New System.Windows.Forms.Button
        '
        'LAB_Score
        '
        Me.LAB_Score.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LAB_Score.ForeColor = System.Drawing.Color.Blue
        Me.LAB_Score.Location = New System.Drawing.Point(52, 76)
        Me.LAB_Score.Size = New System.Drawing.Size(48, 16)
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Label1.Location = New System.Drawing.Point(8, 76)
        Me.Label1.Size = New System.Drawing.Size(40, 16)
        Me.Label1.Text = "Score: "
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.BOU_Valider)
        Me.Panel1.Controls.Add(Me.TXT_Nom)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(4, 96)
        Me.Panel1.Size = New System.Drawing.Size(232, 92)
        Me.Panel1.Visible = False
        '
        'TXT_Nom
        '
        Me.TXT_Nom.Location = New System.Drawing.Point(4, 64)
        Me.TXT_Nom.Size = New System.Drawing.Size(168, 20)
        Me.TXT_Nom.Text = ""
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(4, 48)
        Me.Label3.Size = New System.Drawing.Size(152, 16)
        Me.Label3.Text = "Veuillez saisir votre nom."
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.Coral
        Me.Label2.Location = New System.Drawing.Point(8, 4)
        Me.Label2.Size = New System.Drawing.Size(220, 40)
        Me.Label2.Text = "Votre score fait partie du Top 5 !"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TimerSaisie
        '
        Me.TimerSaisie.Interval = 1000
        '
        'BOU_Valider
        '
        Me.BOU_Valider.Location = New System.Drawing.Point(176, 64)
        Me.BOU_Valider.Size = New System.Drawing.Size(40, 20)
        Me.BOU_Valider.Text = "OK"
        '
        'FormGameOver
        '
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LAB_Score)
        Me.Menu = Me.LeMenu
        Me.Text = "Net Bubbles"

    End Sub

#End Region

End Class
