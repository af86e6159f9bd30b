' Gets translated texts from the assembly's resources under the assembly name plus ".lang",
' retrying with a default culture and finally giving an empty string.
#Region " Imports "

Imports System.Reflection
Imports System.Resources
Imports System.Globalization
Imports System.Text

#End Region

Namespace Fonctions
Public Class Resources

#Region " Variables "

    Private _Assembly As Assembly
    Private _ResourceManager As ResourceManager
    Private _CultureDefaut As CultureInfo

#End Region

#Region " Constructeur "

    Public Sub New(ByVal Assembly As Assembly, Optional ByVal CultureDefaut As String = "en")
        _Assembly = Assembly
        ' With an assembly named App, resources are looked up under the base name App.lang.
        _ResourceManager = New ResourceManager(_Assembly.GetName.Name & ".lang", _Assembly)
        _CultureDefaut = New CultureInfo(CultureDefaut)
    End Sub

#End Region

#Region " Fonctions "

    ''' <summary>
    ''' Obtient le texte dans la bonne langue.
    ''' </summary>
    ''' <param name="Nom">Nom de la ressource à traduire.</param>
    ''' <param name="Culture">Langue à utiliser.</param>
    Public Function ObtenirTexte(ByVal Nom As String, ByVal Culture As CultureInfo) As String
        Dim Texte As String = _ResourceManager.GetString(Nom, Culture)

        ' A text not found for the requested culture is retried with the default culture. If it is
        ' still missing, the caller gets an empty string, never Nothing.
        If Texte Is Nothing Then
            Texte = _ResourceManager.GetString(Nom, _CultureDefaut)
            If Texte Is Nothing Then Texte = ""
        End If

        Return Texte
    End Function

#End Region

End Class
End Namespace
