Imports System.Reflection
Imports Flag = CameraRecorder.FichierCamera.Enregistrement.EnumFlag
Imports Lang = CameraRecorder.My.Resources.lang

''' <summary>
''' FormMain relié comme au démarrage aux appareils de remplacement (caméra, chronomètre, bouton
''' poussoir), derrière la vérification de licence : l'enregistrement est activé avant la première
''' image, ce qui repousse de 5 à 15 minutes le contrôle de licence de FichierCamera.
''' </summary>
Public Class FormMainConnexionsTests
    Implements IDisposable

    Private ReadOnly _Dossier As String = IO.Path.Combine(IO.Path.GetTempPath(), "FormMainConnexions" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Each simulator gets its own port from PortLibre, so the camera and the timer never share
    ''' one, and a later test can ask for yet another free port when it needs one where nothing
    ''' listens.
    ''' </summary>
    Private ReadOnly _PortCamera As Integer = PortLibre()
    Private ReadOnly _PortChronometre As Integer = PortLibre()
    ''' <summary>
    ''' These four processes are started in the constructor and stopped together in Dispose, the pty
    ''' pair last, after the button simulator that uses its second end.
    ''' </summary>
    Private ReadOnly _CameraSimulee, _ChronometreSimule, _Paire, _BoutonSimule As Process
    Private ReadOnly _Fenetre As FormMain

    ''' <summary>
    ''' The steps run in a fixed order: folder, then release of the main form, then simulators, then
    ''' written settings, then the form. The form is built only after Parametres.Ecrire, so it
    ''' starts from these values.
    ''' </summary>
    Public Sub New()
        IO.Directory.CreateDirectory(_Dossier)
        LibererPrincipale()
        ' The arguments are port, user and password. The password must match Reglage.MotPasse set
        ' below, or the form cannot log in to the simulated camera.
        _CameraSimulee = DemarrerSimule("camera", "CameraSimulee", _PortCamera & " root secret")
        ' ReadLine blocks until the camera simulator writes its first line, so the form never
        ' connects to a port that is not listening yet; the text itself is not checked.
        _CameraSimulee.StandardOutput.ReadLine()
        _ChronometreSimule = DemarrerSimule("chronometre", "ChronometreSimule", "tcp " & _PortChronometre)
        ' The timer simulator must answer exactly "pret" before the settings point the form at its
        ' TCP port.
        Assert.Equal("pret", _ChronometreSimule.StandardOutput.ReadLine())
        ' The pty pair gives two linked serial paths: the form opens the first
        ' (PortSerieBoutonPoussoir below), and the button simulator writes to the second.
        _Paire = DemarrerPairePty("/tmp/ttyBoutonFormMain", "/tmp/ttyBoutonFormMainSimule")
        _BoutonSimule = DemarrerSimule("boutonpoussoir", "BoutonPoussoirSimule", "/tmp/ttyBoutonFormMainSimule")

        ' The stored settings are read and only the listed fields are overwritten, so every other
        ' field keeps its saved value.
        Dim Reglage As Parametres = Parametres.Lire()
        Reglage.AdresseIp = "127.0.0.1:" & _PortCamera
        Reglage.MotPasse = "secret"
        ' 10 images per second at 320x240; the first test checks that size on the displayed image.
        Reglage.ImagesSeconde = 10
        Reglage.Resolution = "320x240"
        Reglage.FichierCamera = IO.Path.Combine(_Dossier, "course.cam")
        ' With Flag.Tout as the filter, records of every kind appear in the grid and are seen by
        ' Enregistrements.
        Reglage.FiltrerEnregistrement = Flag.Tout
        ' Continuous recording is off and both detections are on, so records come only from
        ' motion, timer passes and the button.
        Reglage.EnregistrerEnContinu = False
        Reglage.EnregistrerDetectionSystemeChronometrage = True
        Reglage.EnregistrerDetectionMouvement = True
        ' La moitié haute de l'image simulée, où une barre se déplace.
        Reglage.RectangleDetectionMouvements = New Rectangle(0, 0, 320, 120)
        ' The same buffer before and after a pass, which is why a motion record brings several
        ' images with it.
        Reglage.MemoireTamponAvantPassage = 300
        Reglage.MemoireTamponApresPassage = 300
        ' The timer is reached over TCP on the loopback address, not over a serial port.
        Reglage.ChronometreConnexion.Activer = True
        Reglage.ChronometreConnexion.UtiliserPortSerie = False
        Reglage.ChronometreConnexion.AdresseIP = "127.0.0.1"
        Reglage.ChronometreConnexion.PortDistant = _PortChronometre
        Reglage.ActiverBoutonPoussoir = True
        Reglage.PortSerieBoutonPoussoir = "/tmp/ttyBoutonFormMain"
        Parametres.Ecrire(Reglage)

        ' Principale is the default instance, the one the program itself shows at startup.
        _Fenetre = Principale
        _Fenetre.Show()
        ' DoEvents lets the Load and Shown handlers run before Enregistrer is set and the
        ' connections open.
        Application.DoEvents()
        ' Recording is switched on before any connection opens, so it already holds when the first
        ' image arrives.
        _Fenetre.FichierCamera.Enregistrer = True
        ' Ce que fait la fermeture de l'écran de démarrage, après la vérification de licence.
        For Each Methode As String In {"OuvrirConnexionCamera", "OuvrirConnexionBoutonPoussoir", "OuvrirConnexionChronometre"}
            ' The private opening methods are invoked by name in this order: camera, button,
            ' timer. If one is renamed, GetMethod returns Nothing and Invoke throws, so the
            ' constructor fails.
            GetType(FormMain).GetMethod(Methode, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(_Fenetre, Nothing)
        Next
        ' Les premières images et le chronomètre, dont les tests ont besoin (le premier le vérifie).
        Pomper(Function() _Fenetre.pbImage.Image IsNot Nothing AndAlso _Fenetre.Chronometre.Connexion = Syvivex.Chronometre.Systeme.EnumConnexion.Connecte)
    End Sub

    ''' <summary>
    ''' The form's own connections and the timer's data file are closed before the simulators stop,
    ''' so the form does not see its peers vanish while still connected.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _Fenetre.Camera.FermerConnexion()
        _Fenetre.Chronometre.FermerConnexion()
        _Fenetre.Chronometre.FermerFichierDonneesRecues()
        _Fenetre.BoutonPoussoir.FermerConnexion()
        For Each Processus As Process In {_CameraSimulee, _ChronometreSimule, _BoutonSimule, _Paire}
            Arreter(Processus)
        Next
        ' The form is released before the folder is deleted, which lets the form let go of
        ' course.cam in that folder.
        LibererPrincipale()
        IO.Directory.Delete(_Dossier, True)
    End Sub

    ''' <summary>Les enregistrements du fichier caméra qui portent ce drapeau.</summary>
    Private Shared Function Enregistrements(Fenetre As FormMain, Drapeau As Flag) As FichierCamera.Enregistrement()
        ' Walks indices 0 to NombreEnregistrementsFiltres-1 through the default indexer and skips
        ' null entries. It tests flags with a bitwise And, so a record matches if it carries any
        ' bit of Drapeau. For example, a record flagged Transpondeur and Signet is returned for
        ' either flag.
        Return Enumerable.Range(0, Fenetre.FichierCamera.NombreEnregistrementsFiltres).Select(Function(i) Fenetre.FichierCamera(i)).Where(Function(e) e IsNot Nothing AndAlso (e.Flag And Drapeau) <> 0).ToArray()
    End Function

    <Fact>
    Public Sub FormMain_EnregistreMouvementsPassagesEtBoutonPoussoir()
        ' Images en direct, menu Caméra actif, chronomètre et bouton connectés.
        Assert.True(Pomper(Function() _Fenetre.Camera.Connexion = Syvivex.Camera.EnumConnexion.Connecte AndAlso _Fenetre.pbImage.Image IsNot Nothing))
        ' Live mode is on once images arrive, and the camera menus are enabled only with a camera
        ' connection.
        Assert.True(_Fenetre.tsbDirect.Checked)
        Assert.True(_Fenetre.tsmiControleCamera.Enabled AndAlso _Fenetre.tsmiSynchronisation.Enabled AndAlso _Fenetre.tsmiEnregistrer.Enabled)
        Assert.Equal(New Size(320, 240), _Fenetre.pbImage.Image.Size)
        Assert.True(Pomper(Function() _Fenetre.Chronometre.Connexion = Syvivex.Chronometre.Systeme.EnumConnexion.Connecte))
        Assert.True(_Fenetre.BoutonPoussoir.EstConnecte)

        ' Mouvement dans la zone : enregistré avec ses images avant et après.
        Assert.True(Pomper(Function() Enregistrements(_Fenetre, Flag.DetectionMouvement).Length > 0))
        ' At least 3 images: the motion record comes with buffered images before and after it.
        Assert.True(_Fenetre.FichierCamera.NombreImages >= 3)

        ' Une photocellule sur le canal 5 (inactif) est ignorée, un transpondeur sur le canal 1
        ' est enregistré.
        _ChronometreSimule.StandardInput.WriteLine("photocellule 5")
        ' Transponder 42 on channel 1 is active in the settings, so it must give exactly one
        ' record with that number.
        _ChronometreSimule.StandardInput.WriteLine("transpondeur 1 42")
        Assert.True(Pomper(Function() Enregistrements(_Fenetre, Flag.Transpondeur).Length = 1))
        Assert.Equal(42, Enregistrements(_Fenetre, Flag.Transpondeur)(0).Transpondeur)
        ' Asserted after the transponder arrives: the photocell written before it on channel 5
        ' left no record.
        Assert.Empty(Enregistrements(_Fenetre, Flag.Photocellule))
        ' At least two rows: the motion record and the transponder record.
        Assert.True(_Fenetre.dgvEnregistrementsFiltres.RowCount >= 2)

        ' En continu, un appui démarre l'enregistrement et pose un signet sur la dernière image,
        ' le relâchement l'arrête.
        _Fenetre.tsmiEnContinu.PerformClick()
        ' After the switch to continuous, Enregistrer is cleared by hand, so only the button press
        ' can set it again.
        _Fenetre.FichierCamera.Enregistrer = False
        _BoutonSimule.StandardInput.WriteLine("appuyer")
        ' The press both starts recording and adds a bookmark, so one Signet record and
        ' Enregistrer = True are checked together.
        Assert.True(Pomper(Function() Enregistrements(_Fenetre, Flag.Signet).Length = 1))
        Assert.True(_Fenetre.FichierCamera.Enregistrer)
        _BoutonSimule.StandardInput.WriteLine("relacher")
        Assert.True(Pomper(Function() Not _Fenetre.FichierCamera.Enregistrer))

        ' Fenêtre de contrôle : une commande part et sa réponse libère la fenêtre.
        _Fenetre.tsmiControleCamera.PerformClick()
        ' The control window is the My.Forms default instance, the same object the menu click
        ' showed.
        Dim Controle As FormCameraControle = Global.CameraRecorder.My.MyProject.Forms.FormCameraControle
        Assert.True(Controle.Visible)
        Controle.btDroite.PerformClick()
        ' AttenteReponseCamera is set as soon as the command is sent and cleared only when the
        ' camera answers.
        Assert.True(Controle.AttenteReponseCamera)
        Assert.True(Pomper(Function() Not Controle.AttenteReponseCamera))
        Controle.Close()

        ' Synchronisation : l'heure de la caméra est celle de ses images, et elle est réglée.
        Using Synchronisation As New FormSynchronisation
            ' Before any change, the dialog's date picker starts at the date of the last image
            ' received from the camera.
            Assert.Equal(_Fenetre.DerniereImageRecue.DateHeure, Synchronisation.dtDateHeure.Value)
            Synchronisation.Show()
            Synchronisation.dtDateHeure.Value = New Date(2030, 1, 1, 12, 0, 0)
            Synchronisation.btDateHeure.PerformClick()
            ' The year check on new images shows the camera clock was set. The label uses spaced
            ' separators, as in "01 / 01 / 2030  12 : 00".
            Assert.True(Pomper(Function() _Fenetre.DerniereImageRecue.DateHeure.Year = 2030 AndAlso Synchronisation.lblDateHeureValeur.Text.StartsWith("01 / 01 / 2030  12 : 00")))
        End Using
    End Sub

    <Fact>
    Public Sub ConnexionCameraEtBoutonPoussoir_OKEnregistreLesChampsEtReconnecte()
        ' Dialoguer opens the dialog through the menu and runs the given action on it, here
        ' changing rate and resolution before OK.
        Dialoguer(Of FormCamera)(AddressOf _Fenetre.tsmiConnexionCamera.PerformClick,
                                 Sub(Dialogue)
                                     Dialogue.numImages.Value = 5
                                     Dialogue.cbResolution.Text = "640x480"
                                     Dialogue.btOK.PerformClick()
                                 End Sub)
        ' OK updates both the in-memory settings and the file, and the reconnection then yields
        ' 640x480 images.
        Assert.Equal(5, _Fenetre.Parametres.ImagesSeconde)
        Assert.Equal("640x480", Parametres.Lire().Resolution)
        Assert.True(Pomper(Function() _Fenetre.pbImage.Image IsNot Nothing AndAlso _Fenetre.pbImage.Image.Size = New Size(640, 480)))

        ' Annuler laisse le bouton connecté.
        Dialoguer(Of FormBoutonPoussoir)(AddressOf _Fenetre.tsmiConnexionBoutonPoussoir.PerformClick,
                                         Sub(Dialogue) Dialogue.btAnnuler.PerformClick())
        ' Cancel changes nothing, so the existing serial connection stays up.
        Assert.True(_Fenetre.BoutonPoussoir.EstConnecte)

        Dialoguer(Of FormBoutonPoussoir)(AddressOf _Fenetre.tsmiConnexionBoutonPoussoir.PerformClick,
                                         Sub(Dialogue)
                                             ' Unchecking Activer and pressing OK saves the
                                             ' setting and also closes the button connection.
                                             Dialogue.chkActiver.Checked = False
                                             Dialogue.btOK.PerformClick()
                                         End Sub)
        Assert.False(_Fenetre.Parametres.ActiverBoutonPoussoir)
        Assert.False(Parametres.Lire().ActiverBoutonPoussoir)
        Assert.False(_Fenetre.BoutonPoussoir.EstConnecte)
    End Sub

    <Fact>
    Public Sub SystemeChronometrage_TesterDitSiLeChronometreRepond_OKEnregistreLesChamps()
        ' Annuler laisse le chronomètre connecté.
        Dialoguer(Of FormChronometre)(AddressOf _Fenetre.tsmiConnexionSystemeChronometrage.PerformClick,
                                      Sub(Dialogue) Dialogue.btAnnuler.PerformClick())
        ' Cancel leaves the timer as it was: still connected.
        Assert.True(Pomper(Function() _Fenetre.Chronometre.Connexion = Syvivex.Chronometre.Systeme.EnumConnexion.Connecte))

        Dialoguer(Of FormChronometre)(AddressOf _Fenetre.tsmiConnexionSystemeChronometrage.PerformClick,
                                      Sub(Dialogue)
                                          ' With the simulator's port, Tester reports the timer as
                                          ' found; the message starts with the resource text
                                          ' followed by CRLF.
                                          Assert.StartsWith(Lang.MessageChronometreDetecte & vbCrLf,
                                                            RepondreMessage(AddressOf Dialogue.btTester.PerformClick, "OK"))
                                          ' A fresh free port has nothing listening on it, so
                                          ' Tester must report no timer.
                                          Dialogue.numPortDistant.Value = PortLibre()
                                          Assert.StartsWith(Lang.MessageChronometrePasDetecte & vbCrLf,
                                                            RepondreMessage(AddressOf Dialogue.btTester.PerformClick, "OK"))
                                          ' The real port is put back before OK, so the
                                          ' reconnection after saving succeeds (checked at the
                                          ' end).
                                          Dialogue.numPortDistant.Value = _PortChronometre
                                          Dialogue.chkTempsCourseHeureJour.Checked = False
                                          ' Grid row 1 corresponds to CanauxActifs(1); unchecking
                                          ' it must show up in memory and in the file.
                                          Dialogue.dgvCanauxActifs.Rows(1).Cells(Dialogue.cActif.Index).Value = False
                                          Dialogue.btOK.PerformClick()
                                      End Sub)
        Assert.False(_Fenetre.Parametres.ChronometreConnexion.TempsCourseHeureJour)
        Assert.False(_Fenetre.Parametres.CanauxActifs(1))
        Assert.False(Parametres.Lire().CanauxActifs(1))
        Assert.True(Pomper(Function() _Fenetre.Chronometre.Connexion = Syvivex.Chronometre.Systeme.EnumConnexion.Connecte))
    End Sub

    <Fact>
    Public Sub DateHeure_SynchronisationManuelleEtSurImageAffichee()
        ' Une image enregistrée est affichée.
        Assert.True(Pomper(Function() _Fenetre.FichierCamera.NombreImages >= 3))
        ' btDebut moves to the first image, so Recherche is set for the "image shown"
        ' synchronisation.
        _Fenetre.btDebut.PerformClick()
        Assert.NotNull(_Fenetre.Recherche)

        Dialoguer(Of FormSynchronisation)(AddressOf _Fenetre.tsmiSynchronisation.PerformClick,
                                          Sub(Dialogue)
                                              ' Il y a 1 min 30 s que la course est partie.
                                              Taper(Dialogue.tsSynchronisationManuelle, "000130000")
                                              ' The typed "000130000" is 00:01:30.000 elapsed, so
                                              ' the sync date becomes now minus 90 s; the range
                                              ' allows one second either way.
                                              Dialogue.btSynchronisationManuelle.PerformClick()
                                              Assert.InRange(_Fenetre.FichierCamera.DateHeureSynchronisation, Date.Now.AddSeconds(-91), Date.Now.AddSeconds(-89))
                                              Assert.True(Pomper(Function() Dialogue.lblTempsEcouleValeur.Text.StartsWith("00 : 01 : 3")))

                                              ' Synchronising on the displayed image sets the sync
                                              ' date to that image's date, so elapsed time drops
                                              ' to 00:00:xx.
                                              Dialogue.btSynchronisationImageAffichee.PerformClick()
                                              Assert.Equal(_Fenetre.Recherche.DateHeure, _Fenetre.FichierCamera.DateHeureSynchronisation)
                                              Assert.True(Pomper(Function() Dialogue.lblTempsEcouleValeur.Text.StartsWith("00 : 00 : ")))
                                              Dialogue.btOK.PerformClick()
                                          End Sub)
        ' The date set in the dialog is kept after OK.
        Assert.Equal(_Fenetre.Recherche.DateHeure, _Fenetre.FichierCamera.DateHeureSynchronisation)
    End Sub

    <Fact>
    Public Sub DateHeure_AnnulerRetireLaDemandeDeSynchronisationSurPhotocellule()
        ' The current sync date is saved so it can be compared after the next photocell.
        Dim Synchronisation As Date = _Fenetre.FichierCamera.DateHeureSynchronisation
        Dialoguer(Of FormSynchronisation)(AddressOf _Fenetre.tsmiSynchronisation.PerformClick,
                                          Sub(Dialogue)
                                              ' Asking for a sync on the next photocell and then
                                              ' cancelling must drop that request.
                                              Dialogue.btSynchronisationPassageCellule.PerformClick()
                                              Dialogue.btAnnuler.PerformClick()
                                          End Sub)
        ' La photocellule suivante est enregistrée comme un passage, sans synchroniser.
        _ChronometreSimule.StandardInput.WriteLine("photocellule 1")
        ' The photocell on active channel 1 gives a normal pass record and leaves the sync date
        ' unchanged.
        Assert.True(Pomper(Function() Enregistrements(_Fenetre, Flag.Photocellule).Length = 1))
        Assert.Equal(Synchronisation, _Fenetre.FichierCamera.DateHeureSynchronisation)
    End Sub

End Class
