' Stand-in for the device's soft input panel (Microsoft.WindowsCE.Forms.InputPanel of the
' .NET Compact Framework). There is no soft keyboard here: Enabled is only kept.
Namespace Global.Microsoft.WindowsCE.Forms

    Public Class InputPanel
        Public Property Enabled As Boolean
    End Class

End Namespace
