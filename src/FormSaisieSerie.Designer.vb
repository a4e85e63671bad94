Partial Class FormSaisieSerie
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TXT_Serie As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents OPT_Couleurs3 As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_Couleurs4 As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_Couleurs5 As System.Windows.Forms.RadioButton
    Friend WithEvents TimerSIP As System.Windows.Forms.Timer
    Friend WithEvents LeMenu As System.Windows.Forms.MainMenu
    Friend WithEvents BOU_Annuler As System.Windows.Forms.Button

    'WARNING: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.TXT_Serie = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.OPT_Couleurs3 = New System.Windows.Forms.RadioButton
        Me.OPT_Couleurs4 = New System.Windows.Forms.RadioButton
        Me.OPT_Couleurs5 = New System.Windows.Forms.RadioButton
        Me.TimerSIP = New System.Windows.Forms.Timer
        Me.LeMenu = New System.Windows.Forms.MainMenu
        Me.BOU_Annuler = New System.Windows.Forms.Button
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.Text = "Saisie d'une série"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Location = New System.Drawing.Point(-108, 20)
        Me.Panel1.Size = New System.Drawing.Size(432, 1)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 28)
        Me.Label2.Size = New System.Drawing.Size(224, 28)
        Me.Label2.Text = "Veuillez saisir la série à rejouer ainsi que le nombre de couleurs."
        '
        'TXT_Serie
        '
        Me.TXT_Serie.Location = New System.Drawing.Point(52, 68)
        Me.TXT_Serie.Size = New System.Drawing.Size(116, 20)
        Me.TXT_Serie.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 68)
        Me.Label3.Size = New System.Drawing.Size(40, 16)
        Me.Label3.Text = "Série"
        '
        'OPT_Couleurs3
        '
        Me.OPT_Couleurs3.Location = New System.Drawing.Point(52, 96)
        Me.OPT_Couleurs3.Size = New System.Drawing.Size(80, 16)
        Me.OPT_Couleurs3.Text = "3 couleurs"
        '
        'OPT_Couleurs4
        '
        Me.OPT_Couleurs4.Location = New System.Drawing.Point(52, 116)
        Me.OPT_Couleurs4.Size = New System.Drawing.Size(80, 16)
        Me.OPT_Couleurs4.Text = "4 couleurs"
        '
        'OPT_Couleurs5
        '
        Me.OPT_Couleurs5.Location = New System.Drawing.Point(52, 136)
        Me.OPT_Couleurs5.Size = New System.Drawing.Size(80, 16)
        Me.OPT_Couleurs5.Text = "5 couleurs"
        '
        'TimerSIP
        '
        Me.TimerSIP.Enabled = True
        '
        'BOU_Annuler
        '
        Me.BOU_Annuler.Location = New System.Drawing.Point(164, 136)
        Me.BOU_Annuler.Text = "Annuler"
        '
        'FormSaisieSerie
        '
        Me.Controls.Add(Me.BOU_Annuler)
        Me.Controls.Add(Me.OPT_Couleurs5)
        Me.Controls.Add(Me.OPT_Couleurs4)
        Me.Controls.Add(Me.OPT_Couleurs3)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TXT_Serie)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Menu = Me.LeMenu
        Me.Text = "Net Bubbles"

    End Sub

End Class
