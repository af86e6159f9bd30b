Imports Syvivex.Fonctions

''' <summary>Objet sérialisé par les tests (public pour XmlSerializer, Serializable pour BinaryFormatter).</summary>
<Serializable()> Public Class FicheEssai
    Public Nom As String
    Public Duree As Long
    Public Passages As New List(Of Integer)
End Class

''' <summary>
''' Allers-retours de SerialiserXml et SerialiserBinary par fichier et par octets ; un fichier absent
''' ou illisible rend Nothing.
''' </summary>
Public Class SerialiseursTests

    Private Function Fiche() As FicheEssai
        Dim Resultat As New FicheEssai With {.Nom = "Départ é", .Duree = 93784056}
        Resultat.Passages.AddRange({3, 1, 4})
        Return Resultat
    End Function

    Private Sub VerifierFiche(Objet As Object)
        Dim Relue As FicheEssai = Assert.IsType(Of FicheEssai)(Objet)
        Assert.Equal("Départ é", Relue.Nom)
        Assert.Equal(93784056L, Relue.Duree)
        Assert.Equal(New Integer() {3, 1, 4}, Relue.Passages)
    End Sub

    <Fact>
    Public Sub Xml_AllerRetourParFichierEtParOctets_FichierAbsentOuIllisibleDonneNothing()
        Dim Fichier As String = IO.Path.GetTempFileName()
        Try
            SerialiserXml.Ecrire(Fichier, Fiche())
            VerifierFiche(SerialiserXml.Lire(Fichier, GetType(FicheEssai)))
            VerifierFiche(SerialiserXml.Lire(SerialiserXml.Ecrire(Fiche()), GetType(FicheEssai)))
            ' Lu aussi quand un autre le tient ouvert en lecture seule.
            Using Lecteur As New IO.FileStream(Fichier, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                VerifierFiche(SerialiserXml.Lire(Fichier, GetType(FicheEssai)))
            End Using
            ' Un type que XmlSerializer refuse donne Nothing.
            Assert.Null(SerialiserXml.Ecrire(New Dictionary(Of String, Integer)))

            IO.File.WriteAllText(Fichier, "pas du XML")
            Assert.Null(SerialiserXml.Lire(Fichier, GetType(FicheEssai)))
        Finally
            IO.File.Delete(Fichier)
        End Try
        Assert.Null(SerialiserXml.Lire(Fichier, GetType(FicheEssai)))
    End Sub

    <Fact>
    Public Sub Binaire_AllerRetourParFichierEtParOctets_FichierAbsentOuIllisibleDonneNothing()
        Dim Fichier As String = IO.Path.GetTempFileName()
        Try
            SerialiserBinary.Ecrire(Fichier, Fiche())
            VerifierFiche(SerialiserBinary.Lire(Fichier))
            VerifierFiche(SerialiserBinary.Lire(SerialiserBinary.Ecrire(Fiche())))
            ' Un objet non sérialisable au milieu : Nothing en octets, une erreur pour le fichier.
            Dim Melange As Object() = {Fiche(), New Threading.ManualResetEvent(False)}
            Assert.Null(SerialiserBinary.Ecrire(Melange))
            Assert.Throws(Of Runtime.Serialization.SerializationException)(Sub() SerialiserBinary.Ecrire(Fichier, Melange))

            IO.File.WriteAllText(Fichier, "pas du binaire")
            Assert.Null(SerialiserBinary.Lire(Fichier))
        Finally
            IO.File.Delete(Fichier)
        End Try
        Assert.Null(SerialiserBinary.Lire(Fichier))
    End Sub

End Class
