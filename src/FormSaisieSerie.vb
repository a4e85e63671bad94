' Dialog for entering a game series as hexadecimal text plus a colour count of 3, 4 or 5.
' Validation happens on closing: invalid input cancels the close, and valid input starts a game
' through TheFormMain.NouveauJeu. LeSIP is enabled on load and disabled once the close proceeds.
Option Strict Off

Public Class FormSaisieSerie
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub FormSaisieSerie_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TXT_Serie.Focus()
        LeSIP.Enabled = True
    End Sub

    Private Sub FormSaisieSerie_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim LeNombreCouleurs As Integer
        Dim LaSerie As Long

        ' Empty text starts no game; BOU_Annuler_Click clears the text so closing skips this
        ' block.
        If TXT_Serie.Text <> "" Then
            If OPT_Couleurs3.Checked Then
                LeNombreCouleurs = 3
            ElseIf OPT_Couleurs4.Checked Then
                LeNombreCouleurs = 4
            ElseIf OPT_Couleurs5.Checked Then
                LeNombreCouleurs = 5
            Else
                MsgBox("Vous devez indiquer le nombre de couleurs pour la série !", MsgBoxStyle.Exclamation)
                ' Cancelling keeps the dialog open and LeSIP enabled so the user can correct the
                ' choice.
                e.Cancel = True
                Exit Sub
            End If

            Try
                ' The "&h" prefix makes CLng read hexadecimal, e.g. "1A" gives 26; non-hex text
                ' throws.
                LaSerie = CLng("&h" & TXT_Serie.Text)
            Catch ex As Exception
                MsgBox("Vous n'avez pas saisi une série valide !", MsgBoxStyle.Exclamation)
                e.Cancel = True
                Exit Sub
            End Try

            TheFormMain.NouveauJeu(LeNombreCouleurs, LaSerie)
        End If

        LeSIP.Enabled = False

    End Sub

    Private Sub BOU_Annuler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BOU_Annuler.Click
        TXT_Serie.Text = ""
        Me.Close()
    End Sub
End Class
