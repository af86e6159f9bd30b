Imports Flag = CameraRecorder.FichierCamera.Enregistrement.EnumFlag

''' <summary>
''' La fenêtre principale (instance par défaut, comme au démarrage du programme) ouverte sous Xvfb
''' sur un fichier caméra enregistré, nommé dans Settings.xml.
''' </summary>
Public Class FormMainTests

    <Fact>
    Public Sub FormMain_ParcourtUnFichierEnregistre()
        Dim Dossier As String = IO.Path.Combine(IO.Path.GetTempPath(), "FormMainTests" & Guid.NewGuid().ToString("N"))
        Dim Fichier As String = IO.Path.Combine(Dossier, "course.cam")
        Dim Reglages As String = IO.Path.Combine(Fonctions.Fichier.ObtenirRepertoireData(), "Settings.xml")
        Dim Debut As New Date(2026, 12, 15, 10, 0, 0)
        IO.Directory.CreateDirectory(Dossier)

        ' Dix images à 10 images par seconde, un signet sur la 3e et un sur la 8e.
        Dim Enregistrement As New FichierCamera
        Enregistrement.Ouvrir(Fichier, IO.FileMode.Create)
        Enregistrement.Enregistrer = True
        Enregistrement.EnregistrerImagesRecues(Enumerable.Range(0, 10).Select(
            Function(i) New Camera.ImageRecue(Debut.AddMilliseconds(100 * i), FichierCameraTests.Jpeg(i))).ToArray())
        Enregistrement.ModifierSignet(Debut.AddMilliseconds(200), Flag.Signet)
        Enregistrement.ModifierSignet(Debut.AddMilliseconds(700), Flag.Signet)
        Enregistrement.Fermer()

        Dim Reglage As Parametres = Parametres.Lire()
        Reglage.FichierCamera = Fichier
        Reglage.FiltrerEnregistrement = Flag.Tout
        Parametres.Ecrire(Reglage)

        Dim Fenetre As FormMain = Global.CameraRecorder.My.MyProject.Forms.FormMain
        Try
            Fenetre.Show()
            Application.DoEvents()

            ' Le fichier nommé dans les paramètres est ouvert sur sa dernière image.
            Assert.Equal(2, Fenetre.dgvEnregistrementsFiltres.RowCount)
            Assert.Equal(10, Fenetre.tbIndexImage.Value)
            Assert.Equal(10, Fenetre.Recherche.Index)
            Assert.NotNull(Fenetre.pbImage.Image)

            Fenetre.btDebut.PerformClick()
            Fenetre.tsmiAvancerImage.PerformClick()
            Assert.Equal(2, Fenetre.Recherche.Index)
            Assert.Equal(Debut.AddMilliseconds(100), Fenetre.dtDateHeureJour.Value)

            ' Une ligne de la liste affiche son image.
            Fenetre.dgvEnregistrementsFiltres.Rows(1).Selected = True
            Assert.Equal(8, Fenetre.Recherche.Index)

            Fenetre.chkSignet.Checked = False
            Assert.Equal(0, Fenetre.dgvEnregistrementsFiltres.RowCount)

            Fenetre.tsmiPleineLargeur.PerformClick()
            Assert.Equal(Fenetre.pbImage.Width * 100 \ 320, Fenetre.pbImage.Zoom)
            Fenetre.tsmiTailleReelle.PerformClick()
            Assert.Equal(100, Fenetre.pbImage.Zoom)
        Finally
            Fenetre.Dispose()
            Global.CameraRecorder.My.MyProject.Forms.FormMain = Nothing
            Global.CameraRecorder.My.MyProject.Forms.FormAPropos = Nothing
            IO.File.Delete(Reglages)
            IO.Directory.Delete(Dossier, True)
        End Try
    End Sub

End Class
