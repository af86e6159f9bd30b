#Region " Imports "

Imports System.Globalization
Imports System.Windows.Forms
Imports System.IO

#End Region

Namespace Fonctions
Public Class Langue

#Region " Constructeurs "

    Public Sub New()
    End Sub

#End Region

#Region " Fonctions "

    ''' <summary>
    ''' Retourne la liste de toutes les langues.
    ''' </summary>
    Public Shared Function ObtenirLangues() As String()
        ' Languages are the names of folders that hold satellite "*.resources.dll" files, plus
        ' "en". Each name appears once.
        Dim I As Integer
        Dim Fichiers As String()
        Dim NomLangue As String
        Dim ListeLangue As New List(Of String)

        ' La langue par défaut est TOUJOURS l'anglais
        ListeLangue.Add("en")

        ' Récupère tous les dossiers qui se retrouve dans le dossier de l'application
        Fichiers = Directory.GetFiles(My.Application.Info.DirectoryPath, "*.resources.dll", SearchOption.AllDirectories)

        ' Boucle dans tous les dossiers pour trouver les langues
        For I = 0 To Fichiers.Length - 1
            ' Récupère le nom du dossier
            NomLangue = Path.GetFileName(Path.GetDirectoryName(Fichiers(I)))

            ' Ajoute la langue si elle ne l'est pas déjà
            If Not ListeLangue.Contains(NomLangue) Then ListeLangue.Add(NomLangue)
        Next
        ' After sorting, "en" is not necessarily first.
        ListeLangue.Sort()

        ' RETOUR : Liste des langues
        Return ListeLangue.ToArray
    End Function

    ''' <summary>
    ''' Retourne une liste de toutes les langues en format texte.
    ''' </summary>
    Public Shared Function ObtenirNomLangues() As String()
        Dim I As Integer
        Dim ListeNom As New List(Of String)
        Dim Langues As String() = ObtenirLangues()

        For I = 0 To Langues.Length - 1
            ' GetCultureInfo throws CultureNotFoundException if a folder name is not a culture.
            ' Title casing turns "français" into "Français".
            ListeNom.Add(CultureInfo.InvariantCulture.TextInfo.ToTitleCase(CultureInfo.GetCultureInfo(Langues(I)).NativeName))
        Next

        Return ListeNom.ToArray
    End Function

    ''' <summary>
    ''' Retourne le nom du fichier d'image du drapeau. Aucune vérification est faite sur l'existance du drapeau.
    ''' </summary>
    ''' <param name="Langue">Langue du drapeau. Ex.: en-US</param>
    Public Shared Function ObtenirNomFichierDrapeau(ByVal Langue As String) As String
        ' For example, "en-US" becomes "Langue_en_US16x16".
        Return "Langue_" & Langue.Replace("-", "_") & "16x16"
    End Function

#End Region

End Class
End Namespace
