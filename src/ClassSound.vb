Public Class ClassSound
    ' Joue un son wav lu dans un flux (ressource incorporée)
    Private _Player As System.Media.SoundPlayer

    Public Sub New(ByVal wStream As IO.Stream)
        _Player = New System.Media.SoundPlayer(wStream)
    End Sub

    Public Sub Play()
        _Player.Play()
    End Sub
End Class
