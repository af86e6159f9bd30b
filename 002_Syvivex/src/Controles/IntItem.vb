Namespace Controles
''' <summary>
''' Élément de liste déroulante : une valeur entière et le texte affiché pour elle.
''' </summary>
Public Class IntItem

    Public Property Valeur As Integer
    Public Property Texte As String

    Public Sub New(Valeur As Integer, Texte As String)
        Me.Valeur = Valeur
        Me.Texte = Texte
    End Sub

    ''' <summary>Texte montré par la liste déroulante.</summary>
    Public Overrides Function ToString() As String
        Return Texte
    End Function

End Class
End Namespace
