' Connects the main form to the camera and to the timing system, and feeds what they send into the
' camera file and the recordings grid. Camera and timing-system events can arrive off the UI
' thread, so each handler re-posts itself with BeginInvoke and works only in the UI-thread pass.
' Received images go to FichierCamera.EnregistrerImagesRecues and, in live mode, to the picture
' box. Timing passages and motion detections go to FichierCamera.EnregistrerMemoireTampon. The
' grid has no rows of its own: its RowCount follows the filtered count, and its selection is
' remembered as record hash codes in _EnregistrementsFiltresSelection. Camera must exist before
' AppliquerOptionsCamera runs, because that method sets Camera properties directly.
Imports System.IO
Imports System.Globalization
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Drawing.Imaging
Imports Syvivex.Chronometre
Imports Syvivex.Camera
Imports Syvivex.Fonctions
Imports AForge.Vision.Motion
Imports System.Threading

Partial Public Class FormMain

    ''' <summary>
    ''' Trier les enregistrements
    ''' </summary>
    Private Sub dgvEnregistrementsFiltres_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgvEnregistrementsFiltres.ColumnHeaderMouseClick
        ' Only columns set to Programmatic sort mode are handled here; other columns are left to
        ' the grid's own sorting.
        If dgvEnregistrementsFiltres.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then
            ' Inverser le tri
            If dgvEnregistrementsFiltres.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.None Then
                ' Runs only when the clicked column shows no glyph yet. It clears the glyph on
                ' every other column, so at most one header ever shows a sort direction.
                For iColonne As Integer = 0 To dgvEnregistrementsFiltres.ColumnCount - 1
                    If dgvEnregistrementsFiltres.Columns(iColonne).HeaderCell.SortGlyphDirection <> SortOrder.None Then
                        dgvEnregistrementsFiltres.Columns(iColonne).HeaderCell.SortGlyphDirection = SortOrder.None
                    End If
                Next
            End If
            ' Ascending becomes Descending, and None or Descending becomes Ascending. A first
            ' click on a fresh column therefore always sorts ascending.
            If dgvEnregistrementsFiltres.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                dgvEnregistrementsFiltres.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending
            Else
                dgvEnregistrementsFiltres.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending
            End If

            ' Tri à effectuer
            Select Case _IndexColonnes(e.ColumnIndex)
                ' _IndexColonnes maps grid columns to record fields. The DateHeure and Temps columns
                ' both sort on DateHeure.
                Case EnumColonnes.DateHeure, EnumColonnes.Temps
                    If dgvEnregistrementsFiltres.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                        ' The sort string is kept in Parametres. AfficherEnregistrementsFiltres
                        ' later checks it for "DESC" to decide whether the newest row is at the
                        ' top or the bottom.
                        Parametres.TrierEnregistrement = "DateHeure ASC"
                    Else
                        Parametres.TrierEnregistrement = "DateHeure DESC"
                    End If
                Case EnumColonnes.Numero
                    If dgvEnregistrementsFiltres.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                        ' Sorting the Numero column orders records by transponder number.
                        Parametres.TrierEnregistrement = "Transpondeur ASC"
                    Else
                        Parametres.TrierEnregistrement = "Transpondeur DESC"
                    End If
                ' The Type column leaves the sort string as it was, even though its glyph changes
                ' above.
                Case EnumColonnes.Type
            End Select

            ' Mise à jour de l'affichage
            FichierCamera.Tri = Parametres.TrierEnregistrement
            ' The rows are read by index from FichierCamera, so repainting is enough to show the
            ' order just set through Tri.
            dgvEnregistrementsFiltres.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Si clique sur une cellule stopper le défilement automatique
    ''' </summary>
    Private Sub dgvEnregistrementsFiltres_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvEnregistrementsFiltres.CellClick
        ' RowIndex -1 is the header row. Only clicks on data cells turn off auto-scroll and
        ' show-last, so the next refresh does not override the row the user picked.
        If e.RowIndex <> -1 Then
            tsbEnregistrementDefilementAutomatique.Checked = False
            tsbEnregistrementAfficherDernier.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Un changement a été effectué dans la sélection
    ''' </summary>
    Private Sub dgvEnregistrementsFiltres_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvEnregistrementsFiltres.SelectionChanged
        ' Shared by the loop below.
        Dim IndexLigne As Integer

        ' Mémoriser les enregistrements sélectionnés
        _EnregistrementsFiltresSelection.Clear()
        ' The selection is stored as record hash codes, not row indices, because indices shift
        ' whenever the filter or the sort changes. AfficherEnregistrementsFiltres uses these
        ' hashes to select the same records again.
        Dim IndexLigneSelectionnees() As Integer = dgvEnregistrementsFiltres.ObtenirIndexLignesSelectionnees()
        For IndexLigne = 0 To IndexLigneSelectionnees.Length - 1
            _EnregistrementsFiltresSelection.Add(FichierCamera(IndexLigneSelectionnees(IndexLigne)).GetHashCode)
        Next

        ' Afficher l'image sélectionnée
        If IndexLigneSelectionnees.Length = 1 Then
            ' Only a single selected row drives the image display. The record's DateHeure picks
            ' the image, and a multi-row selection leaves the current image in place.
            AfficherImage(FichierCamera(IndexLigneSelectionnees(0)).DateHeure)
        End If

        ' Activer la suppression d'un signet si le signet est le seul enregistrement sélectionné
        ActiverMenuSignetSupprimer()
    End Sub

    ''' <summary>
    ''' La liste des enregistrements filtrés a changée
    ''' </summary>
    Private Sub FichierCamera_EnregistrementsFiltresChange(ByVal Sender As Object, ByVal e As EventArgs) Handles FichierCamera.EnregistrementsFiltresChange
        ' Rebuilds the grid each time the camera file reports a change in its filtered list.
        AfficherEnregistrementsFiltres()
    End Sub

    ''' <summary>
    ''' Un filtre a changé
    ''' </summary>
    Private Sub chkSignet_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' This handler has no Handles clause and is shared by the four filter check boxes; sender
        ' decides which flag bit changes. Checking sets the bit with Or, and unchecking clears it
        ' with And Not, leaving the other bits alone. For example, Signet|Photocellule with
        ' chkSignet unchecked becomes Photocellule.
        If sender Is chkSignet Then
            If chkSignet.Checked Then
                FichierCamera.Filtre = FichierCamera.Filtre Or FichierCamera.Enregistrement.EnumFlag.Signet
            Else
                FichierCamera.Filtre = FichierCamera.Filtre And Not FichierCamera.Enregistrement.EnumFlag.Signet
            End If

        ElseIf sender Is chkPhotocellule Then
            If chkPhotocellule.Checked Then
                FichierCamera.Filtre = FichierCamera.Filtre Or FichierCamera.Enregistrement.EnumFlag.Photocellule
            Else
                FichierCamera.Filtre = FichierCamera.Filtre And Not FichierCamera.Enregistrement.EnumFlag.Photocellule
            End If

        ElseIf sender Is chkTranspondeur Then
            If chkTranspondeur.Checked Then
                FichierCamera.Filtre = FichierCamera.Filtre Or FichierCamera.Enregistrement.EnumFlag.Transpondeur
            Else
                FichierCamera.Filtre = FichierCamera.Filtre And Not FichierCamera.Enregistrement.EnumFlag.Transpondeur
            End If

        ElseIf sender Is chkDetectionMouvement Then
            If chkDetectionMouvement.Checked Then
                FichierCamera.Filtre = FichierCamera.Filtre Or FichierCamera.Enregistrement.EnumFlag.DetectionMouvement
            Else
                FichierCamera.Filtre = FichierCamera.Filtre And Not FichierCamera.Enregistrement.EnumFlag.DetectionMouvement
            End If
        End If

        ' Mémorise le filtre
        Parametres.FiltrerEnregistrement = FichierCamera.Filtre

        ' Sélectionner le 1er enregistrement du nouveau filtre
        SelectionnerEnregistrementFiltre()
    End Sub

    ''' <summary>
    ''' La seconde est écoulée
    ''' </summary>
    Private Sub Timer1s_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1s.Tick
        ' Mettre à jour la taille du fichier camera en cours d'enregistrement
        If FichierCamera.Enregistrer Then
            ' The image count and file size only change while recording, so the info is refreshed
            ' only then.
            AfficherInfoImages()
        End If

        ' Afficher infos camera
        If Camera IsNot Nothing Then
            ' The bandwidth and file size below are shown with two decimals in the current
            ' culture, with a unit chosen by size.
            Dim BandePassante As Long
            Dim UniteBandePassante As Single
            Dim UniteTailleFichier As Single
            Dim NomUnite As String

            ' Images par seconde recues
            tsslImagesParSecondeValeur.Text = Camera.ImagesParSeconde.ToString()

            ' Résolution images recues
            If Camera.ResolutionImage <> Size.Empty Then
                ' Once images arrive, the real received resolution is shown; before that, the
                ' configured resolution text is shown.
                tsslResolutionValeur.Text = Camera.ResolutionImage.Width.ToString() + "x" + Camera.ResolutionImage.Height.ToString()
            Else
                tsslResolutionValeur.Text = Parametres.Resolution
            End If

            ' Bande passante
            BandePassante = Camera.OctetsParSeconde
            ' The threshold is decimal but the divisors are binary. 1,500,000 B/s gives
            ' 1500000/1048576 = "1.43 Mo/s", and 900,000 B/s gives 900000/1024 = "878.91 Ko/s".
            If BandePassante > 1000000 Then
                UniteBandePassante = BandePassante / 1048576
                NomUnite = " Mo/s"
            Else
                UniteBandePassante = BandePassante / 1024
                NomUnite = " Ko/s"
            End If
            tsslBandePassanteValeur.Text = UniteBandePassante.ToString("0.00") + NomUnite

            ' Taille du fichier camera
            If FichierCamera.TailleFichier > 1000000000 Then
                ' Same scheme for the file size: 2,000,000,000 bytes gives "1.86 Go" and
                ' 500,000,000 bytes gives "476.84 Mo". A size just over the threshold, such as
                ' 1,000,000,001 bytes, shows as "0.93 Go".
                UniteTailleFichier = FichierCamera.TailleFichier / 1073741824
                NomUnite = " Go"
            Else
                UniteTailleFichier = FichierCamera.TailleFichier / 1048576
                NomUnite = " Mo"
            End If
            tsslTailleFichierValeur.Text = UniteTailleFichier.ToString("0.00") + NomUnite
        End If
    End Sub

    ''' <summary>
    ''' L'affichage des info est temporaire: action de vérification après 5 secondes
    ''' </summary>
    Private Sub TimerInfo_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerInfo.Tick
        ' Stopping first makes this a one-shot timer, so VerifierLicence runs once per start of
        ' TimerInfo.
        TimerInfo.Stop()
        VerifierLicence()
    End Sub

    ''' <summary>
    ''' La vitesse de lecture de l'enregistrement est régulièrement atteinte
    ''' Sauter à l'image suivante
    ''' </summary>
    Private Sub TimerLecture_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerLecture.Tick
        ' Playback moves the track bar one image per tick. Once it reaches Maximum, playback stops
        ' instead of wrapping around.
        If tbIndexImage.Value < tbIndexImage.Maximum Then
            tbIndexImage.Value += 1
        Else
            ArreterTimerLecture()
        End If
    End Sub

#Region "Camera"

    ''' <summary>
    ''' Démarrer la connexion à la camera
    ''' </summary>
    Private Sub OuvrirConnexionCamera()
        ' The order matters. The connection status and empty info are shown, then a new Camera is
        ' built from the stored address and credentials, and only then are options applied, since
        ' AppliquerOptionsCamera sets Camera properties.
        Try
            AfficherConnexionCamera()
            InitialiserInfoCamera()
            Camera = New Camera(Parametres.AdresseIp, Parametres.Utilisateur, Parametres.MotPasse)
            Camera.ActiverDetectionMouvements = Parametres.EnregistrerDetectionMouvement
            Camera.RectangleDetectionMouvements = Parametres.RectangleDetectionMouvements
            AppliquerOptionsCamera()
            LibererRessourceImage(True)
            ' Emptying the displayed detection rectangle lets Camera_ImagesRecues copy the
            ' camera's rectangle when the first image of this connection arrives.
            pbImage.RectangleDetectionMouvements = Rectangle.Empty
            ' The connection opens last, so every option above is already in place when images
            ' start arriving.
            Camera.OuvrirConnexion(Parametres.ImagesSeconde, Parametres.Compression, Parametres.Resolution)
            ' One LargeChange step of the image track bar equals one second of images at the
            ' configured rate.
            tbIndexImage.LargeChange = Parametres.ImagesSeconde
        Catch ex As Exception
            EcrireException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Fermer la connexion à la camera
    ''' </summary>
    Private Sub FermerConnexionCamera()
        ' The null check lets this run before any connection was ever opened.
        If Camera IsNot Nothing Then Camera.FermerConnexion()
    End Sub

    ''' <summary>
    ''' Afficher les informations de la camera à vide
    ''' </summary>
    Private Sub InitialiserInfoCamera()
        tsslCompressionValeur.Text = Parametres.Compression.ToString()
        ' An empty resolution means the camera default, shown with the localized label. Timer1s
        ' later replaces it with the real received resolution.
        If Parametres.Resolution = "" Then
            tsslResolutionValeur.Text = My.Resources.lang.ParDefaut
        Else
            tsslResolutionValeur.Text = Parametres.Resolution
        End If
        ' These fields stay blank until Timer1s fills them from the live camera.
        tsslImagesParSecondeValeur.Text = ""
        tsslBandePassanteValeur.Text = ""
        tsslTailleFichierValeur.Text = ""
        tsslImagesValeur.Text = ""
    End Sub

