Namespace Fonctions
Public Class Chaine

    ''' <summary>
    ''' Retourne la valeur d'un champ : le texte entre DelimiteurDebut et DelimiteurFin qui suit le
    ''' nom du champ. Ex. : Champ = """dateTime"": " dans {"dateTime": "2020-01-01T00:00:00Z"}.
    ''' Retourne "" si le champ ou un délimiteur est absent.
    ''' </summary>
    ''' <param name="Texte">Texte dans lequel chercher.</param>
    ''' <param name="Debut">Position à partir de laquelle chercher le champ.</param>
    ''' <param name="Champ">Nom du champ.</param>
    ''' <param name="DelimiteurDebut">Délimiteur avant la valeur.</param>
    ''' <param name="DelimiteurFin">Délimiteur après la valeur.</param>
    Public Shared Function ObtenirValeurChamp(ByVal Texte As String, ByVal Debut As Integer, ByVal Champ As String, ByVal DelimiteurDebut As String, ByVal DelimiteurFin As String) As String
        Dim Position As Integer = Texte.IndexOf(Champ, Debut, StringComparison.Ordinal)
        If Position = -1 Then Return ""

        Position = Texte.IndexOf(DelimiteurDebut, Position + Champ.Length, StringComparison.Ordinal)
        If Position = -1 Then Return ""
        Position += DelimiteurDebut.Length

        Dim Fin As Integer = Texte.IndexOf(DelimiteurFin, Position, StringComparison.Ordinal)
        If Fin = -1 Then Return ""

        Return Texte.Substring(Position, Fin - Position)
    End Function

End Class
End Namespace
