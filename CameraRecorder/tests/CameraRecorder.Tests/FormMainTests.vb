Imports Flag = CameraRecorder.FichierCamera.Enregistrement.EnumFlag

''' <summary>
''' La fenêtre principale (instance par défaut, comme au démarrage du programme) ouverte sous Xvfb
''' sur un fichier caméra enregistré, nommé dans Settings.xml : dix images à 10 images par seconde
''' depuis _Debut, un signet sur la 3e et un sur la 8e.
''' </summary>
Partial Public Class FormMainTests
    Implements IDisposable

    ''' <summary>
    ''' The GUID in "N" format (no hyphens) gives each test instance its own folder, deleted
    ''' recursively in Dispose.
    ''' </summary>
    Private ReadOnly _Dossier As String = IO.Path.Combine(IO.Path.GetTempPath(), "FormMainTests" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Settings file in the program's data folder, the one Parametres.Lire and Ecrire use; the
    ''' Quitter test deletes it.
    ''' </summary>
    Private ReadOnly _FichierParametres As String = IO.Path.Combine(Fonctions.Fichier.ObtenirRepertoireData(), "Settings.xml")
    ''' <summary>
    ''' Images fall at _Debut + 100 ms × i for i = 0..9, so the last one is at +900 ms.
    ''' </summary>
    Private ReadOnly _Debut As New Date(2026, 12, 15, 10, 0, 0)
    ''' <summary>
    ''' The UI culture is saved here and restored in Dispose, because the language test changes it.
    ''' </summary>
    Private ReadOnly _Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentUICulture
    Private ReadOnly _Fenetre As FormMain

    Public Sub New()
        Dim Fichier As String = IO.Path.Combine(_Dossier, "course.cam")
        IO.Directory.CreateDirectory(_Dossier)
        LibererPrincipale()

        ' The file is written and closed before the form opens it, so the form reads a finished
        ' recording.
        Dim Enregistreur As New FichierCamera
        Enregistreur.Ouvrir(Fichier, IO.FileMode.Create)
        Enregistreur.Enregistrer = True
        ' Ten JPEG images 100 ms apart, from FichierCameraTests.Jpeg(i).
        Enregistreur.EnregistrerImagesRecues(Enumerable.Range(0, 10).Select(
            Function(i) New Camera.ImageRecue(_Debut.AddMilliseconds(100 * i), FichierCameraTests.Jpeg(i))).ToArray())
        ' Bookmarks on the images at +200 ms and +700 ms, which are the 3rd and 8th images.
        Enregistreur.ModifierSignet(_Debut.AddMilliseconds(200), Flag.Signet)
        Enregistreur.ModifierSignet(_Debut.AddMilliseconds(700), Flag.Signet)
        Enregistreur.Fermer()

        Dim Reglage As Parametres = Parametres.Lire()
        Reglage.FichierCamera = Fichier
        ' With the Tout filter, both bookmarks show as grid rows.
        Reglage.FiltrerEnregistrement = Flag.Tout
        Parametres.Ecrire(Reglage)

        ' The default instance is shown and DoEvents lets it load the file named in the settings.
        _Fenetre = Principale
        _Fenetre.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        LibererPrincipale()
        ' The culture is restored after the form is released, so a later test starts with the
        ' original language.
        Threading.Thread.CurrentThread.CurrentUICulture = _Culture
        IO.Directory.Delete(_Dossier, True)
    End Sub

    <Fact>
    Public Sub FormMain_ParcourtUnFichierEnregistre()
        ' Le fichier nommé dans les paramètres est ouvert sur sa dernière image.
        Assert.Equal(2, _Fenetre.dgvEnregistrementsFiltres.RowCount)
        ' Image indices start at 1, so 10 is the last of the ten images.
        Assert.Equal(10, _Fenetre.tbIndexImage.Value)
        Assert.Equal(10, _Fenetre.Recherche.Index)
        Assert.NotNull(_Fenetre.pbImage.Image)

        _Fenetre.btDebut.PerformClick()
        _Fenetre.tsmiAvancerImage.PerformClick()
        ' Start, then one step forward gives index 2, the image at +100 ms.
        Assert.Equal(2, _Fenetre.Recherche.Index)
        Assert.Equal(_Debut.AddMilliseconds(100), _Fenetre.dtDateHeureJour.Value)

        ' Une ligne de la liste affiche son image.
        _Fenetre.dgvEnregistrementsFiltres.Rows(1).Selected = True
        ' The second row is the +700 ms bookmark, that is i = 7, so index 8.
        Assert.Equal(8, _Fenetre.Recherche.Index)

        _Fenetre.chkSignet.Checked = False
        ' Unchecking the Signet filter hides both rows, since every record is a bookmark.
        Assert.Equal(0, _Fenetre.dgvEnregistrementsFiltres.RowCount)

        ' L'image rend les clics à qui s'y abonne.
        Dim Souris As New List(Of String)
        AddHandler _Fenetre.pbImage.MouseDown, Sub() Souris.Add("appui")
        AddHandler _Fenetre.pbImage.MouseUp, Sub() Souris.Add("relache")
        Cliquer(_Fenetre.pbImage, New Point(10, 10))
        Assert.Equal({"appui", "relache"}, Souris)

        _Fenetre.tsmiPleineLargeur.PerformClick()
        ' Full width sets zoom to the integer percent of the box width over the 320-pixel image
        ' width; for example 640 / 320 gives 200.
        Assert.Equal(_Fenetre.pbImage.Width * 100 \ 320, _Fenetre.pbImage.Zoom)
        _Fenetre.tsmiTailleReelle.PerformClick()
        Assert.Equal(100, _Fenetre.pbImage.Zoom)
    End Sub

    <Fact>
    Public Sub Options_OKEnregistreLesValeursSaisies_AnnulerNon()
        Dialoguer(Of FormOptions)(AddressOf _Fenetre.tsmiOptions.PerformClick,
                                  Sub(Options)
                                      Options.numAvantDetection.Value = 700
                                      Options.chkEnregistrementTranspondeur.Checked = False
                                      Options.btOK.PerformClick()
                                  End Sub)
        Assert.Equal(700, _Fenetre.Parametres.MemoireTamponAvantPassage)
        Assert.False(_Fenetre.Parametres.EnregistrementTranspondeur)
        ' Le canal 10 garde son délai.
        Assert.Equal(200, _Fenetre.Parametres.DifferencesTranspondeurManque(9))
        ' OK saves the new value in memory, in the open camera file and in Settings.xml.
        Assert.Equal(700, _Fenetre.FichierCamera.MemoireTamponAvantPassage)
        Assert.Equal(700, Parametres.Lire().MemoireTamponAvantPassage)

        Dialoguer(Of FormOptions)(AddressOf _Fenetre.tsmiOptions.PerformClick,
                                  Sub(Options)
                                      Options.numAvantDetection.Value = 300
                                      Options.btAnnuler.PerformClick()
                                  End Sub)
        ' Cancel discards the 300 that was typed; 700 stays.
        Assert.Equal(700, _Fenetre.Parametres.MemoireTamponAvantPassage)
    End Sub

    <Fact>
    Public Sub Quitter_OuiEnregistreLesParametresEtLesColonnes_NonGardeLaFenetre()
        Dim Colonnes As String = IO.Path.Combine(Fonctions.Fichier.ObtenirRepertoireData(), "ColumnsTemplate.xml")
        ' The settings file is deleted first, so its existence afterwards shows whether quitting
        ' wrote it.
        IO.File.Delete(_FichierParametres)

        ' Answering No keeps the form and writes nothing.
        RepondreMessage(AddressOf _Fenetre.tsmiQuitter.PerformClick, "No")
        Assert.True(_Fenetre.Visible)
        Assert.False(IO.File.Exists(_FichierParametres))

        ' Yes closes and disposes the form, which writes the settings, with the camera file path,
        ' and ColumnsTemplate.xml.
        RepondreMessage(AddressOf _Fenetre.tsmiQuitter.PerformClick, "Yes")
        Assert.True(_Fenetre.IsDisposed)
        Assert.Equal(IO.Path.Combine(_Dossier, "course.cam"), Parametres.Lire().FichierCamera)
        Assert.True(IO.File.Exists(Colonnes))
    End Sub

    <Fact>
    Public Sub Langue_LeFrancaisChangeLesMenusEtLesParametres()
        ' The French item is found by its Tag "fr"; Single throws if there is none or more than
        ' one.
        Dim Francais As ToolStripItem = _Fenetre.tsmiLangue.DropDownItems.Cast(Of ToolStripItem)().Single(Function(Item) CStr(Item.Tag) = "fr")
        Francais.PerformClick()
        Assert.Equal("Fichier", _Fenetre.tsmiFichier.Text)
        Assert.Equal("fr", _Fenetre.Parametres.Langue)
        Assert.Equal("fr", Parametres.Lire().Langue)
    End Sub

    <Fact>
    Public Sub Lecture_AvanceJusquALaDerniereImage_StopLArrete()
        _Fenetre.btDebut.PerformClick()
        _Fenetre.tsmiLecture.PerformClick()
        ' Playback has started once index 3 is reached; after Stop the index must not move for 500
        ' ms.
        Assert.True(Pomper(Function() _Fenetre.Recherche.Index >= 3))
        _Fenetre.tsmiStop.PerformClick()
        Dim Index As Integer = _Fenetre.Recherche.Index
        Pomper(Function() False, 500)
        Assert.Equal(Index, _Fenetre.Recherche.Index)

        _Fenetre.tsmiLecture.PerformClick()
        ' Playback from index 3 stops by itself at the last image, unchecking Lecture and leaving
        ' index 10.
        Assert.True(Pomper(Function() Not _Fenetre.tsmiLecture.Checked))
        Assert.Equal(10, _Fenetre.Recherche.Index)
    End Sub

    <Fact>
    Public Sub DateOuTempsEcouleTape_AfficheLImageLaPlusProche()
        ' 10:00:00.430 : l'image de 400 ms, la 5e.
        Taper(_Fenetre.dtDateHeureJour, "15122026100000430")
        ' 430 ms is closest to the image at 400 ms (i = 4), so index 5.
        Assert.Equal(5, _Fenetre.Recherche.Index)
        ' 0,68 s après la synchronisation (la première image) : la 8e.
        Taper(_Fenetre.tsTempsEcoule, "0000000680")
        ' 680 ms is closest to 700 ms (i = 7), so index 8.
        Assert.Equal(8, _Fenetre.Recherche.Index)
        ' Le 31 février n'existe pas : l'image affichée reste.
        Taper(_Fenetre.dtDateHeureJour, "31022026100000100")
        ' An impossible date is not applied, so index 8 stays.
        Assert.Equal(8, _Fenetre.Recherche.Index)
    End Sub

    <Fact>
    Public Sub ModesDEnregistrement_ReglentLeFichierCameraEtLesParametres()
        ' After one click on each mode, the expected state is continuous off and both detections
        ' on, in the settings and in FichierCamera alike; motion detection also turns on at the
        ' camera.
        _Fenetre.tsmiEnContinu.PerformClick()
        _Fenetre.tsmiDetectionSystemeChronometrage.PerformClick()
        _Fenetre.tsmiDetectionMouvement.PerformClick()
        With _Fenetre.Parametres
            Assert.Equal({False, True, True}, {.EnregistrerEnContinu, .EnregistrerDetectionSystemeChronometrage, .EnregistrerDetectionMouvement})
        End With
        With _Fenetre.FichierCamera
            Assert.Equal({False, True, True}, {.EnregistrerEnContinu, .EnregistrerDetectionSystemeChronometrage, .EnregistrerDetectionMouvement})
        End With
        Assert.True(_Fenetre.Camera.ActiverDetectionMouvements)
    End Sub

End Class