#End Region

#Region "Fichier Camera"

    ''' <summary>
    ''' Ouvrir un fichier camera
    ''' </summary>
    Private Sub OuvrirFichierCamera(ByVal Mode As System.IO.FileMode)
        ' Any failure here is reported through EcrireException and leaves the form running.
        Try
            ' Définir un nom de fichier par défaut
            If Parametres.FichierCamera = "" Then
                ' With no stored file name, a new one is made in the user's Personal folder from
                ' the current time. The format uses HH_mm because ':' is not allowed in Windows
                ' file names. The name is stored back in Parametres, so later opens reuse it.
                Parametres.FichierCamera = IO.Path.Combine(System.Environment.GetFolderPath(
                                                           System.Environment.SpecialFolder.Personal),
                                                           DateTime.Now.ToString("yyyy-MM-dd HH_mm") + ".cam")
            End If

            ' Initialiser les filtres
            FichierCamera.Filtre = Parametres.FiltrerEnregistrement

            ' Ouvrir le fichier camera
            FichierCamera.Ouvrir(Parametres.FichierCamera, Mode)

            ' Afficher les options
            AppliquerOptionsCamera()

            ' Afficher les informations du fichier camera
            AfficherInfoFichier()

            ' Activer la suppression d'un signet si le signet est le seul enregistrement sélectionné
            ActiverMenuSignetSupprimer()

            ' Effacer l'image affichée (si le fichier à restaurer était déjà ouvert)
            LibererRessourceImage(True)

            ' Afficher les enregistrements filtrees
            AfficherEnregistrementsFiltres()

            ' Afficher le dernier ou le 1er enregistrement
            If FichierCamera.NombreImages > 0 Then
                ' This calls the image-number overload of AfficherImage, not the DateHeure one.
                ' Passing the image count targets the last image of the file.
                AfficherImage(FichierCamera.NombreImages)
            Else
                ' Pas d'image en lecture, passer en lecture directe si ce n'est pas déjà le cas
                If Not tsbDirect.Checked Then
                    ' An empty file has nothing to play back. PerformClick runs the Direct
                    ' button's Click handler as if the user had clicked it, which switches to live
                    ' view.
                    tsbDirect.PerformClick()
                End If
            End If

        Catch ex As Exception
            EcrireException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Afficher la liste des enregistrements filtrés
    ''' </summary>
    Private Sub AfficherEnregistrementsFiltres()
        ' Détacher l'événement de sélection du grid
        RemoveHandler dgvEnregistrementsFiltres.SelectionChanged, AddressOf dgvEnregistrementsFiltres_SelectionChanged

        ' Définir le nombre d'enregistrements filtres
        dgvEnregistrementsFiltres.RowCount = FichierCamera.NombreEnregistrementsFiltres
        ' RowCount mirrors the filtered count, and Invalidate makes the cells redraw from
        ' FichierCamera. SelectionChanged was detached just above, so this resize and the
        ' ClearSelection below do not wipe _EnregistrementsFiltresSelection, which the loop below
        ' still needs.
        dgvEnregistrementsFiltres.Invalidate()

        ' Effacer toutes les sélections
        dgvEnregistrementsFiltres.ClearSelection()
        Dim IndexEnregistrement As Integer
        Dim NouvelIndex As Integer

        ' Resélectionner les enregistrements filtrés s'ils étaient précédemment sélectionnés
        Dim DernierIndexEnregistrement As Integer = FichierCamera.NombreEnregistrementsFiltres - 1

        ' In show-last mode the earlier selection is not restored; only the newest row is selected
        ' at the end.
        If Not tsbEnregistrementAfficherDernier.Checked Then
            ' With an empty list the last index is -1, so the loop does not run.
            For IndexEnregistrement = 0 To DernierIndexEnregistrement
                If _EnregistrementsFiltresSelection.Contains(FichierCamera(IndexEnregistrement).GetHashCode) Then
                    ' The handler is still detached here, so restoring these rows leaves the
                    ' remembered hash list unchanged.
                    dgvEnregistrementsFiltres.Rows(IndexEnregistrement).Selected = True
                End If
            Next
        End If

        ' Défilement automatique
        NouvelIndex = -1
        ' Auto-scroll brings the newest record into view. With a "DESC" sort it is row 0;
        ' otherwise it is the last row (row 9 of 10). The >= 0 test keeps an empty list from
        ' setting FirstDisplayedScrollingRowIndex.
        If tsbEnregistrementDefilementAutomatique.Checked AndAlso DernierIndexEnregistrement >= 0 Then
            ' Si défilement automatique
            If Parametres.TrierEnregistrement.Contains("DESC") Then
                dgvEnregistrementsFiltres.FirstDisplayedScrollingRowIndex = 0
                NouvelIndex = 0
            Else
                dgvEnregistrementsFiltres.FirstDisplayedScrollingRowIndex = DernierIndexEnregistrement
                NouvelIndex = DernierIndexEnregistrement
            End If
        End If

        ' Réattacher l'événement de sélection
        AddHandler dgvEnregistrementsFiltres.SelectionChanged, AddressOf dgvEnregistrementsFiltres_SelectionChanged

        ' Afficher le dernier enregistrement si défilement automatique ou si demandé
        If tsbEnregistrementAfficherDernier.Checked AndAlso NouvelIndex <> -1 Then
            ' This runs after the handler is attached again, so SelectionChanged fires: the hash
            ' list is updated and the image is shown. NouvelIndex is only set by auto-scroll, so
            ' show-last alone selects nothing.
            dgvEnregistrementsFiltres.Rows(NouvelIndex).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Afficher les options enregistres pour le fichier camera
    ''' </summary>
    Private Sub AppliquerOptionsCamera()
        ' Copies the stored options into the live Camera and the camera file. OuvrirFichierCamera
        ' calls this too, so Camera must already be assigned by then.
        Camera.NiveauDetectionMouvements = Parametres.NiveauMouvement
        Camera.DifferencePixelDetectionMouvements = Parametres.DifferencePixel
        FichierCamera.EnregistrerEnContinu = Parametres.EnregistrerEnContinu
        FichierCamera.EnregistrerDetectionSystemeChronometrage = Parametres.EnregistrerDetectionSystemeChronometrage
        FichierCamera.EnregistrerDetectionMouvement = Parametres.EnregistrerDetectionMouvement
        FichierCamera.MemoireTamponAvantPassage = Parametres.MemoireTamponAvantPassage
        FichierCamera.MemoireTamponApresPassage = Parametres.MemoireTamponApresPassage
        ' Keeps the file's sort order in line with the sort string the header clicks stored.
        FichierCamera.Tri = Parametres.TrierEnregistrement
    End Sub

#End Region

#Region "Evenements Camera"

    ''' <summary>
    ''' Afficher l'état de la connexion de la Camera
    ''' </summary>
    Private Sub AfficherConnexionCamera()
        ' Each of the three states sets an icon and a localized status after the address. Any
        ' other value leaves both labels as they were.
        Select Case Camera.Connexion
            Case Camera.EnumConnexion.Connecte
                tsslCamera.Image = My.Resources.Valide16x16
                tsslCameraValeur.Text = Parametres.AdresseIp + " (" + My.Resources.lang.Connecte + ")"
            Case Camera.EnumConnexion.ConnexionEnCours
                tsslCamera.Image = My.Resources.Invalide16x16
                tsslCameraValeur.Text = Parametres.AdresseIp + " (" + My.Resources.lang.ConnexionEnCours + ")"
            Case Camera.EnumConnexion.Deconnecte
                tsslCamera.Image = My.Resources.Invalide16x16
                tsslCameraValeur.Text = Parametres.AdresseIp + " (" + My.Resources.lang.Deconnecte + ")"
        End Select
    End Sub

    ''' <summary>
    ''' Changement état de la connexion à la camera
    ''' </summary>
    Private Sub Camera_ConnexionChange(ByVal Sender As Object, ByVal e As EventArgs) Handles Camera.ConnexionChange
        Try
            ' The event can be raised off the UI thread. BeginInvoke posts the same handler with
            ' the same arguments to the UI thread without waiting, and that second pass takes the
            ' Else branch.
            If InvokeRequired Then
                BeginInvoke(New DelegateCameraConnexionChange(AddressOf Camera_ConnexionChange), New Object() {Sender, e})
            Else
                ' Afficher l'état de la connexion
                AfficherConnexionCamera()

                ' Activer le menu camera
                ActiverMenuCamera()

                ' Si connecté
                If Camera.Connexion = Camera.EnumConnexion.Connecte Then
                    ' S'il n'y a pas de fichier ouvert en lecture directe, passer en lecture directe
                    If Not tsbDirect.Checked Then
                        ' On connecting, live view is turned on if it is not already. If it is
                        ' already on, only the image info is refreshed.
                        tsbDirect.PerformClick()
                    Else
                        ' Afficher les informations de l'enregistrement
                        AfficherInfoImages()
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Une image a été recue
    ''' </summary>
    Private Sub Camera_ImagesRecues(ByVal Sender As Object, ByVal e As Camera.EventArgsCameraImage) Handles Camera.ImagesRecues
        Try
            If InvokeRequired Then
                ' Same UI-thread re-post as the connection handler.
                BeginInvoke(New DelegateCameraImagesRecues(AddressOf Camera_ImagesRecues), New Object() {Sender, e})
            Else
                ' Enregistrer les images
                FichierCamera.EnregistrerImagesRecues(e.ImagesRecues)

                ' Afficher la dernière image
                Dim IndexDerniereImageRecue As Integer = e.ImagesRecues.Length - 1
                ' Every batch is passed to the camera file, but only a non-empty batch updates the
                ' display. With 3 images, index 2, the newest, is shown; with 0 images the index
                ' is -1 and the display is left alone.
                If IndexDerniereImageRecue >= 0 Then
                    ' The newest received image is kept in the form field DerniereImageRecue.
                    DerniereImageRecue = e.ImagesRecues(IndexDerniereImageRecue)

                    ' Définir le rectangle de détection de mouvement s'il est vide
                    If pbImage.RectangleDetectionMouvements.IsEmpty AndAlso Parametres.EnregistrerDetectionMouvement Then
                        ' The displayed detection rectangle is copied from the camera only while
                        ' it is empty. After OuvrirConnexionCamera empties it, this happens once
                        ' per connection.
                        pbImage.RectangleDetectionMouvements = Camera.RectangleDetectionMouvements
                    End If

                    ' Afficher en direct
                    If tsbDirect.Checked Then
                        ' Outside live mode, images are still recorded but not drawn.
                        AfficherImage(DerniereImageRecue.Octets)
                    End If
                End If
            End If
        Catch ex As Exception
            EcrireException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Allocates a fixed 1920x1080 32-bit ARGB bitmap and copies the bytes straight into its pixel
    ''' memory, starting at the first row. Octets must hold raw pixels with at most 1920*4*1080 =
    ''' 8,294,400 bytes, laid out as rows of 7,680 bytes. The caller owns and disposes the returned
    ''' bitmap.
    ''' </summary>
    Private Function CopyDataToBitmap(ByVal Octets As Byte()) As Bitmap
        'Lock the bitmap's bits.  
        Dim aTestBitmap As New Bitmap(1920, 1080, PixelFormat.Format32bppArgb)
        ' The lock covers the whole bitmap in write-only mode, so no existing pixels are read
        ' back.
        Dim aRectangle As Rectangle = New Rectangle(0, 0, aTestBitmap.Width, aTestBitmap.Height)
        Dim aBitmapData As BitmapData = aTestBitmap.LockBits(aRectangle, ImageLockMode.WriteOnly, aTestBitmap.PixelFormat)

        'get the address of the first line.  
        Dim aPointer As IntPtr = aBitmapData.Scan0

        'Copy the RGB values back to the bitmap  
        Marshal.Copy(Octets, 0, aPointer, Octets.Length)

        'Unlock the bits.  
        aTestBitmap.UnlockBits(aBitmapData)

        ' The bits are unlocked before returning, so the bitmap can be drawn.
        Return aTestBitmap
    End Function

    ''' <summary>
    ''' Des données ont été recues
    ''' </summary>
    Private Sub Camera_DonneesRecues(ByVal Sender As Object, ByVal e As Camera.EventArgsDonneesRecues) Handles Camera.DonneesRecues
        Try
            If InvokeRequired Then
                ' Same UI-thread re-post as the other camera handlers.
                BeginInvoke(New DelegateCameraDonneesRecues(AddressOf Camera_DonneesRecues), New Object() {Sender, e})
            Else
                Dim Reponse As String
                ' A null or empty body decodes to an empty string. Otherwise the count passed is
                ' Length-1, so the last byte is left out: 10 bytes decode as 9.
                If e.Octets IsNot Nothing AndAlso e.Octets.Length <> 0 Then
                    Reponse = Camera.Encodage.GetString(e.Octets, 0, e.Octets.Length() - 1)
                Else
                    Reponse = ""
                End If

                ' The branch depends on which camera command produced this response.
                Select Case e.Commande
                    Case Camera.EnumCommande.LireVideoMjpg
                        ' A failed MJPEG stream request shows the HTTP code both as a number and
                        ' as a name, for example 401 "Unauthorized".
                        If e.CodeHttp <> System.Net.HttpStatusCode.OK Then
                            MessageBox.Show(My.Resources.lang.MessageErreurConnexionCamera + ControlChars.NewLine +
                                            My.Resources.lang.Erreur + " " + CInt(e.CodeHttp).ToString() + " """ + e.CodeHttp.ToString() + """",
                                                My.Resources.lang.Erreur,
                                                MessageBoxButtons.OK,
                                                MessageBoxIcon.Error)
                        End If

                    Case Camera.EnumCommande.LireAdresseMac
                        ' A successful MAC read needs no action. On failure, the connection status
                        ' and camera menu are refreshed before the error is shown.
                        If e.CodeHttp = System.Net.HttpStatusCode.OK Then
                        Else
                            AfficherConnexionCamera()
                            ActiverMenuCamera()
                            AfficherMessageErreurCamera(e)
                        End If

                    Case Camera.EnumCommande.Panoramique,
                         Camera.EnumCommande.Inclinaison,
                         Camera.EnumCommande.Zoom,
                         Camera.EnumCommande.Luminosite,
                         Camera.EnumCommande.MiseAuPoint,
                         Camera.EnumCommande.Optique,
                         Camera.EnumCommande.MiseAuPointAutomatique,
                         Camera.EnumCommande.OptiqueAutomatique,
                         Camera.EnumCommande.MiseAuPointAutomatiqueOpticsSetup,
                         Camera.EnumCommande.MiseAuPointOpticsSetup,
                         Camera.EnumCommande.ZoomOpticsSetup

                        ' Plus de demande en attente de traitement
                        If FormCameraControle IsNot Nothing Then FormCameraControle.AttenteReponseCamera = False

                        ' For these commands both 200 OK and 204 NoContent count as success.
                        If e.CodeHttp = System.Net.HttpStatusCode.OK OrElse e.CodeHttp = System.Net.HttpStatusCode.NoContent Then
                        Else
                            AfficherMessageErreurCamera(e)
                        End If

                    Case Camera.EnumCommande.LireDateHeure
                        If e.CodeHttp = System.Net.HttpStatusCode.OK Then
                            ' A 200 reply can still carry a JSON error, so the body is checked for
                            ' "error" before it is parsed.
                            If Not Reponse.Contains("error") Then
                                ' Takes the value that follows the "dateTime" key in the response.
                                Dim ChaineDateHeure As String = Syvivex.Fonctions.Chaine.ObtenirValeurChamp(Reponse, 0, """dateTime"": ", """", """")
                                Dim DateHeure As DateTime
                                ' The format needs the literal T and Z. With AssumeUniversal the
                                ' text is read as UTC.
                                If DateTime.TryParseExact(ChaineDateHeure,
                                    "yyyy-MM-dd\THH:mm:ss\Z",
                                    CultureInfo.InvariantCulture, DateTimeStyles.AssumeUniversal, DateHeure) Then
                                End If

                            Else
                                ' The code and message of the JSON error are shown to the user.
                                AfficherMessageErreurCameraJson(Reponse)
                            End If
                        Else
                            AfficherMessageErreurCamera(e)
                        End If

                    Case Camera.EnumCommande.EcrireDateHeure
                        If e.CodeHttp = System.Net.HttpStatusCode.OK Then
                            ' Writing the date uses the same two checks: the HTTP status, then an
                            ' "error" text in the body.
                            If Not Reponse.Contains("error") Then
                            Else
                                AfficherMessageErreurCameraJson(Reponse)
                            End If
                        Else
                            AfficherMessageErreurCamera(e)
                        End If

                    Case Else
                        ' Any other command only reports HTTP codes other than OK.
                        If e.CodeHttp <> System.Net.HttpStatusCode.OK Then
                            AfficherMessageErreurCamera(e)
                        End If
                End Select
            End If
        Catch ex As Exception
            EcrireException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Recevoir une détection de mouvement de la camera
    ''' </summary>
    Private Sub Camera_DetectionMouvements(ByVal Sender As Object, ByVal e As Camera.EventArgsDetectionMouvement) Handles Camera.DetectionMouvements
        Try
            If InvokeRequired Then
                BeginInvoke(New DelegateCameraDetectionMouvementsRecu(AddressOf Camera_DetectionMouvements), New Object() {Sender, e})
            Else
                ' Motion detections are ignored unless the camera is connected.
                If Camera.Connexion = Camera.EnumConnexion.Connecte Then
                    ' Afficher le second image à blanc si detection
                    pbImage.DetectionMouvements()

                    ' Mémoriser la detection de mouvement en tenant compte du temps de sauvegarde
                    FichierCamera.EnregistrerMemoireTampon(e.DateHeure, 0, FichierCamera.Enregistrement.EnumFlag.DetectionMouvement)
                End If
            End If
        Catch ex As Exception
            EcrireException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Afficher le message d'erreur recu par la camera
    ''' </summary>
    Public Sub AfficherMessageErreurCamera(ByVal e As Camera.EventArgsDonneesRecues)
        ' The message shows the localized text, the HTTP code as a number and as a name, and the
        ' command that failed.
        MessageBox.Show(My.Resources.lang.MessageErreurReponseCamera + ControlChars.NewLine +
                        My.Resources.lang.Erreur + " " + CInt(e.CodeHttp).ToString() + " """ + e.CodeHttp.ToString() + """" + ControlChars.NewLine +
                        e.Commande.ToString(), My.Resources.lang.Erreur, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Afficher le message d'erreur recu par la camera
    ''' </summary>
    Private Sub AfficherMessageErreurCameraJson(ByVal Reponse As String)
        ' Both values are pulled from the raw JSON text by key, not by a JSON parser.
        Dim ChaineCode As String = Syvivex.Fonctions.Chaine.ObtenirValeurChamp(Reponse, 0, """code"":", """", """")
        Dim ChaineMessage As String = Syvivex.Fonctions.Chaine.ObtenirValeurChamp(Reponse, 0, """message"":", """", """")
        MessageBox.Show(My.Resources.lang.MessageErreurReponseCamera + ControlChars.NewLine +
                        My.Resources.lang.Erreur + " " + ChaineCode + ControlChars.NewLine +
                        ChaineMessage, My.Resources.lang.Erreur, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

#End Region

#Region "Chronometre"

    ''' <summary>
    ''' Démarrer la connexion au Chronometre
    ''' </summary>
    Private Sub OuvrirConnexionChronometre()
        Try
            Dim ChronometreConnexion As Syvivex.Chronometre.Connexion
            Dim CheminLog As String

            ' Définir les paramètres de connexion du chronometre
            ChronometreConnexion = Parametres.ChronometreConnexion
            ' When the connection is disabled, no connection is opened, but the log file is still
            ' opened and the status labels are hidden.
            If ChronometreConnexion.Activer Then
                ' Ouvrir la connexion chronometre
                If ChronometreConnexion.UtiliserPortSerie Then
                    ' A serial port or a network address is used, depending on the stored
                    ' connection type.
                    Chronometre.OuvrirConnexion(ChronometreConnexion.PortSerie, ChronometreConnexion.Protocole)
                Else
                    Chronometre.OuvrirConnexion(ChronometreConnexion.AdresseIP,
                                                ChronometreConnexion.PortDistant,
                                                ChronometreConnexion.Protocole, "", ChronometreConnexion.PortLocal)
                End If
            End If

            ' Mémoriser les données recues dans le fichier log
            CheminLog = Path.Combine(Fichier.ObtenirRepertoireData(), "Log\" + DateTime.Now.ToString("yyyy-MM-dd") + ".txt")
            ' The log path is the Log folder under the data directory, with one file per day named
            ' yyyy-MM-dd.txt.
            Chronometre.OuvrirFichierDonneesRecues(CheminLog, False)

            ' Afficher ou pas le composant de connexion
            tsslChronometre.Visible = ChronometreConnexion.Activer
            ' The status labels are visible only while the connection is enabled.
            tsslChronometreValeur.Visible = ChronometreConnexion.Activer

            ' Afficher l'état de la connexion
            AfficherConnexionChronometre()

            ' Paramétrer les options du chronometre
            AppliquerOptionsChronometre()

        Catch ex As Exception
            ' Afficher l'état de la connexion
            AfficherConnexionChronometre()

            ' On failure the status is still shown, then the user sees the error text and the
            ' exception is logged.
            MessageBox.Show(My.Resources.lang.MessageErreurChronometre + ControlChars.NewLine + ex.Message,
                            My.Resources.lang.Erreur, MessageBoxButtons.OK, MessageBoxIcon.Error)
            EcrireException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Fermer la connexion au chronometre
    ''' </summary>
    Private Sub FermerConnexionChronometre()
        ' The connection is closed before the received-data log file.
        Chronometre.FermerConnexion()
        Chronometre.FermerFichierDonneesRecues()
    End Sub

    ''' <summary>
    ''' Paramétrer le chronometre avec les options enregistrées
    ''' </summary>
    Private Sub AppliquerOptionsChronometre()
        Dim IndexTranspondeur As Integer

        ' The length of the Parametres array sets the loop count. Each missed-transponder time
        ' goes to the same index in Chronometre.
        For IndexTranspondeur = 0 To Parametres.DifferencesTranspondeurManque.Length - 1
            Chronometre.TempsTranspondeursManques(IndexTranspondeur) = Parametres.DifferencesTranspondeurManque(IndexTranspondeur)
        Next
        Chronometre.DetecterTranspondeursManques = Parametres.EnregistrementDifferencesTranspondeurManque

        ' This setting decides whether passages carry a time of day or a race time;
        ' Chronometre_PassageRecu relies on it.
        Chronometre.TempsCourseHeureJour = Parametres.ChronometreConnexion.TempsCourseHeureJour
    End Sub

    ''' <summary>
    ''' Afficher l'état de la connexion
    ''' </summary>
    Private Sub AfficherConnexionChronometre()
        ' Connecte and Deconnecte have their own texts; any other state is shown as connecting.
        If Chronometre.Connexion = Syvivex.Chronometre.Systeme.EnumConnexion.Connecte Then
            tsslChronometre.Image = My.Resources.Valide16x16
            tsslChronometreValeur.Text = Parametres.ChronometreConnexion.ToString(False) + " (" + My.Resources.lang.Connecte + ")"
        Else
            tsslChronometre.Image = My.Resources.Invalide16x16
            If Chronometre.Connexion = Syvivex.Chronometre.Systeme.EnumConnexion.Deconnecte Then
                tsslChronometreValeur.Text = Parametres.ChronometreConnexion.ToString(False) + " (" + My.Resources.lang.Deconnecte + ")"
            Else
                tsslChronometreValeur.Text = Parametres.ChronometreConnexion.ToString(False) + " (" + My.Resources.lang.ConnexionEnCours + ")"
            End If
        End If
    End Sub

#End Region

#Region "Evenements Chronometre"

    ''' <summary>
    ''' Changement état de la connexion au chronometre
    ''' </summary>
    Private Sub Chronometre_ConnexionChange(ByVal Sender As Object, ByVal e As EventArgs) Handles Chronometre.ConnexionChange
        Try
            If InvokeRequired Then
                ' Same UI-thread re-post as the camera handlers.
                BeginInvoke(New DelegateChronometreConnexionChange(AddressOf Chronometre_ConnexionChange), New Object() {Sender, e})
            Else
                ' Afficher l'état de la connexion
                AfficherConnexionChronometre()
            End If
        Catch ex As Exception
            EcrireException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Réception de l'état du chronometre
    ''' </summary>
    Private Sub Chronometre_EtatRecu(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Chronometre.EtatRecu
        Try
            If InvokeRequired Then
                BeginInvoke(New DelegateChronometreEtatRecu(AddressOf Chronometre_EtatRecu), New Object() {Sender, e})
            Else
            End If
        Catch ex As Exception
            EcrireException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Un passage a été detecté par le chronometre
    ''' </summary>
    Private Sub Chronometre_PassageRecu(ByVal Sender As Object, ByVal e As Syvivex.Chronometre.EventArgsPassage) Handles Chronometre.PassageRecu
        Try
            If InvokeRequired Then
                BeginInvoke(New DelegateChronometrePassageRecu(AddressOf Chronometre_PassageRecu), New Object() {Sender, e})
            Else
                Dim Enregistrer As Boolean
                Dim DateHeureEnregistrement As DateTime
                Dim TempsEnregistrement As TimeSpan
                Dim Flag As FichierCamera.Enregistrement.EnumFlag
                ' A passage on a channel outside CanauxActifs, or on a disabled channel, is
                ' ignored rather than raising an exception.
                If e.Canal < Parametres.CanauxActifs.Length AndAlso Parametres.CanauxActifs(e.Canal) Then

                    ' Vérifier que le passage doit être enregistré
                    With e
                        ' A passage with transponder number 0 is kept when photocell recording or
                        ' missed-transponder recording is on. A nonzero transponder is kept only
                        ' when transponder recording is on. For example, transponder 1234 with
                        ' only photocell recording enabled is dropped.
                        Enregistrer = _
                            ((Parametres.EnregistrementPhotoCellule OrElse Parametres.EnregistrementDifferencesTranspondeurManque) AndAlso .Transpondeur = 0) _
                            OrElse _
                            (Parametres.EnregistrementTranspondeur AndAlso .Transpondeur <> 0)
                    End With

                    ' Enregistrer le passage
                    If Enregistrer Then
                        ' EstPhotocellule chooses both the flag and which pair of times, photocell
                        ' or transponder, is used.
                        If e.EstPhotocellule Then
                            Flag = FichierCamera.Enregistrement.EnumFlag.Photocellule
                            DateHeureEnregistrement = e.DateHeurePhotocellule
                            TempsEnregistrement = e.TempsPhotocellule
                        Else
                            Flag = FichierCamera.Enregistrement.EnumFlag.Transpondeur
                            DateHeureEnregistrement = e.DateHeureTranspondeur
                            TempsEnregistrement = e.TempsTranspondeur
                        End If

                        ' Si pas de demande synchronisation
                        If Not DemandeSynchronisation Then
                            ' Passages are stored only while the camera is connected, since images
                            ' are needed to record them.
                            If Camera.Connexion = Camera.EnumConnexion.Connecte Then
                                ' Mémoriser le passage en tenant compte du temps de sauvegarde
                                If Parametres.ChronometreConnexion.TempsCourseHeureJour Then
                                    ' In time-of-day mode the DateTime overload is used; otherwise
                                    ' the race-time TimeSpan overload is used.
                                    FichierCamera.EnregistrerMemoireTampon(DateHeureEnregistrement, e.Transpondeur, Flag)
                                Else
                                    FichierCamera.EnregistrerMemoireTampon(TempsEnregistrement, e.Transpondeur, Flag)
                                End If
                                ' Writes a console trace of both times, with microseconds, for
                                ' each stored passage.
                                Console.WriteLine("EnregistrerMemoireTampon " + DateHeureEnregistrement.ToString("HH:mm:ss.ffffff") + " " + TempsEnregistrement.ToString)

                            End If
                        Else ' Demande synchronisation
                            ' During a sync request, only a transponder-0 passage sets the file's
                            ' reference time. In race-time mode the wall-clock time is worked out
                            ' as now minus race time: a race time of 00:05:00 received at 10:30:00
                            ' gives 10:25:00.
                            If e.Transpondeur = 0 Then
                                If Not Parametres.ChronometreConnexion.TempsCourseHeureJour Then
                                    DateHeureEnregistrement = DateTime.Now.Subtract(TempsEnregistrement)
                                End If
                                FichierCamera.DateHeureSynchronisation = DateHeureEnregistrement
                                ' Clearing the request means only the first matching passage
                                ' syncs; later passages are recorded normally.
                                DemandeSynchronisation = False
                                AfficherInfoImages()
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors from a passage are logged without stopping the next ones.
            EcrireException(ex, False)
        End Try
    End Sub

#End Region

End Class
