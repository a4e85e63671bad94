Public Class ClassScore
    Implements System.IComparable
    ' Objet score
    Public Nom As String
    Public Serie As Long
    Public Valeur As Long
    ' On rajoute la capacite a trier des objets score
    Public Sub New()
    End Sub
    Public Sub New(ByVal wNom As String, ByVal wSerie As Long, ByVal wValeur As Long)
        Nom = wNom
        Serie = wSerie
        Valeur = wValeur
    End Sub
    ''' <summary>
    ''' The comparison is reversed, so Array.Sort puts the highest Valeur first. Equal scores return
    ''' 0.
    ''' </summary>
    Public Function CompareTo(ByVal x As Object) As Integer Implements System.IComparable.CompareTo
        Dim c As ClassScore = CType(x, ClassScore)
        'respect du contrat
        If c.Valeur > Me.Valeur Then Return 1
        If c.Valeur < Me.Valeur Then Return -1
        Return 0
    End Function
End Class
