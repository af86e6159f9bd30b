' Keeps a camera recording as two files: an index of fixed 25-byte records and a data file of raw
' image bytes found by offset. The index is loaded into a list sorted by time whose first entry
' holds the synchronisation time rather than an image. Image batches enter through
' EnregistrerImagesRecues, which keeps about five seconds of recent images in memory and writes
' them at once in continuous mode. In detection mode it waits until the images after each queued
' event (from EnregistrerMemoireTampon or AjouterSignet) have arrived, then writes the window
' around the event and flags the record nearest to it. Flags feed a filtered, sorted view that
' raises EnregistrementsFiltresChange each time it is resorted. Ouvrir must succeed before
' anything is read or written, and several failures are logged through FormMain.EcrireException
' instead of being thrown.
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

Public Class FichierCamera

    ''' <summary>
    ''' Path of the index file; the image file uses the same path with the ".dat" extension.
    ''' </summary>
    Private _FichierIndex As String = ""
    Private _FichierImage As String = ""
    ''' <summary>
    ''' Both streams are opened and closed together, and EstOuvert needs both of them.
    ''' </summary>
    Private _fsIndex As IO.FileStream = Nothing
    Private _fsImage As IO.FileStream = Nothing

    Private _Enregistrer As Boolean = False
    Private _EnregistrerEnContinu As Boolean = True
    Private _EnregistrerDetectionSystemeChronometrage As Boolean = False
    Private _EnregistrerDetectionMouvement As Boolean = False

    ''' <summary>
    ''' Entry 0 is the synchronisation record and never an image; entries from 1 on are kept in
    ''' ascending DateHeure order by AjouterEnregistrement, whatever their order in the index file.
    ''' </summary>
    Private _Enregistrements As New List(Of Enregistrement)()
    ''' <summary>
    ''' Next free 25-byte slot in the index file. Each record keeps its own slot, so a record
    ''' rewritten later overwrites its own bytes.
    ''' </summary>
    Private _PositionEnregistrement As Integer = 0

    Private _EnregistrementsFiltres As New List(Of Enregistrement)
    ''' <summary>
    ''' Bit mask tested against each record's Flag; the default Tout lets every flagged record into
    ''' the filtered view.
    ''' </summary>
    Private _Filtre As Byte = Enregistrement.EnumFlag.Tout
    Private _Tri As String = "DateHeure ASC"
    ''' <summary>
    ''' Compares by DateHeure only, ascending, and is used by the binary search over entries 1
    ''' onward.
    ''' </summary>
    Private _EnregistrementsDateHeureComparer As EnregistrementComparer = New EnregistrementComparer(EnregistrementComparer.EnumTriChamp.DateHeure, True)

    ''' <summary>
    ''' Recent images kept in arrival order, so that images from before an event can still be
    ''' written once the event is known.
    ''' </summary>
    Private _ImagesMemoireTampon As New List(Of Camera.ImageRecue)(TAILLE_MEMOIRE_TAMPON)
    ''' <summary>
    ''' Events waiting to be processed, oldest first; each one is handled only after images reach
    ''' its after-passage time.
    ''' </summary>
    Private _EnregistrementMemoireTampon As New List(Of EnregistrementMemoireTampon)
    ''' <summary>
    ''' Milliseconds of images written before and after an event in detection mode.
    ''' </summary>
    Private _MemoireTamponAvantPassage As Integer = 1000
    Private _MemoireTamponApresPassage As Integer = 1000
    ''' <summary>
    ''' Time of the next protection check; MinValue makes the first batch of images trigger a check.
    ''' </summary>
    Private _VerifierMemoireTampon As DateTime = DateTime.MinValue

    ''' <summary>
    ''' Size of one index record: 8 bytes of ticks, 4 of image size, 8 of image offset, 4 of
    ''' transponder and 1 of flag.
    ''' </summary>
    Private Const TAILLE_DONNEES As Integer = 25
    ''' <summary>
    ''' 75000 is a whole number of records (3000), so each read fills records without splitting one.
    ''' </summary>
    Private Const TAILLE_BUFFER As Integer = 75000
    Private Const EXTENSION_FICHIER_IMAGE As String = ".dat"
    ''' <summary>
    ''' Seconds of images kept behind the oldest image of each new batch.
    ''' </summary>
    Private Const DUREE_MEMOIRE_TAMPON As Integer = 5
    Private Const TAILLE_MEMOIRE_TAMPON As Integer = 600

    Public Event EnregistrementsFiltresChange(ByVal Sender As Object, e As EventArgs)

    Public ReadOnly Property EstOuvert As Boolean
        Get
            If (_fsIndex IsNot Nothing AndAlso _fsImage IsNot Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Because the list is sorted, entry 1 is the earliest image and the last entry the latest;
    ''' with no images both give MinValue.
    ''' </summary>
    Public ReadOnly Property DateHeureDebut As DateTime
        Get
            If (_Enregistrements.Count > 1) Then
                Return _Enregistrements(1).DateHeure
            Else
                Return DateTime.MinValue
            End If
        End Get
    End Property

    Public ReadOnly Property DateHeureFin As DateTime
        Get
            If (_Enregistrements.Count > 1) Then
                Return _Enregistrements.Last.DateHeure
            Else
                Return DateTime.MinValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Stored in entry 0 of the index. Setting it while the file is open rewrites that record at
    ''' once and refreshes listeners.
    ''' </summary>
    Public Property DateHeureSynchronisation As DateTime
        Get
            If (_Enregistrements.Count <> 0) Then
                Return _Enregistrements(0).DateHeure
            Else
                Return DateTime.MinValue
            End If
        End Get
        Set(value As DateTime)
            If (_Enregistrements.Count <> 0) Then
                _Enregistrements(0).DateHeure = value
                If (EstOuvert = True) Then
                    EcrireEnregistrement(_Enregistrements(0))
                    RaiseEvent EnregistrementsFiltresChange(Me, New EventArgs())
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Turning recording on only schedules the next protection check; it does not run one.
    ''' </summary>
    Public Property Enregistrer As Boolean
        Get
            Return _Enregistrer
        End Get
        Set(value As Boolean)
            _Enregistrer = value
            If (_Enregistrer = True) Then
                VerifierMemoireTampon(True)
            End If
        End Set
    End Property

    Public Property EnregistrerEnContinu As Boolean
        Get
            Return _EnregistrerEnContinu
        End Get
        Set(value As Boolean)
            _EnregistrerEnContinu = value
        End Set
    End Property

    Public Property EnregistrerDetectionSystemeChronometrage As Boolean
        Get
            Return _EnregistrerDetectionSystemeChronometrage
        End Get
        Set(value As Boolean)
            _EnregistrerDetectionSystemeChronometrage = value
        End Set
    End Property

    Public Property EnregistrerDetectionMouvement As Boolean
        Get
            Return _EnregistrerDetectionMouvement
        End Get
        Set(value As Boolean)
            _EnregistrerDetectionMouvement = value
        End Set
    End Property

    ''' <summary>
    ''' Counts every entry after the synchronisation record, including flagged copies made by
    ''' CopierEnregistrement, which share their image bytes with another entry.
    ''' </summary>
    Public ReadOnly Property NombreImages As Integer
        Get
            If (_Enregistrements.Count > 1) Then
                Return _Enregistrements.Count - 1
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property TailleFichier As Long
        Get
            If (_fsImage IsNot Nothing) Then
                Return _fsImage.Length
            Else
                Return 0
            End If
        End Get
    End Property

    Public Property MemoireTamponAvantPassage As Integer
        Get
            Return _MemoireTamponAvantPassage
        End Get
        Set(value As Integer)
            _MemoireTamponAvantPassage = value
        End Set
    End Property

    Public Property MemoireTamponApresPassage As Integer
        Get
            Return _MemoireTamponApresPassage
        End Get
        Set(value As Integer)
            _MemoireTamponApresPassage = value
        End Set
    End Property

    ''' <summary>
    ''' Setting the mask rebuilds the filtered view from every record when the file is open.
    ''' </summary>
    Public Property Filtre As Byte
        Get
            Return _Filtre
        End Get
        Set(value As Byte)
            _Filtre = value
            If (EstOuvert = True) Then
                LireEnregistrementsFiltres()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Parsed by TrierEnregistrementsFiltres, which only looks for the words "DESC" and
    ''' "Transpondeur" in the text.
    ''' </summary>
    Public Property Tri As String
        Get
            Return _Tri
        End Get
        Set(value As String)
            _Tri = value
            TrierEnregistrementsFiltres()
        End Set
    End Property

    Public ReadOnly Property NombreEnregistrementsFiltres As Integer
        Get
            Return _EnregistrementsFiltres.Count
        End Get
    End Property

    ''' <summary>
    ''' An index at or past the end gives Nothing instead of an exception.
    ''' </summary>
    Default Public ReadOnly Property EnregistrementFiltre(ByVal Index As Integer) As Enregistrement
        Get
            If (Index < _EnregistrementsFiltres.Count) Then
                Return _EnregistrementsFiltres.Item(Index)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Reads the whole index into memory. An empty index gets a synchronisation record with
    ''' MinValue, written to slot 0, and a length that is not a multiple of 25 is refused as
    ''' corrupt.
    ''' </summary>
    Public Sub Ouvrir(ByVal Fichier As String, ByVal Mode As IO.FileMode)

        Dim Buffer(TAILLE_BUFFER - 1) As Byte

        Try

            ' Clears state left from any file that was open before.
            Fermer()


            _FichierIndex = Fichier
            _fsIndex = New IO.FileStream(Fichier, Mode)

            _FichierImage = IO.Path.ChangeExtension(Fichier, EXTENSION_FICHIER_IMAGE)
            _fsImage = New IO.FileStream(_FichierImage, Mode)

            _PositionEnregistrement = 0

            If (_fsIndex.Length = 0) Then

                ' The new record lands in entry 0 and slot 0, so later images start at slot 1.
                AjouterEnregistrement(New Enregistrement())
                EcrireEnregistrement(_Enregistrements(0))

            ElseIf (_fsIndex.Length Mod TAILLE_DONNEES = 0) Then

                ' Example: a 2500-byte index holds 100 records, the synchronisation one plus 99
                ' images.
                Dim NombreEnregistrements As Integer = _fsIndex.Length \ TAILLE_DONNEES
                If (NombreEnregistrements > _Enregistrements.Capacity) Then
                    _Enregistrements.Capacity = NombreEnregistrements
                End If

                Dim Taille As Integer

                Do

                    ' Each pass reads up to 3000 records; a read of 0 bytes marks the end of the
                    ' file.
                    Taille = _fsIndex.Read(Buffer, 0, Buffer.Length)
                    If (Taille <> 0) Then

                        Dim Enregistrement As Enregistrement

                        For Position As Integer = 0 To Taille - 1 Step TAILLE_DONNEES

                            Enregistrement = New Enregistrement()
                            ' Ticks are read back as local time, matching the ticks written by
                            ' EcrireEnregistrement.
                            Enregistrement.DateHeure = New DateTime(BitConverter.ToInt64(Buffer, Position), DateTimeKind.Local)
                            Enregistrement.TailleImage = BitConverter.ToInt32(Buffer, Position + 8)
                            Enregistrement.PositionImage = BitConverter.ToInt64(Buffer, Position + 12)
                            Enregistrement.Transpondeur = BitConverter.ToInt32(Buffer, Position + 20)
                            Enregistrement.Flag = Buffer(Position + 24)

                            ' Records are read in slot order, so each gets back its own slot
                            ' number, and the first one read becomes entry 0 because the list is
                            ' still empty.
                            AjouterEnregistrement(Enregistrement)

                        Next

                    End If

                Loop While (Taille <> 0)

                ' Only an existing file builds a filtered view; a new file has no flagged records
                ' yet.
                LireEnregistrementsFiltres()

            Else
                Throw New IO.InvalidDataException()
            End If

        Catch ex As Exception
            ' Nothing stays open on a file that cannot be read.
            Fermer()
            Throw
        End Try

    End Sub

    Public Sub Fermer()

        _Enregistrements.Clear()
        _PositionEnregistrement = 0

        _EnregistrementsFiltres.Clear()

        _Enregistrer = False
        _ImagesMemoireTampon.Clear()
        _EnregistrementMemoireTampon.Clear()

        If (_fsIndex IsNot Nothing) Then
            _fsIndex.Close()
            _fsIndex.Dispose()
        End If

        If (_fsImage IsNot Nothing) Then
            _fsImage.Close()
            _fsImage.Dispose()
        End If

        _fsIndex = Nothing
        _fsImage = Nothing

        _FichierIndex = ""
        _FichierImage = ""

    End Sub

    ''' <summary>
    ''' Moves both files to a new index path and keeps recording state and in-memory buffers across
    ''' the close and reopen that the move needs. A name that only differs in case is ignored.
    ''' </summary>
    Public Sub Renomer(ByVal Fichier As String)

        Try

            If (EstOuvert = True AndAlso String.Compare(Fichier, _FichierIndex, StringComparison.OrdinalIgnoreCase) <> 0) Then

                Dim FichierIndexAvant As String = _FichierIndex
                Dim FichierImageAvant As String = _FichierImage
                Dim EnregistrerAvant As Boolean = _Enregistrer
                ' Copies taken before Fermer, because Fermer empties both buffers and turns
                ' recording off.
                Dim ImagesMemoireTampon As New List(Of Camera.ImageRecue)(_ImagesMemoireTampon.ToArray())
                Dim EnregistrementMemoireTampon As New List(Of EnregistrementMemoireTampon)(_EnregistrementMemoireTampon.ToArray())

                Fermer()
                Try
                    ' Any existing files at the destination are removed first, so that the moves
                    ' can succeed.
                    IO.File.Delete(Fichier)
                    IO.File.Delete(IO.Path.ChangeExtension(Fichier, EXTENSION_FICHIER_IMAGE))

                    IO.File.Move(FichierIndexAvant, Fichier)
                    IO.File.Move(FichierImageAvant, IO.Path.ChangeExtension(Fichier, EXTENSION_FICHIER_IMAGE))
                Catch
                    ' A locked or unreachable destination leaves the files under their old name:
                    ' they are reopened there below, then the error goes to the caller.
                    Fichier = FichierIndexAvant
                    Throw
                Finally
                    ' Runs after success and after failure alike, so the file is always reopened,
                    ' under the new name or the old one, with recording and buffers restored.
                    Ouvrir(Fichier, IO.FileMode.OpenOrCreate)
                    _Enregistrer = EnregistrerAvant
                    _ImagesMemoireTampon.AddRange(ImagesMemoireTampon)
                    _EnregistrementMemoireTampon.AddRange(EnregistrementMemoireTampon)
                End Try

            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Closes before deleting, because open streams would block the deletion; errors are logged,
    ''' not thrown.
    ''' </summary>
    Public Sub Supprimer()

        Try

            If (EstOuvert = True) Then

                Dim FichierIndex As String = _FichierIndex
                Dim FichierImage As String = _FichierImage

                Fermer()

                IO.File.Delete(FichierIndex)
                IO.File.Delete(FichierImage)

            End If

        Catch ex As Exception
            FormMain.EcrireException(ex, False)
        End Try

    End Sub

    ''' <summary>
    ''' Called with each batch of images from the camera. The batch must not be empty, since its
    ''' first and last images are read; an empty batch on an open file throws and the catch logs it.
    ''' </summary>
    Public Sub EnregistrerImagesRecues(ByVal ImagesRecues() As Camera.ImageRecue)

        Try

            If (EstOuvert = True) Then

                ' The first image ever received sets the synchronisation time when none was
                ' stored.
                If (DateHeureSynchronisation = DateTime.MinValue) Then
                    DateHeureSynchronisation = ImagesRecues(0).DateHeure
                End If

                ' Cutoff for trimming: images older than five seconds before this batch may be
                ' dropped.
                Dim DateHeure As DateTime = ImagesRecues(0).DateHeure.AddSeconds(-DUREE_MEMOIRE_TAMPON)
                Dim DateHeureApres As DateTime

                Dim Index As Integer
                Dim IndexDerniereImageAvant As Integer = -1
                Dim IndexImageMemoireTampon As Integer

                ' Finds the last buffered image older than the cutoff. Images before it are
                ' removed only once they span at least one second, so trimming happens in steps
                ' and the last old image is kept. Example: images at 0.0 to 1.2 s older than the
                ' cutoff, with the last at index 30, remove indexes 0 to 29.
                For IndexImageMemoireTampon = 0 To _ImagesMemoireTampon.Count - 1
                    If (_ImagesMemoireTampon(IndexImageMemoireTampon).DateHeure < DateHeure) Then
                        IndexDerniereImageAvant = IndexImageMemoireTampon
                    Else
                        If (IndexDerniereImageAvant = -1) Then
                            Exit For
                        ElseIf (_ImagesMemoireTampon(IndexDerniereImageAvant).DateHeure.Subtract(_ImagesMemoireTampon(0).DateHeure).TotalSeconds >= 1) Then
                            _ImagesMemoireTampon.RemoveRange(0, IndexDerniereImageAvant)
                        End If
                        Exit For
                    End If
                Next

                _ImagesMemoireTampon.AddRange(ImagesRecues)

                If (_Enregistrer = True) Then

                    ' Continuous mode writes every image as it arrives, so the detection pass
                    ' below may then find an existing record close to each event.
                    If (_EnregistrerEnContinu = True) Then
                        For IndexImageRecue As Integer = 0 To ImagesRecues.Length - 1
                            EcrireImage(ImagesRecues(IndexImageRecue))
                        Next
                    End If

                    If (_EnregistrerDetectionSystemeChronometrage = True OrElse _EnregistrerDetectionMouvement = True) Then

                        Do

                            ' Handles the oldest pending event once the newest received image has
                            ' reached its time plus the after-passage delay. Example: an event at
                            ' 10.000 s with 1000 ms on each side waits for an image at 11.000 s or
                            ' later, then writes from about 9.000 s to 11.000 s.
                            If (_EnregistrementMemoireTampon.Count <> 0) Then

                                DateHeure = _EnregistrementMemoireTampon(0).DateHeure

                                Dim DateHeureMemoireTampon As DateTime = DateHeure.AddMilliseconds(-_MemoireTamponAvantPassage)
                                DateHeureApres = DateHeure.AddMilliseconds(_MemoireTamponApresPassage)
                                If (ImagesRecues.Last.DateHeure >= DateHeureApres) Then

                                    Dim IndexEcartImageMemoireTampon As Integer
                                    Dim EcartTempsImageMemoireTampon As TimeSpan

                                    ' Finds the buffered image closest to the event and its
                                    ' distance in time; an empty buffer gives the largest possible
                                    ' distance.
                                    IndexEcartImageMemoireTampon = ObtenirIndexEcartMemoireTampon(DateHeure)
                                    If (IndexEcartImageMemoireTampon <> -1) Then
                                        EcartTempsImageMemoireTampon = _ImagesMemoireTampon(IndexEcartImageMemoireTampon).DateHeure.Subtract(DateHeure)
                                        If (EcartTempsImageMemoireTampon < TimeSpan.Zero) Then
                                            EcartTempsImageMemoireTampon = EcartTempsImageMemoireTampon.Negate()
                                        End If
                                    Else
                                        EcartTempsImageMemoireTampon = TimeSpan.MaxValue
                                    End If

                                    ' Finds the written record closest to the event, to learn
                                    ' whether the event's moment is already on disk.
                                    Dim IndexEcartEnregistrements As Integer = RechercherIndexEnregistrement(DateHeure, False)
                                    Dim EcartTempsEnregistrements As TimeSpan
                                    If (IndexEcartEnregistrements <> -1) Then
                                        EcartTempsEnregistrements = _Enregistrements(IndexEcartEnregistrements).DateHeure.Subtract(DateHeure)
                                        If (EcartTempsEnregistrements < TimeSpan.Zero) Then
                                            EcartTempsEnregistrements = EcartTempsEnregistrements.Negate()
                                        End If
                                    Else
                                        EcartTempsEnregistrements = TimeSpan.MaxValue
                                    End If

                                    Dim IndexDebutEcartEnregistrements As Integer
                                    Dim IndexFinEcartEnregistrements As Integer
                                    Dim IndexDebutEcartMemoireTampon As Integer

                                    ' A written record at least as close as any buffered image
                                    ' means the event moment is already stored; that record
                                    ' becomes the one to mark, and only the after-passage part may
                                    ' still need writing.
                                    If (EcartTempsEnregistrements <= EcartTempsImageMemoireTampon) Then

                                        IndexDebutEcartEnregistrements = IndexEcartEnregistrements

                                        IndexEcartEnregistrements = RechercherIndexEnregistrement(DateHeureApres, False)
                                        If (IndexEcartEnregistrements <> -1) Then
                                            EcartTempsEnregistrements = _Enregistrements(IndexEcartEnregistrements).DateHeure.Subtract(DateHeureApres)
                                            If (EcartTempsEnregistrements < TimeSpan.Zero) Then
                                                EcartTempsEnregistrements = EcartTempsEnregistrements.Negate()
                                            End If
                                        Else
                                            EcartTempsEnregistrements = TimeSpan.MaxValue
                                        End If

                                        ' Closest buffered image to the end of the window; if a
                                        ' written record is at least as close, the end is already
                                        ' stored and setting the index to -1 makes the loop below
                                        ' write nothing.
                                        IndexEcartImageMemoireTampon = ObtenirIndexEcartMemoireTampon(DateHeureApres)
                                        If (IndexEcartImageMemoireTampon <> -1) Then
                                            EcartTempsImageMemoireTampon = _ImagesMemoireTampon(IndexEcartImageMemoireTampon).DateHeure.Subtract(DateHeureApres)
                                            If (EcartTempsImageMemoireTampon < TimeSpan.Zero) Then
                                                EcartTempsImageMemoireTampon = EcartTempsImageMemoireTampon.Negate()
                                            End If
                                        Else
                                            EcartTempsImageMemoireTampon = TimeSpan.MaxValue
                                        End If

                                        IndexFinEcartEnregistrements = -1
                                        IndexDebutEcartMemoireTampon = 0

                                        If (EcartTempsEnregistrements <= EcartTempsImageMemoireTampon) Then
                                            IndexEcartImageMemoireTampon = -1
                                        End If

                                    Else

                                        ' The buffered image nearest the event is remembered here
                                        ' so its record can be found once it is written below.
                                        IndexFinEcartEnregistrements = IndexEcartImageMemoireTampon
                                        IndexDebutEcartMemoireTampon = ObtenirIndexEcartMemoireTampon(DateHeureMemoireTampon)
                                        IndexEcartImageMemoireTampon = ObtenirIndexEcartMemoireTampon(DateHeureApres)

                                    End If

                                    ' Writes the window from the image nearest the before-time to
                                    ' the one nearest the after-time.
                                    For Index = IndexDebutEcartMemoireTampon To IndexEcartImageMemoireTampon

                                        EcrireImage(_ImagesMemoireTampon(Index))

                                        ' The image nearest the event has just been appended; it
                                        ' is the newest record, so the last list entry is its
                                        ' record.
                                        If (Index = IndexFinEcartEnregistrements) Then
                                            IndexDebutEcartEnregistrements = _Enregistrements.Count - 1
                                        End If

                                    Next

                                    Dim Enregistrement As Enregistrement

                                    ' Photocell and transponder events get their own copy of the
                                    ' record, placed at the event's exact time and carrying the
                                    ' transponder number, so several timing passes on one image
                                    ' stay separate.
                                    If ((_EnregistrementMemoireTampon(0).Flag And Enregistrement.EnumFlag.SystemeChronometrage) <> 0) Then

                                        Enregistrement = CopierEnregistrement(IndexDebutEcartEnregistrements, _EnregistrementMemoireTampon(0).DateHeure)
                                        Enregistrement.Flag = _EnregistrementMemoireTampon(0).Flag
                                        Enregistrement.Transpondeur = _EnregistrementMemoireTampon(0).Transpondeur

                                        AjouterEnregistrement(Enregistrement)

                                    Else

                                        ' Bookmarks and motion events mark the record in place
                                        ' when it has no flag. A record that already has another
                                        ' flag gets a flagged copy instead, and one with the same
                                        ' flag is left alone.
                                        If (_Enregistrements(IndexDebutEcartEnregistrements).Flag <> Enregistrement.EnumFlag.Aucun) Then
                                            If (_Enregistrements(IndexDebutEcartEnregistrements).Flag <> _EnregistrementMemoireTampon(0).Flag) Then

                                                Enregistrement = CopierEnregistrement(IndexDebutEcartEnregistrements, _Enregistrements(IndexDebutEcartEnregistrements).DateHeure)
                                                Enregistrement.Flag = _EnregistrementMemoireTampon(0).Flag

                                                AjouterEnregistrement(Enregistrement)

                                            Else
                                                Enregistrement = Nothing
                                            End If
                                        Else
                                            Enregistrement = _Enregistrements(IndexDebutEcartEnregistrements)
                                            Enregistrement.Flag = _EnregistrementMemoireTampon(0).Flag
                                        End If

                                    End If

                                    If (Enregistrement IsNot Nothing) Then
                                        EcrireEnregistrement(Enregistrement)
                                        ' Changed or new records are written back to their slot
                                        ' and checked against the filter.
                                        VerifierEnregistrementsFiltres(Enregistrement)
                                    End If

                                    ' The event is done; the images up to the end of its window
                                    ' are also dropped, since nothing after them is needed for it.
                                    ' They stay when the window's end came from a record already
                                    ' written.
                                    _EnregistrementMemoireTampon.RemoveAt(0)
                                    If (IndexEcartImageMemoireTampon <> -1) Then
                                        _ImagesMemoireTampon.RemoveRange(0, IndexEcartImageMemoireTampon + 1)
                                    End If

                                End If

                            End If

                        Loop While (_EnregistrementMemoireTampon.Count <> 0 AndAlso ImagesRecues.Last.DateHeure >= DateHeureApres)

                    End If

                End If

            End If

            ' Runs whether or not a file is open, about every 5 to 15 minutes.
            If (_VerifierMemoireTampon < DateTime.Now) Then
                VerifierMemoireTampon(False)
            End If

        Catch ex As Exception
            FormMain.EcrireException(ex, False)
        End Try

    End Sub

    ''' <summary>
    ''' Appends the image bytes at the end of the data file, after first adding and writing the
    ''' index record that points to them.
    ''' </summary>
    Private Sub EcrireImage(ByVal ImageRecue As Camera.ImageRecue)

        _fsImage.Seek(0, IO.SeekOrigin.End)

        Dim Enregistrement As Enregistrement = New Enregistrement(ImageRecue.DateHeure, ImageRecue.Octets.Length, _fsImage.Position)
        AjouterEnregistrement(Enregistrement)

        EcrireEnregistrement(Enregistrement)
        _fsImage.Write(ImageRecue.Octets, 0, ImageRecue.Octets.Length)

    End Sub

    ''' <summary>
    ''' Gives the record the next index slot, then puts it into the sorted list. Example: with dates
    ''' 10, 20, 30 and a new 25, the search returns 20 or 30 (a tie goes to the later, 30); 25 is
    ''' not later than 30, so it goes before it, giving 10, 20, 25, 30.
    ''' </summary>
    Private Sub AjouterEnregistrement(ByVal Enregistrement As Enregistrement)

        Enregistrement.PositionEnregistrement = _PositionEnregistrement
        _PositionEnregistrement += 1

        ' Appending is the common case, because camera images usually arrive in time order.
        If (_Enregistrements.Count <= 1 OrElse Enregistrement.DateHeure > _Enregistrements.Last.DateHeure) Then
            _Enregistrements.Add(Enregistrement)
        Else
            Dim Index As Integer = RechercherIndexEnregistrement(Enregistrement.DateHeure, False)
            If (Index <> -1) Then
                ' An equal date is inserted before the existing record; a later date goes just
                ' after the nearest one.
                If (Enregistrement.DateHeure > _Enregistrements(Index).DateHeure) Then
                    Index += 1
                End If
                _Enregistrements.Insert(Index, Enregistrement)
            Else
                _Enregistrements.Add(Enregistrement)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Makes a new record that points at the same image bytes as entry Index, with the given time.
    ''' The time is moved forward by one tick for each record from Index on that lies less than a
    ''' millisecond after it. Example: an original at time T and one earlier copy at T plus 1 tick
    ''' give a new copy at T plus 2 ticks, so it sorts after both.
    ''' </summary>
    Private Function CopierEnregistrement(ByVal Index As Integer, ByVal DateHeure As DateTime) As Enregistrement

        Dim IndexEnregistrement As Integer
        Dim TicksAjoutes As Integer = 0

        CopierEnregistrement = New Enregistrement(DateHeure, _Enregistrements(Index).TailleImage, _Enregistrements(Index).PositionImage)
        For IndexEnregistrement = Index To _Enregistrements.Count - 1
            If (_Enregistrements(IndexEnregistrement).DateHeure.Ticks - CopierEnregistrement.DateHeure.Ticks >= TimeSpan.TicksPerMillisecond) Then
                Exit For
            Else
                TicksAjoutes += 1
            End If
        Next
        If (TicksAjoutes <> 0) Then
            CopierEnregistrement.DateHeure = CopierEnregistrement.DateHeure.AddTicks(TicksAjoutes)
        End If

    End Function

    ''' <summary>
    ''' Writes the record into its own slot, so both new records and rewrites of existing ones go
    ''' through here. Example: slot 3 is written at byte 75.
    ''' </summary>
    Private Sub EcrireEnregistrement(ByVal Enregistrement As Enregistrement)

        Dim Buffer(TAILLE_DONNEES - 1) As Byte

        Try
            Array.Copy(BitConverter.GetBytes(Enregistrement.DateHeure.Ticks), 0, Buffer, 0, 8)
            Array.Copy(BitConverter.GetBytes(Enregistrement.TailleImage), 0, Buffer, 8, 4)
            Array.Copy(BitConverter.GetBytes(Enregistrement.PositionImage), 0, Buffer, 12, 8)
            Array.Copy(BitConverter.GetBytes(Enregistrement.Transpondeur), 0, Buffer, 20, 4)
            Buffer(24) = Enregistrement.Flag

            _fsIndex.Seek(Enregistrement.PositionEnregistrement * TAILLE_DONNEES, IO.SeekOrigin.Begin)
            _fsIndex.Write(Buffer, 0, Buffer.Length)

        Catch ex As Exception
            FormMain.EcrireException(ex, False)
        End Try

    End Sub

    ''' <summary>
    ''' Converts a time measured from synchronisation into an absolute time and queues the event.
    ''' </summary>
    Public Sub EnregistrerMemoireTampon(ByVal Temps As TimeSpan, ByVal Transpondeur As Integer, ByVal Flag As Enregistrement.EnumFlag)
        EnregistrerMemoireTampon(DateHeureSynchronisation.Add(Temps), Transpondeur, Flag)
    End Sub

    ''' <summary>
    ''' Events are queued only while recording is on. Photocell and transponder events need timing
    ''' detection to be enabled and motion events need motion detection, bookmarks are always kept,
    ''' and any other flag value is dropped.
    ''' </summary>
    Public Sub EnregistrerMemoireTampon(ByVal DateHeure As DateTime, ByVal Transpondeur As Integer, ByVal Flag As Enregistrement.EnumFlag)
        If (EstOuvert = True AndAlso _Enregistrer = True) Then
            Dim Enregistrer As Boolean = False
            Select Case Flag
                Case Enregistrement.EnumFlag.Photocellule, Enregistrement.EnumFlag.Transpondeur
                    If (_EnregistrerDetectionSystemeChronometrage = True) Then
                        Enregistrer = True
                    End If
                Case Enregistrement.EnumFlag.DetectionMouvement
                    If (_EnregistrerDetectionMouvement = True) Then
                        Enregistrer = True
                    End If
                Case Enregistrement.EnumFlag.Signet
                    Enregistrer = True
            End Select
            If (Enregistrer = True) Then
                _EnregistrementMemoireTampon.Add(New EnregistrementMemoireTampon(DateHeure, Transpondeur, Flag))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scans from the oldest buffered image and stops at the first one that is no closer than the
    ''' one before. This relies on the buffer being in time order, and the earlier image wins a tie.
    ''' An empty buffer gives -1.
    ''' </summary>
    Private Function ObtenirIndexEcartMemoireTampon(ByVal DateHeure As DateTime) As Integer

        Dim EcartTemps As TimeSpan
        Dim EcartTempsPlusPetit As TimeSpan = TimeSpan.MaxValue

        ObtenirIndexEcartMemoireTampon = -1

        For Index As Integer = 0 To _ImagesMemoireTampon.Count - 1
            EcartTemps = _ImagesMemoireTampon(Index).DateHeure.Subtract(DateHeure)
            If (EcartTemps < TimeSpan.Zero) Then
                EcartTemps = EcartTemps.Negate()
            End If
            If (EcartTemps < EcartTempsPlusPetit) Then
                EcartTempsPlusPetit = EcartTemps
                ObtenirIndexEcartMemoireTampon = Index
            Else
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Rebuilds the filtered view from entry 1 on; a mask of 0 leaves it empty. It always ends by
    ''' sorting and raising the change event.
    ''' </summary>
    Private Sub LireEnregistrementsFiltres()

        _EnregistrementsFiltres.Clear()

        If (_Filtre <> 0) Then
            For Index As Integer = 1 To _Enregistrements.Count - 1
                If ((_Enregistrements(Index).Flag And _Filtre) <> 0) Then
                    _EnregistrementsFiltres.Add(_Enregistrements(Index))
                End If
            Next
        End If

        TrierEnregistrementsFiltres()

    End Sub

    Private Sub VerifierEnregistrementsFiltres(ByVal Enregistrement As Enregistrement)
        VerifierEnregistrementsFiltres(New Enregistrement() {Enregistrement})
    End Sub

    ''' <summary>
    ''' Keeps the filtered view in step with records that changed, without a full rebuild. IndexOf
    ''' matches the same object, since Enregistrement does not redefine equality. The view is
    ''' resorted only if something was added or removed.
    ''' </summary>
    Private Sub VerifierEnregistrementsFiltres(ByVal Enregistrements() As Enregistrement)

        Dim Index As Integer
        Dim IndexEnregistrementFiltre As Integer
        Dim Trier As Boolean = False

        For Index = 0 To Enregistrements.Length - 1

            IndexEnregistrementFiltre = _EnregistrementsFiltres.IndexOf(Enregistrements(Index))

            If (IndexEnregistrementFiltre >= 0) Then

                If ((Enregistrements(Index).Flag And _Filtre) = 0) Then
                    _EnregistrementsFiltres.RemoveAt(IndexEnregistrementFiltre)
                    Trier = True
                End If

            Else

                If ((Enregistrements(Index).Flag And _Filtre) <> 0) Then
                    _EnregistrementsFiltres.Add(Enregistrements(Index))
                    Trier = True
                End If

            End If

        Next

        If (Trier = True) Then
            TrierEnregistrementsFiltres()
        End If

    End Sub

    ''' <summary>
    ''' Example: "Transpondeur DESC" sorts by transponder, newest first among equal numbers, because
    ''' the whole comparison is reversed. Any text without "Transpondeur" sorts by time.
    ''' </summary>
    Private Sub TrierEnregistrementsFiltres()

        Dim TriChamp As EnregistrementComparer.EnumTriChamp
        Dim OrdreCroissant As Boolean

        If (_Tri.Contains("DESC") = True) Then
            OrdreCroissant = False
        Else
            OrdreCroissant = True
        End If

        If (_Tri.Contains("Transpondeur") = True) Then
            TriChamp = EnregistrementComparer.EnumTriChamp.Transpondeur
        Else
            TriChamp = EnregistrementComparer.EnumTriChamp.DateHeure
        End If

        _EnregistrementsFiltres.Sort(New EnregistrementComparer(TriChamp, OrdreCroissant))

        RaiseEvent EnregistrementsFiltresChange(Me, New EventArgs())

    End Sub

    ''' <summary>
    ''' With continuous recording the newest record is marked at once. With detection only, a
    ''' bookmark event is queued at the newest buffered image and handled by EnregistrerImagesRecues
    ''' like any other event.
    ''' </summary>
    Public Sub AjouterSignet()

        If (_Enregistrer = True) Then

            If (_EnregistrerEnContinu = True) Then
                If (NombreImages > 0) Then
                    ModifierSignet(_Enregistrements.Last.DateHeure, Enregistrement.EnumFlag.Signet)
                End If
            ElseIf (_EnregistrerDetectionSystemeChronometrage = True OrElse _EnregistrerDetectionMouvement = True) Then

                If (_ImagesMemoireTampon.Count <> 0) Then
                    Dim DateHeure As DateTime = _ImagesMemoireTampon.Last.DateHeure
                    EnregistrerMemoireTampon(DateHeure, 0, Enregistrement.EnumFlag.Signet)
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Sets a flag on the records whose time matches exactly; times that match nothing are skipped.
    ''' Records flagged by photocell, transponder or motion are never changed: setting a flag makes
    ''' a flagged copy, and clearing one leaves them as they are.
    ''' </summary>
    Private Sub ModifierSignets(ByVal DatesHeures() As DateTime, ByVal Flag As Enregistrement.EnumFlag)

        If (EstOuvert = True) Then

            Dim Index As Integer
            Dim IndexEnregistrement As Integer
            Dim Enregistrement As Enregistrement
            Dim EnregistrementsModifies As List(Of Enregistrement) = New List(Of Enregistrement)

            For Index = 0 To DatesHeures.Length - 1

                IndexEnregistrement = RechercherIndexEnregistrement(DatesHeures(Index), True)
                If (IndexEnregistrement <> -1) Then

                    Enregistrement = _Enregistrements(IndexEnregistrement)

                    If ((Enregistrement.Flag And Enregistrement.EnumFlag.LectureSeule) <> 0) Then
                        If (Flag <> Enregistrement.EnumFlag.Aucun) Then

                            Enregistrement = CopierEnregistrement(IndexEnregistrement, _Enregistrements(IndexEnregistrement).DateHeure)
                            Enregistrement.Flag = Flag

                            AjouterEnregistrement(Enregistrement)
                            EcrireEnregistrement(Enregistrement)
                        End If
                    Else

                        Enregistrement.Flag = Flag
                        EcrireEnregistrement(Enregistrement)

                    End If
                    ' Records left unchanged are added too; checking them against the filter does
                    ' no harm.
                    EnregistrementsModifies.Add(Enregistrement)

                End If

            Next

            If (EnregistrementsModifies.Count <> 0) Then
                VerifierEnregistrementsFiltres(EnregistrementsModifies.ToArray())
            End If

        End If

    End Sub

    Public Sub ModifierSignet(ByVal DateHeure As DateTime, ByVal Flag As Enregistrement.EnumFlag)
        ModifierSignets(New DateTime() {DateHeure}, Flag)
    End Sub

    Public Sub SupprimerSignets(ByVal DatesHeures() As DateTime)
        ModifierSignets(DatesHeures, Enregistrement.EnumFlag.Aucun)
    End Sub

    ''' <summary>
    ''' Searches entries 1 onward only, so the synchronisation record is never returned. Returns -1
    ''' for an index with no images or, when RechercheExacte is set, for no exact match. Otherwise
    ''' it returns the nearest record: with dates 10 and 20, a search for 14 gives the 10 and a
    ''' search for 15 gives the 20, because a tie goes to the later record.
    ''' </summary>
    Private Function RechercherIndexEnregistrement(ByVal DateHeure As DateTime, ByVal RechercheExacte As Boolean) As Integer

        If (_Enregistrements.Count > 1) Then

            'Recherche dichotomique
            Dim Index As Integer = _Enregistrements.BinarySearch(1, _Enregistrements.Count - 1, New Enregistrement(DateHeure), _EnregistrementsDateHeureComparer)

            If (Index < 0 AndAlso RechercheExacte = False) Then
                ' The complement of a negative result is the insertion point, the first record
                ' later than the date.
                Index = Not (Index)
                If (Index = _Enregistrements.Count) Then
                    Index -= 1
                ElseIf (Index <> 0) Then
                    ' At insertion point 1 this comparison uses entry 0; if that wins, the index
                    ' becomes 0 and is moved back to 1 below.
                    If (DateHeure.Subtract(_Enregistrements(Index - 1).DateHeure) < _Enregistrements(Index).DateHeure.Subtract(DateHeure)) Then
                        Index -= 1
                    End If
                End If
            ElseIf (Index < 0) Then
                ' An exact search that finds no record answers -1, as an empty file does.
                Index = -1
            End If

            If (Index = 0) Then
                Index = 1
            End If

            Return Index

        Else
            Return -1
        End If

    End Function

    ''' <summary>
    ''' Searches the filtered view in its current sort order and needs an exact time; returns -1
    ''' when there is no match.
    ''' </summary>
    Public Function RechercherIndexEnregistrementFiltres(ByVal DateHeure As DateTime) As Integer
        For Index As Integer = 0 To _EnregistrementsFiltres.Count - 1
            If (_EnregistrementsFiltres(Index).DateHeure = DateHeure) Then
                Return Index
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Loads the image of the record nearest the time; Nothing when the index has no images.
    ''' </summary>
    Public Function RechercherImage(ByVal DateHeure As DateTime) As Recherche
        Dim Index As Integer = RechercherIndexEnregistrement(DateHeure, False)
        If (Index > 0) Then
            Return RechercherImage(Index)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' The time is measured from synchronisation.
    ''' </summary>
    Public Function RechercherImage(ByVal Temps As TimeSpan) As Recherche
        If (_Enregistrements.Count > 1) Then
            Return RechercherImage(DateHeureSynchronisation.Add(Temps))
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' An index outside the images is clamped to the first or last image. A short read or any error
    ''' gives Nothing, and errors are also logged.
    ''' </summary>
    Public Function RechercherImage(ByVal Index As Integer) As Recherche

        Try

            If (EstOuvert = True AndAlso _Enregistrements.Count > 1) Then

                If (Index < 1) Then
                    Index = 1
                ElseIf (Index > _Enregistrements.Count - 1) Then
                    Index = _Enregistrements.Count - 1
                End If

                If (EstOuvert = True) Then

                    _fsImage.Position = _Enregistrements(Index).PositionImage
                    Dim Image(_Enregistrements(Index).TailleImage - 1) As Byte

                    If (_fsImage.Read(Image, 0, Image.Length) = Image.Length) Then
                        Dim DateHeure As DateTime = _Enregistrements(Index).DateHeure
                        Dim TempsEcoule As TimeSpan = ObtenirTempsEcoule(DateHeure)
                        Return New Recherche(DateHeure, TempsEcoule, Index, Image)
                    End If

                End If

            End If

        Catch ex As Exception
            FormMain.EcrireException(ex, False)
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Measures from synchronisation, or from the first image when no synchronisation time is set;
    ''' if either date is MinValue the result is zero.
    ''' </summary>
    Public Function ObtenirTempsEcoule(ByVal DateHeure As DateTime) As TimeSpan
        Dim DateHeureReference As DateTime
        If (DateHeureSynchronisation <> DateTime.MinValue) Then
            DateHeureReference = DateHeureSynchronisation
        Else
            DateHeureReference = DateHeureDebut
        End If
        If (DateHeure <> DateTime.MinValue AndAlso DateHeureReference <> DateTime.MinValue) Then
            Return DateHeure.Subtract(DateHeureReference)
        Else
            Return TimeSpan.Zero
        End If
    End Function

#Region "Protection logiciel"

    ''' <summary>
    ''' Without Initialiser, runs a check through ModuleDris and ends the whole process with End if
    ''' the call or any returned code differs from what is expected. Either way, the next check is
    ''' scheduled 5 to 15 minutes later, since Random.Next excludes its upper bound.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)>
    Private Sub VerifierMemoireTampon(ByVal Initialiser As Boolean)

        Dim Random As Random = New Random()
        Dim s As ModuleDris.StructDris = New ModuleDris.StructDris()

        If (Initialiser = False) Then

            Dim Retour As Integer

            ModuleDris.RandomSet(s)

            s.header1 = AscW("D"c)
            s.header2 = AscW("R"c)
            s.header3 = AscW("I"c)
            s.header4 = AscW("S"c)
            s.size = Marshal.SizeOf(s)
            s.myfunction = 1
            s.flags = 129

            ModuleDris.SetAltLicenceName(s, My.Application.Info.AssemblyName)

            Retour = ModuleDris.DDProtCheck32(s, Nothing)

            If (Retour <> 0 OrElse s.ret_code <> 0) OrElse (s.sdsn <> 11087) Then
                End
            End If

        End If

        _VerifierMemoireTampon = DateTime.Now.AddMinutes(Random.Next(5, 16))

    End Sub

#End Region

    ''' <summary>
    ''' An event waiting in the queue until the images after it have arrived.
    ''' </summary>
    Public Class EnregistrementMemoireTampon

        Public DateHeure As DateTime = DateTime.MinValue
        Public Transpondeur As Integer = 0
        Public Flag As Enregistrement.EnumFlag = Enregistrement.EnumFlag.Aucun

        Public Sub New()
        End Sub

        Public Sub New(ByVal DateHeure As DateTime, ByVal Transpondeur As Integer, ByVal Flag As Enregistrement.EnumFlag)
            Me.DateHeure = DateHeure
            Me.Transpondeur = Transpondeur
            Me.Flag = Flag
        End Sub

    End Class

    ''' <summary>
    ''' Result of an image lookup: the record's time, its time since synchronisation, its list index
    ''' and the image bytes.
    ''' </summary>
    Public Class Recherche

        Public DateHeure As DateTime = DateTime.MinValue
        Public TempsEcoule As TimeSpan = TimeSpan.Zero
        Public Index As Integer = 0
        Public Octets() As Byte = Nothing

        Public Sub New()
        End Sub

        Public Sub New(ByVal DateHeure As DateTime, ByVal TempsEcoule As TimeSpan, ByVal Index As Integer, ByVal Octets() As Byte)
            Me.DateHeure = DateHeure
            Me.TempsEcoule = TempsEcoule
            Me.Index = Index
            Me.Octets = Octets
        End Sub

    End Class

    ''' <summary>
    ''' In-memory form of one 25-byte index record. PositionEnregistrement is its slot in the file,
    ''' while its list index changes as records are inserted.
    ''' </summary>
    Public Class Enregistrement

        Public DateHeure As DateTime = DateTime.MinValue
        Public TailleImage As Integer = 0
        Public PositionImage As Long = 0
        Public Transpondeur As Integer
        Public Flag As Byte
        Public PositionEnregistrement As Integer = 0

        Public Sub New()
        End Sub

        Public Sub New(ByVal DateHeure As DateTime)
            MyClass.New()
            Me.DateHeure = DateHeure
        End Sub

        Public Sub New(ByVal DateHeure As DateTime, ByVal TailleImage As Integer, ByVal PositionImage As Long)
            MyClass.New()
            Me.DateHeure = DateHeure
            Me.TailleImage = TailleImage
            Me.PositionImage = PositionImage
        End Sub

        ''' <summary>
        ''' The combined values are unions of single flags: SystemeChronometrage is Photocellule
        ''' plus Transpondeur, LectureSeule adds DetectionMouvement, and Tout covers all four.
        ''' </summary>
        Public Enum EnumFlag As Byte
            Aucun = &H0
            Signet = &H1
            Photocellule = &H2
            Transpondeur = &H4
            DetectionMouvement = &H8
            SystemeChronometrage = &H6
            LectureSeule = &HE
            Tout = &HF
        End Enum

    End Class

    ''' <summary>
    ''' Compares on the chosen field and breaks ties by time. DateHeure has no case of its own, so
    ''' it compares on time alone. Descending order reverses the whole result.
    ''' </summary>
    Private Class EnregistrementComparer

        Implements IComparer(Of Enregistrement)

        Private _TriChamp As EnumTriChamp
        Private _OrdreCroissant As Boolean

        Public Sub New(ByVal TriChamp As EnumTriChamp, ByVal OrdreCroissant As Boolean)
            _TriChamp = TriChamp
            _OrdreCroissant = OrdreCroissant
        End Sub

        Public Function Compare(ByVal x As Enregistrement, ByVal y As Enregistrement) As Integer Implements IComparer(Of Enregistrement).Compare

            Dim Resultat As Integer = 0

            Select Case _TriChamp

                Case EnumTriChamp.Flag
                    If (x.Flag < y.Flag) Then
                        Resultat = -1
                    ElseIf (x.Flag > y.Flag) Then
                        Resultat = 1
                    End If

                Case EnumTriChamp.Transpondeur
                    If (x.Transpondeur < y.Transpondeur) Then
                        Resultat = -1
                    ElseIf (x.Transpondeur > y.Transpondeur) Then
                        Resultat = 1
                    End If

            End Select

            If (Resultat = 0) Then
                If (x.DateHeure < y.DateHeure) Then
                    Resultat = -1
                ElseIf (x.DateHeure > y.DateHeure) Then
                    Resultat = 1
                End If
            End If

            If (_OrdreCroissant = True) Then
                Return Resultat
            Else
                Return -Resultat
            End If

        End Function

        Public Enum EnumTriChamp As Integer
            Flag = 0
            DateHeure = 1
            Transpondeur = 2
        End Enum

    End Class

End Class
