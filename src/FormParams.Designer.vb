Partial Class FormParams
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CHK_Son As System.Windows.Forms.CheckBox

    'WARNING: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.CHK_Son = New System.Windows.Forms.CheckBox
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Location = New System.Drawing.Point(-112, 20)
        Me.Panel1.Size = New System.Drawing.Size(432, 1)
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.Text = "Paramètres"
        '
        'CHK_Son
        '
        Me.CHK_Son.Location = New System.Drawing.Point(8, 32)
        Me.CHK_Son.Size = New System.Drawing.Size(56, 16)
        Me.CHK_Son.Text = "Son"
        '
        'FormParams
        '
        Me.Controls.Add(Me.CHK_Son)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Text = "Net Bubbles"

    End Sub

End Class
