Imports System.Globalization
Imports Syvivex.Fonctions

''' <summary>
''' Langues trouvées à côté de Syvivex et textes de lang.resx / lang.fr.resx (base « Syvivex.Tests.lang »).
''' </summary>
Public Class LangueResourcesTests

    <Fact>
    Public Sub Langues_DossiersDesRessourcesSatellitesPlusLAnglais()
        ' Syvivex cherche les *.resources.dll sous son propre dossier : celui des tests, puisque
        ' xunit.runner.json y coupe la copie fantôme. fr/ y tient lang.fr.resx et les ressources
        ' françaises de la plateforme de test ; aucun dossier en/.
        Dim Langues As String() = Langue.ObtenirLangues()
        Dim Noms As String() = Langue.ObtenirNomLangues()
        Assert.Contains("en", Langues)
        Assert.Single(Langues, "fr")
        Assert.Equal(Langues.OrderBy(Function(L) L), Langues)
        Assert.Equal("English", Noms(Array.IndexOf(Langues, "en")))
        Assert.Equal("Français", Noms(Array.IndexOf(Langues, "fr")))

        Assert.Equal("Langue_en_US16x16", Langue.ObtenirNomFichierDrapeau("en-US"))
        Assert.Equal("Langue_fr16x16", Langue.ObtenirNomFichierDrapeau("fr"))
    End Sub

    <Fact>
    Public Sub ObtenirTexte_CultureDemandeePuisNeutrePuisCultureParDefautPuisVide()
        Dim Assemblage As Reflection.Assembly = GetType(LangueResourcesTests).Assembly
        Dim Textes As New Fonctions.Resources(Assemblage)
        Assert.Equal("Enregistrer", Textes.ObtenirTexte("Enregistrer", New CultureInfo("fr-CA")))
        Assert.Equal("Record", Textes.ObtenirTexte("Enregistrer", New CultureInfo("de")))

        ' « Quitter » n'existe qu'en français : trouvé par la culture par défaut « fr », sinon "".
        Assert.Equal("Quitter", New Fonctions.Resources(Assemblage, "fr").ObtenirTexte("Quitter", New CultureInfo("de")))
        Assert.Equal("", Textes.ObtenirTexte("Quitter", New CultureInfo("de")))
        Assert.Equal("", Textes.ObtenirTexte("Absent", New CultureInfo("fr")))
    End Sub

End Class
