Imports System.Reflection
Imports Flag = CameraRecorder.FichierCamera.Enregistrement.EnumFlag

''' <summary>
''' FormMain relié comme au démarrage aux appareils de remplacement (caméra, chronomètre, bouton
''' poussoir), derrière la vérification de licence : l'enregistrement est activé avant la première
''' image, ce qui repousse de 5 à 15 minutes le contrôle de licence de FichierCamera.
''' </summary>
Public Class FormMainConnexionsTests

    ''' <summary>Traite les messages de la fenêtre jusqu'à ce que la condition soit vraie.</summary>
    Private Shared Function Pomper(Condition As Func(Of Boolean)) As Boolean
        Return Attendre(Function()
                            Application.DoEvents()
                            Return Condition()
                        End Function, 15000)
    End Function

    ''' <summary>Les enregistrements du fichier caméra qui portent ce drapeau.</summary>
    Private Shared Function Enregistrements(Fenetre As FormMain, Drapeau As Flag) As FichierCamera.Enregistrement()
        Return Enumerable.Range(0, Fenetre.FichierCamera.NombreEnregistrementsFiltres).Select(Function(i) Fenetre.FichierCamera(i)).Where(Function(e) e IsNot Nothing AndAlso (e.Flag And Drapeau) <> 0).ToArray()
    End Function

    <Fact>
    Public Sub FormMain_EnregistreMouvementsPassagesEtBoutonPoussoir()
        Dim Dossier As String = IO.Path.Combine(IO.Path.GetTempPath(), "FormMainConnexions" & Guid.NewGuid().ToString("N"))
        Dim Reglages As String = IO.Path.Combine(Fonctions.Fichier.ObtenirRepertoireData(), "Settings.xml")
        Dim PortCamera As Integer = PortLibre()
        Dim PortChronometre As Integer = PortLibre()
        Dim Camera As Process = Nothing, Chronometre As Process = Nothing, Paire As Process = Nothing, Bouton As Process = Nothing
        Dim Fenetre As FormMain = Nothing
        IO.Directory.CreateDirectory(Dossier)
        IO.File.Delete(Reglages)
        Try
            Camera = DemarrerStandIn("camera", "CameraSimulee", PortCamera & " root secret")
            Camera.StandardOutput.ReadLine()
            Chronometre = DemarrerStandIn("chronometre", "ChronometreSimule", "tcp " & PortChronometre)
            Assert.Equal("pret", Chronometre.StandardOutput.ReadLine())
            Paire = DemarrerPairePty("/tmp/ttyBoutonFormMain", "/tmp/ttyBoutonFormMainSimule")
            Bouton = DemarrerStandIn("boutonpoussoir", "BoutonPoussoirSimule", "/tmp/ttyBoutonFormMainSimule")

            Dim Reglage As Parametres = Parametres.Lire()
            Reglage.AdresseIp = "127.0.0.1:" & PortCamera
            Reglage.MotPasse = "secret"
            Reglage.ImagesSeconde = 10
            Reglage.Resolution = "320x240"
            Reglage.FichierCamera = IO.Path.Combine(Dossier, "course.cam")
            Reglage.FiltrerEnregistrement = Flag.Tout
            Reglage.EnregistrerEnContinu = False
            Reglage.EnregistrerDetectionSystemeChronometrage = True
            Reglage.EnregistrerDetectionMouvement = True
            ' La moitié haute de l'image simulée, où une barre se déplace.
            Reglage.RectangleDetectionMouvements = New Rectangle(0, 0, 320, 120)
            Reglage.MemoireTamponAvantPassage = 300
            Reglage.MemoireTamponApresPassage = 300
            Reglage.ChronometreConnexion.Activer = True
            Reglage.ChronometreConnexion.UtiliserPortSerie = False
            Reglage.ChronometreConnexion.AdresseIP = "127.0.0.1"
            Reglage.ChronometreConnexion.PortDistant = PortChronometre
            Reglage.ActiverBoutonPoussoir = True
            Reglage.PortSerieBoutonPoussoir = "/tmp/ttyBoutonFormMain"
            Parametres.Ecrire(Reglage)

            Fenetre = Global.CameraRecorder.My.MyProject.Forms.FormMain
            Fenetre.Show()
            Application.DoEvents()
            Fenetre.FichierCamera.Enregistrer = True
            ' Ce que fait la fermeture de l'écran de démarrage, après la vérification de licence.
            For Each Methode As String In {"OuvrirConnexionCamera", "OuvrirConnexionBoutonPoussoir", "OuvrirConnexionChronometre"}
                GetType(FormMain).GetMethod(Methode, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Fenetre, Nothing)
            Next

            ' Images en direct, menu Caméra actif, chronomètre et bouton connectés.
            Assert.True(Pomper(Function() Fenetre.Camera.Connexion = Syvivex.Camera.EnumConnexion.Connecte AndAlso Fenetre.pbImage.Image IsNot Nothing))
            Assert.True(Fenetre.tsbDirect.Checked)
            Assert.True(Fenetre.tsmiControleCamera.Enabled AndAlso Fenetre.tsmiSynchronisation.Enabled AndAlso Fenetre.tsmiEnregistrer.Enabled)
            Assert.Equal(New Size(320, 240), Fenetre.pbImage.Image.Size)
            Assert.True(Pomper(Function() Fenetre.Chronometre.Connexion = Syvivex.Chronometre.Systeme.EnumConnexion.Connecte))
            Assert.True(Fenetre.BoutonPoussoir.EstConnecte)

            ' Mouvement dans la zone : enregistré avec ses images avant et après.
            Assert.True(Pomper(Function() Enregistrements(Fenetre, Flag.DetectionMouvement).Length > 0))
            Assert.True(Fenetre.FichierCamera.NombreImages >= 3)

            ' Une photocellule sur le canal 5 (inactif) est ignorée, un transpondeur sur le canal 1
            ' est enregistré.
            Chronometre.StandardInput.WriteLine("photocellule 5")
            Chronometre.StandardInput.WriteLine("transpondeur 1 42")
            Assert.True(Pomper(Function() Enregistrements(Fenetre, Flag.Transpondeur).Length = 1))
            Assert.Equal(42, Enregistrements(Fenetre, Flag.Transpondeur)(0).Transpondeur)
            Assert.Empty(Enregistrements(Fenetre, Flag.Photocellule))
            Assert.True(Fenetre.dgvEnregistrementsFiltres.RowCount >= 2)

            ' En continu, un appui démarre l'enregistrement et pose un signet sur la dernière image,
            ' le relâchement l'arrête.
            Fenetre.tsmiEnContinu.PerformClick()
            Fenetre.FichierCamera.Enregistrer = False
            Bouton.StandardInput.WriteLine("appuyer")
            Assert.True(Pomper(Function() Enregistrements(Fenetre, Flag.Signet).Length = 1))
            Assert.True(Fenetre.FichierCamera.Enregistrer)
            Bouton.StandardInput.WriteLine("relacher")
            Assert.True(Pomper(Function() Not Fenetre.FichierCamera.Enregistrer))

            ' Fenêtre de contrôle : une commande part et sa réponse libère la fenêtre.
            Fenetre.tsmiControleCamera.PerformClick()
            Dim Controle As FormCameraControle = Global.CameraRecorder.My.MyProject.Forms.FormCameraControle
            Assert.True(Controle.Visible)
            Controle.btDroite.PerformClick()
            Assert.True(Controle.AttenteReponseCamera)
            Assert.True(Pomper(Function() Not Controle.AttenteReponseCamera))
            Controle.Close()

            ' Synchronisation : l'heure de la caméra est celle de ses images, et elle est réglée.
            Using Synchronisation As New FormSynchronisation
                Assert.Equal(Fenetre.DerniereImageRecue.DateHeure, Synchronisation.dtDateHeure.Value)
                Synchronisation.Show()
                Synchronisation.dtDateHeure.Value = New Date(2030, 1, 1, 12, 0, 0)
                Synchronisation.btDateHeure.PerformClick()
                Assert.True(Pomper(Function() Fenetre.DerniereImageRecue.DateHeure.Year = 2030 AndAlso Synchronisation.lblDateHeureValeur.Text.StartsWith("01 / 01 / 2030  12 : 00")))
            End Using
        Finally
            If Fenetre IsNot Nothing Then
                Fenetre.Camera.FermerConnexion()
                Fenetre.Chronometre.FermerConnexion()
                Fenetre.Chronometre.FermerFichierDonneesRecues()
                Fenetre.BoutonPoussoir.FermerConnexion()
                Fenetre.FichierCamera.Fermer()
                Fenetre.Dispose()
            End If
            Global.CameraRecorder.My.MyProject.Forms.FormMain = Nothing
            Global.CameraRecorder.My.MyProject.Forms.FormAPropos = Nothing
            Global.CameraRecorder.My.MyProject.Forms.FormCameraControle = Nothing
            For Each Processus As Process In {Camera, Chronometre, Bouton, Paire}
                Arreter(Processus)
            Next
            IO.File.Delete(Reglages)
            IO.Directory.Delete(Dossier, True)
        End Try
    End Sub

End Class
