Imports System.Drawing.Imaging
Imports Flag = CameraRecorder.FichierCamera.Enregistrement.EnumFlag

''' <summary>
''' FichierCamera comme FormMain le conduit : un fichier .cam (index) et son .dat (images).
''' Enregistrer est mis à True avant toute image : la vérification de licence de
''' EnregistrerImagesRecues est alors repoussée de 5 à 15 minutes.
''' </summary>
Public Class FichierCameraTests
    Implements IDisposable

    ''' <summary>
    ''' A GUID in the folder name gives each test instance its own folder, and xUnit builds a new
    ''' instance of the class for every test, so no test reads another test's .cam or .dat files.
    ''' </summary>
    Private ReadOnly _Dossier As String = IO.Path.Combine(IO.Path.GetTempPath(), "FichierCameraTests" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Only the index path is kept here; the tests find its image file with
    ''' Path.ChangeExtension(..., ".dat").
    ''' </summary>
    Private ReadOnly _Fichier As String = IO.Path.Combine(_Dossier, "course.cam")
    ''' <summary>
    ''' Every image time and expected date in these tests is an offset from this value, and Images
    ''' stamps image n at 100 × n ms after it.
    ''' </summary>
    Private ReadOnly _Debut As New Date(2026, 12, 15, 10, 0, 0)
    ''' <summary>
    ''' Ouvrir returns this same object, so Dispose's Fermer closes whatever file the test opened.
    ''' </summary>
    Private ReadOnly _FichierCamera As New FichierCamera

    Public Sub New()
        ' The folder must exist before Ouvrir creates course.cam inside it.
        IO.Directory.CreateDirectory(_Dossier)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The file is closed before its folder is deleted.
        _FichierCamera.Fermer()
        IO.Directory.Delete(_Dossier, True)
    End Sub

    ''' <summary>Une image JPEG dont la couleur dépend de son numéro.</summary>
    Friend Shared Function Jpeg(Numero As Integer) As Byte()
        Using Image As New Bitmap(320, 240)
            Using g As Graphics = Graphics.FromImage(Image)
                ' The red channel is Numero × 7 Mod 256, so image 25 has red 175, and numbers 0 to
                ' 36 all get different colours; Octets comparisons can then tell which frame was
                ' found.
                g.Clear(Color.FromArgb(Numero * 7 Mod 256, 100, 200))
            End Using
            ' The tests compare stored Octets with a fresh Jpeg(n) call, so they rely on the same
            ' number always encoding to the same bytes.
            Return Fonctions.Image.ConvertirByte(Image, ImageFormat.Jpeg)
        End Using
    End Function

    ''' <summary>Images de Premiere à Derniere, une toutes les 100 ms depuis _Debut.</summary>
    Private Function Images(Premiere As Integer, Derniere As Integer) As Camera.ImageRecue()
        ' Range takes a start and a count, so Images(3, 4) yields two images, stamped 300 and 400
        ' ms after _Debut.
        Return Enumerable.Range(Premiere, Derniere - Premiere + 1).Select(
            Function(i) New Camera.ImageRecue(_Debut.AddMilliseconds(100 * i), Jpeg(i))).ToArray()
    End Function

    Private Function Ouvrir(Mode As IO.FileMode) As FichierCamera
        _FichierCamera.Ouvrir(_Fichier, Mode)
        ' Enregistrer is set after every Ouvrir through this helper; the file opened directly
        ' later on does not get it.
        _FichierCamera.Enregistrer = True
        Return _FichierCamera
    End Function

    <Fact>
    Public Sub EnregistrementContinu_ReluDepuisLeDisque()
        Dim Fichier As FichierCamera = Ouvrir(IO.FileMode.Create)
        Assert.True(Fichier.EstOuvert)
        Assert.Equal(0, Fichier.NombreImages)

        Fichier.EnregistrerImagesRecues(Images(0, 2))
        Fichier.EnregistrerImagesRecues(Images(3, 4))
        Assert.Equal(5, Fichier.NombreImages)
        ' The first recorded image, at _Debut, becomes the synchronisation time.
        Assert.Equal(_Debut, Fichier.DateHeureSynchronisation)
        Fichier.Fermer()

        ' Reopening reads everything back from disk, so the asserts that follow check what was
        ' written, not what is held in memory.
        Fichier.Ouvrir(_Fichier, IO.FileMode.OpenOrCreate)
        Assert.Equal(5, Fichier.NombreImages)
        Assert.Equal(_Debut, Fichier.DateHeureDebut)
        Assert.Equal(_Debut.AddMilliseconds(400), Fichier.DateHeureFin)
        Dim Image As FichierCamera.Recherche = Fichier.RechercherImage(2)
        ' Image indices start at 1: index 2 is the second image, Jpeg(1), taken 100 ms after the
        ' synchronisation at _Debut.
        Assert.Equal(Jpeg(1), Image.Octets)
        Assert.Equal(TimeSpan.FromMilliseconds(100), Image.TempsEcoule)
    End Sub

    <Fact>
    Public Sub Recherche_ParIndexDateEtTempsEcoule()
        Dim Fichier As FichierCamera = Ouvrir(IO.FileMode.Create)
        Fichier.EnregistrerImagesRecues(Images(0, 9))
        ' Synchronisation moves to the third image (+200 ms), so elapsed times below are measured
        ' from there.
        Fichier.DateHeureSynchronisation = _Debut.AddMilliseconds(200)

        ' Index hors bornes ramené à la première ou la dernière image.
        Assert.Equal(1, Fichier.RechercherImage(-5).Index)
        ' There are ten images, so 99 is brought back to 10.
        Assert.Equal(10, Fichier.RechercherImage(99).Index)
        ' Date : l'image la plus proche.
        Assert.Equal(5, Fichier.RechercherImage(_Debut.AddMilliseconds(430)).Index)
        Assert.Equal(1, Fichier.RechercherImage(_Debut.AddHours(-1)).Index)
        ' Temps écoulé depuis la synchronisation, négatif avant elle.
        Dim Image As FichierCamera.Recherche = Fichier.RechercherImage(TimeSpan.FromMilliseconds(-100))
        ' −100 ms from a synchronisation at +200 ms is +100 ms, the second image.
        Assert.Equal(2, Image.Index)
        Assert.Equal(TimeSpan.FromMilliseconds(-100), Image.TempsEcoule)
    End Sub

    <Fact>
    Public Sub Signets_AjouteSurImageEtSupprime()
        Dim Fichier As FichierCamera = Ouvrir(IO.FileMode.Create)
        ' With the filter on Signet, NombreEnregistrementsFiltres counts bookmarks only.
        Fichier.Filtre = Flag.Signet
        Fichier.EnregistrerImagesRecues(Images(0, 4))

        ' En continu, le signet va sur la dernière image.
        Fichier.AjouterSignet()
        ' This date matches the second image exactly, so along with the one AjouterSignet put on
        ' the last image (+400 ms) there are two bookmarks.
        Fichier.ModifierSignet(_Debut.AddMilliseconds(100), Flag.Signet)
        Assert.Equal(2, Fichier.NombreEnregistrementsFiltres)
        Assert.Equal(_Debut.AddMilliseconds(400), Fichier(1).DateHeure)

        ' Une date sans enregistrement ne change rien.
        Fichier.ModifierSignet(_Debut.AddMilliseconds(250), Flag.Signet)
        Assert.Equal(2, Fichier.NombreEnregistrementsFiltres)

        Fichier.SupprimerSignets({_Debut.AddMilliseconds(400)})
        Fichier.Fermer()
        ' This reopening calls Fichier.Ouvrir directly, not the helper, so Enregistrer is not set
        ' to True again.
        Fichier.Ouvrir(_Fichier, IO.FileMode.Open)
        Assert.Equal(1, Fichier.NombreEnregistrementsFiltres)
        Assert.Equal(_Debut.AddMilliseconds(100), Fichier(0).DateHeure)
        ' Removing a bookmark leaves its image in place: all five images remain.
        Assert.Equal(5, Fichier.NombreImages)

        ' Sans enregistrement en cours, AjouterSignet ne fait rien.
        Fichier.AjouterSignet()
        Assert.Equal(1, Fichier.NombreEnregistrementsFiltres)
    End Sub

    <Fact>
    Public Sub Passages_EcritsAvecLesMargesAvantEtApres()
        Dim Fichier As FichierCamera = Ouvrir(IO.FileMode.Create)
        ' Only timing passages are kept, each with 300 ms of images before and after it.
        Fichier.EnregistrerEnContinu = False
        Fichier.EnregistrerDetectionSystemeChronometrage = True
        Fichier.MemoireTamponAvantPassage = 300
        Fichier.MemoireTamponApresPassage = 300

        ' Images 0 to 10 (0 to 1000 ms) are only buffered; NombreImages stays 0 below.
        Fichier.EnregistrerImagesRecues(Images(0, 10))
        Fichier.EnregistrerMemoireTampon(_Debut.AddMilliseconds(1500), 42, Flag.Transpondeur)
        ' Un passage photocellule donné en temps de course (depuis la synchronisation = _Debut).
        Fichier.EnregistrerMemoireTampon(TimeSpan.FromMilliseconds(2500), 0, Flag.Photocellule)
        ' Une détection de mouvement n'est pas retenue quand elle n'est pas demandée.
        Fichier.EnregistrerMemoireTampon(_Debut.AddMilliseconds(1600), 0, Flag.DetectionMouvement)
        Assert.Equal(0, Fichier.NombreImages)

        ' Les images après le premier passage arrivent : 1,2 s à 1,8 s sont écrites.
        Fichier.EnregistrerImagesRecues(Images(11, 20))
        Assert.Equal(7 + 1, Fichier.NombreImages)
        ' The transponder passage at 1500 ms gives a window from 1500 − 300 = 1200 ms to 1500 +
        ' 300 = 1800 ms.
        Assert.Equal(_Debut.AddMilliseconds(1200), Fichier.DateHeureDebut)
        Assert.Equal(_Debut.AddMilliseconds(1800), Fichier.DateHeureFin)

        Fichier.EnregistrerImagesRecues(Images(21, 30))
        ' The motion detection was dropped, leaving the transponder and photocell records.
        Assert.Equal(2, Fichier.NombreEnregistrementsFiltres)
        Assert.Equal(42, Fichier(0).Transpondeur)
        Assert.Equal(Flag.Transpondeur, CType(Fichier(0).Flag, Flag))
        Assert.Equal(Flag.Photocellule, CType(Fichier(1).Flag, Flag))
        ' The photocell at 2500 ms ends its window at 2500 + 300 = 2800 ms.
        Assert.Equal(_Debut.AddMilliseconds(2800), Fichier.DateHeureFin)
        ' The frame at 2500 ms is image 25.
        Assert.Equal(Jpeg(25), Fichier.RechercherImage(_Debut.AddMilliseconds(2500)).Octets)
    End Sub

    <Fact>
    Public Sub FiltreEtTri()
        Dim Fichier As FichierCamera = Ouvrir(IO.FileMode.Create)
        Fichier.EnregistrerDetectionSystemeChronometrage = True
        Fichier.EnregistrerImagesRecues(Images(0, 5))
        Fichier.EnregistrerMemoireTampon(_Debut.AddMilliseconds(100), 42, Flag.Transpondeur)
        Fichier.EnregistrerMemoireTampon(_Debut.AddMilliseconds(200), 0, Flag.Photocellule)
        Fichier.EnregistrerMemoireTampon(_Debut.AddMilliseconds(300), 7, Flag.Transpondeur)
        Fichier.EnregistrerImagesRecues(Images(6, 20))
        ' With the three passages this makes four records, and the photocell and the bookmark
        ' carry transponder 0.
        Fichier.ModifierSignet(_Debut.AddMilliseconds(500), Flag.Signet)

        ' Tri takes a column name and a direction, as in a sort expression.
        Fichier.Tri = "Transpondeur ASC"
        Assert.Equal({0, 0, 7, 42}, Enumerable.Range(0, Fichier.NombreEnregistrementsFiltres).Select(Function(i) Fichier(i).Transpondeur))
        Fichier.Tri = "DateHeure DESC"
        Assert.Equal(_Debut.AddMilliseconds(500), Fichier(0).DateHeure)
        ' Descending by date puts the bookmark (+500 ms) first and the earliest passage,
        ' transponder 42 at +100 ms, last.
        Assert.Equal(42, Fichier(3).Transpondeur)

        ' Flags combine with Or: one photocell plus one bookmark gives two records.
        Fichier.Filtre = Flag.Photocellule Or Flag.Signet
        Assert.Equal(2, Fichier.NombreEnregistrementsFiltres)
        Fichier.Filtre = Flag.Aucun
        Assert.Equal(0, Fichier.NombreEnregistrementsFiltres)
        ' With no records the indexer returns Nothing for index 0 instead of throwing.
        Assert.Null(Fichier(0))
    End Sub

    <Fact>
    Public Sub RenommerPuisSupprimer()
        Dim Fichier As FichierCamera = Ouvrir(IO.FileMode.Create)
        Fichier.EnregistrerImagesRecues(Images(0, 2))
        Dim Nouveau As String = IO.Path.Combine(_Dossier, "renomme.cam")

        ' Renaming carries over the open state, the recording state and the three images, and
        ' moves the .dat with the .cam.
        Fichier.Renomer(Nouveau)
        Assert.True(Fichier.EstOuvert)
        Assert.True(Fichier.Enregistrer)
        Assert.Equal(3, Fichier.NombreImages)
        Assert.False(IO.File.Exists(_Fichier))
        Assert.True(IO.File.Exists(IO.Path.ChangeExtension(Nouveau, ".dat")))

        ' Vers un dossier absent : l'erreur remonte, le fichier reste ouvert sous son nom et enregistre.
        Assert.ThrowsAny(Of IO.IOException)(Sub() Fichier.Renomer(IO.Path.Combine(_Dossier, "absent", "x.cam")))
        ' A failed rename leaves the object open under its last name, so the next image is still
        ' written.
        Assert.True(Fichier.EstOuvert)
        Assert.True(Fichier.Enregistrer)
        Fichier.EnregistrerImagesRecues(Images(3, 3))
        Assert.Equal(4, Fichier.NombreImages)
        Assert.True(IO.File.Exists(Nouveau))

        ' Supprimer closes the file and removes both the .cam and the .dat.
        Fichier.Supprimer()
        Assert.False(Fichier.EstOuvert)
        Assert.False(IO.File.Exists(Nouveau))
        Assert.False(IO.File.Exists(IO.Path.ChangeExtension(Nouveau, ".dat")))
    End Sub

    <Fact>
    Public Sub SignetSurLImageDUnPassage_AussitotParmiLesFiltres()
        Dim Fichier As FichierCamera = Ouvrir(IO.FileMode.Create)
        Fichier.EnregistrerDetectionSystemeChronometrage = True
        Fichier.EnregistrerImagesRecues(Images(0, 5))
        Fichier.EnregistrerMemoireTampon(_Debut.AddMilliseconds(300), 42, Flag.Transpondeur)
        Fichier.EnregistrerImagesRecues(Images(6, 20))
        ' The transponder filter is used only to read back the date at which the passage was
        ' stored.
        Fichier.Filtre = Flag.Transpondeur
        Dim Passage As Date = Fichier(0).DateHeure

        Fichier.Filtre = Flag.Signet
        ' The filter is Signet before the call, and the record appears in it at once with Flag
        ' Signet, without the filter being set again.
        Fichier.ModifierSignet(Passage, Flag.Signet)
        Assert.Equal(1, Fichier.NombreEnregistrementsFiltres)
        Assert.Equal(Flag.Signet, CType(Fichier(0).Flag, Flag))
    End Sub

    <Fact>
    Public Sub IndexCorrompu_Refuse()
        ' A 30-byte file of zeros takes the place of the index before it is opened.
        IO.File.WriteAllBytes(_Fichier, New Byte(29) {})
        Assert.Throws(Of IO.InvalidDataException)(Sub() _FichierCamera.Ouvrir(_Fichier, IO.FileMode.OpenOrCreate))
        ' After the refused open the object stays closed, and Dispose then calls Fermer on it in
        ' that state.
        Assert.False(_FichierCamera.EstOuvert)
    End Sub

End Class
