' Lets the user toggle sound: PreparerAffichageParametres loads the shared FlagSound into the
' checkbox, and closing writes the checkbox back to FlagSound and the registry.
Option Strict Off

Public Class FormParams
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub PreparerAffichageParametres()
        CHK_Son.Checked = FlagSound
    End Sub

    Private Sub FormParams_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        FlagSound = CHK_Son.Checked
        ' Stored as the string "1" or "0" under the value name Sound.
        SetKeyValue(HKEY_LOCAL_MACHINE, RegKeyParams, "Sound", CStr(IIf(FlagSound, "1", "0")), REG_SZ)
    End Sub

End Class
