''' <summary>
''' Les paramètres dans Settings.xml (dossier des données du programme).
''' </summary>
Public Class ParametresTests

    ''' <summary>
    ''' Settings file in the program data folder, the one Parametres.Lire and Parametres.Ecrire use;
    ''' the test deletes it before and after it runs.
    ''' </summary>
    Private ReadOnly _Fichier As String = IO.Path.Combine(Fonctions.Fichier.ObtenirRepertoireData(), "Settings.xml")

    <Fact>
    Public Sub Parametres_EcritsPuisRelus_EtDefautsSansFichier()
        ' With no file present, Lire must return the defaults, including 5 images per second.
        IO.File.Delete(_Fichier)
        Dim Defauts As Parametres = Parametres.Lire()
        Assert.Equal(5, Defauts.ImagesSeconde)

        Try
            ' Each value differs from its default (text, array entries, a Rectangle, the nested
            ' chronometer connection), so the reread proves each one was written and read back.
            Defauts.AdresseIp = "127.0.0.1:8080"
            Defauts.FichierCamera = "/tmp/course.cam"
            Defauts.CanauxActifs(5) = True
            Defauts.DifferencesTranspondeurManque(3) = 750
            Defauts.RectangleDetectionMouvements = New Rectangle(10, 20, 300, 200)
            Defauts.ChronometreConnexion.Activer = True
            Parametres.Ecrire(Defauts)

            Dim Relus As Parametres = Parametres.Lire()
            Assert.Equal("127.0.0.1:8080", Relus.AdresseIp)
            Assert.Equal("/tmp/course.cam", Relus.FichierCamera)
            Assert.True(Relus.CanauxActifs(5))
            Assert.Equal(750, Relus.DifferencesTranspondeurManque(3))
            Assert.Equal(New Rectangle(10, 20, 300, 200), Relus.RectangleDetectionMouvements)
            Assert.True(Relus.ChronometreConnexion.Activer)
        Finally
            IO.File.Delete(_Fichier)
        End Try
    End Sub

End Class
