' Handles the display side of the main window: the licence dongle check, enabling menus and
' toolbar items from the file, camera and licence state, moving through recorded images, drawing
' an overlay on frames, and the serial push-button. Navigation goes through the AfficherImage
' overloads. They store the search result in Recherche, show its bytes, then call
' ActiverMenuSignetImage and AfficherInfoImages to resync the track bar, the date/time fields and
' the bookmark grid. FichierCamera, Recherche, _Image and _Logo are shared across these methods.
' ActiverMenuCamera and ActiverMenuSignet must run again after recording, connection or licence
' state changes.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.IO

Imports Syvivex

Partial Public Class FormMain

#Region "Déclarations"
    ''' <summary>
    ''' Pixel margin used as the left edge of overlay text, the right gap after the logo, and extra
    ''' height added to the overlay band.
    ''' </summary>
    Private Const OFFSET_X As Integer = 10

#End Region

#Region "Licence Dongle"
    ''' <summary>
    ''' Repeats the dongle check until ret_code is 0 or the user cancels. Each pass refreshes the
    ''' licence label and the camera menus, so recording is disabled whenever the licence fails.
    ''' </summary>
    Private Sub VerifierLicence()
        Dim Resultat As DialogResult
        Dim Message As String
        ' Captured once before the loop and compared with each pass's Verifier result to decide
        ' whether to prompt.
        Dim ValeurRetour As Integer = ModuleDris.Dris.ret_code
        Dim ValeurRetourInitiale As Integer

        Do
            ValeurRetourInitiale = ModuleDris.Verifier(True)

            tslLicence.Text = ModuleCommun.LireNomDongle()
            ActiverMenuCamera()

            If ModuleDris.Dris.ret_code <> 0 Then
                ' Only these three codes select the expired-licence message; any other non-zero
                ' code gets the no-dongle message.
                If ModuleDris.Dris.ret_code = 420 OrElse
                    ModuleDris.Dris.ret_code = 422 OrElse
                    ModuleDris.Dris.ret_code = 922 Then
                    Message = My.Resources.lang.MessageLicenceExpiree
                Else
                    Message = My.Resources.lang.MessageAucunDongle
                End If
                ' The Retry/Cancel box appears only when Verifier returns something other than the
                ' ret_code read before the loop. Otherwise Cancel is forced, so the loop ends
                ' without prompting.
                If ValeurRetourInitiale <> ValeurRetour Then
                    Resultat = MessageBox.Show(Message & " (" & ModuleDris.Dris.ret_code.ToString & ")",
                                               My.Resources.lang.Information, MessageBoxButtons.RetryCancel, MessageBoxIcon.Information)
                Else
                    Resultat = DialogResult.Cancel
                End If
            End If
        Loop Until ModuleDris.Dris.ret_code = 0 OrElse Resultat = DialogResult.Cancel
    End Sub
#End Region

#Region "Menu Image"
    ''' <summary>
    ''' Loads the saved column layout from the data directory. If nothing is read, it builds four
    ''' default columns and makes the first one a centred image column. It then fills _IndexColonnes
    ''' so code can find a column's grid position from its EnumColonnes value.
    ''' </summary>
    Private Sub LireModeleColonnes()
        Dim Fichier As String

        Fichier = Path.Combine(Fonctions.Fichier.ObtenirRepertoireData(), FICHIER_MODELE_COLONNES)
        Dim Colonnes As Controles.DataGridView.Colonne() = dgvEnregistrementsFiltres.LireColonnes(Fichier)
        If Colonnes Is Nothing OrElse Colonnes.Length = 0 Then
            Dim Noms As String() = {"Type", "DateHeure", "Temps", "Numero"}
            ReDim Colonnes(Noms.Length - 1)
            For Index As Integer = 0 To Colonnes.Length - 1
                Colonnes(Index) = New Controles.DataGridView.Colonne(Noms(Index))
            Next
            Colonnes(0).TypeColonne = Controles.DataGridView.EnumTypeColonne.Image
            Colonnes(0).Alignement = DataGridViewContentAlignment.MiddleCenter
        End If

        ' Sized to the column count, so every EnumColonnes value parsed below must be less than
        ' that count.
        ReDim _IndexColonnes(Colonnes.Length - 1)
        For Index As Integer = 0 To Colonnes.Length - 1
            Colonnes(Index).Texte = Resources.ObtenirTexte(Colonnes(Index).Nom, My.Application.UICulture)
            ' Parsing ignores case and throws if a saved column name is not in EnumColonnes. If
            ' the file lists Temps first, the entry at Temps' enum value receives 0.
            Dim Numero As Integer = CType([Enum].Parse(GetType(EnumColonnes), Colonnes(Index).Nom, True), Integer)
            _IndexColonnes(Numero) = Index
        Next

        dgvEnregistrementsFiltres.AjouterColonnes(Colonnes)
    End Sub
    ''' <summary>
    ''' Writes the grid's current column layout to the same file that LireModeleColonnes reads.
    ''' </summary>
    Private Sub EcrireModeleColonnes()
        Dim Fichier As String = Path.Combine(Fonctions.Fichier.ObtenirRepertoireData(), FICHIER_MODELE_COLONNES)
        dgvEnregistrementsFiltres.EcrireColonnes(Fichier)
    End Sub

    ''' <summary>
    ''' Recomputes every camera and navigation menu state from two facts: whether a file is open and
    ''' whether the camera is connected. The licence result is a third input that applies to
    ''' recording.
    ''' </summary>
    Private Sub ActiverMenuCamera()
        Dim EstOuvert As Boolean = FichierCamera.EstOuvert

        Dim EstConnecte As Boolean
        If Camera.Connexion = Camera.EnumConnexion.Connecte Then
            EstConnecte = True
        Else
            EstConnecte = False
        End If

        tsmiDirect.Enabled = EstConnecte

        If ModuleDris.Dris.ret_code = 0 Then
            ' Recording needs a valid licence, an open file and a connected camera; this
            ' expression equals EstOuvert AndAlso EstConnecte.
            tsmiEnregistrer.Enabled = If(EstOuvert, EstConnecte, False)
        Else
            tsmiEnregistrer.Enabled = False
            ' Without a licence, active recording is switched off and the toolbar toggle is
            ' unchecked.
            FichierCamera.Enregistrer = False
            tsbEnregistrer.Checked = False
        End If

        tsmiSynchronisation.Enabled = EstConnecte
        tsmiControleCamera.Enabled = EstConnecte

        tsbDirect.Enabled = EstConnecte
        ' The toolbar record button depends only on the connection, unlike the menu item above.
        tsbEnregistrer.Enabled = EstConnecte

        tsmiDebut.Enabled = EstOuvert
        tsmiReculerRapidement.Enabled = EstOuvert
        tsmiReculer.Enabled = EstOuvert
        tsmiReculerImage.Enabled = EstOuvert
        tsmiAvancerImage.Enabled = EstOuvert
        tsmiAvancer.Enabled = EstOuvert
        tsmiAvancerRapidement.Enabled = EstOuvert
        tsmiFin.Enabled = EstOuvert

        flpMenuImage.Enabled = EstOuvert
        tbIndexImage.Enabled = EstOuvert

        ActiverMenuSignet()
        ActiverMenuSignetImage()
    End Sub
    ''' <summary>
    ''' Bookmarks can be placed only while recording is on.
    ''' </summary>
    Private Sub ActiverMenuSignet()
        If FichierCamera.Enregistrer = False Then
            tsbSignet.Enabled = False
            tsmiSignet.Enabled = False
        Else
            tsbSignet.Enabled = True
            tsmiSignet.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' A bookmark on an image needs a current search result in Recherche.
    ''' </summary>
    Private Sub ActiverMenuSignetImage()
        If Recherche Is Nothing Then
            tsbSignetImage.Enabled = False
            tsmiSignetImage.Enabled = False
        Else
            tsbSignetImage.Enabled = True
            tsmiSignetImage.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Delete and export items are enabled only when at least one grid row is selected; the
    ''' secondary items copy the primary delete item.
    ''' </summary>
    Private Sub ActiverMenuSignetSupprimer()
        Dim Etat As Boolean

        If dgvEnregistrementsFiltres.SelectedRows.Count = 0 Then
            Etat = False
        Else
            Etat = True
        End If
        tsbSignetSupprimer.Enabled = Etat
        tsmiSignetSupprimer.Enabled = Etat

        tsmiSignetSupprimer2.Enabled = tsmiSignetSupprimer.Enabled
        tsmiSignetExporter.Enabled = tsmiSignetSupprimer.Enabled
        tsmiSignetExporter2.Enabled = tsmiSignetSupprimer.Enabled
    End Sub

    ''' <summary>
    ''' Toggles recording. Confirmation is asked only when recording is currently on and
    ''' AfficherMessage is True, and any answer other than No toggles. Example: recording on, user
    ''' answers Yes, recording stops. Recording off always starts without a question.
    ''' </summary>
    Private Sub Enregistrer(Optional AfficherMessage As Boolean = True)
        If FichierCamera.Enregistrer = False OrElse
            AfficherMessage = False OrElse
            MessageBox.Show(My.Resources.lang.MessageArreterEnregistrement, My.Resources.lang.Question, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.No Then

            FichierCamera.Enregistrer = Not FichierCamera.Enregistrer
            tsbEnregistrer.Checked = FichierCamera.Enregistrer
            AfficherInfoImages()
            ' Runs after the toggle so the bookmark buttons follow the new recording state.
            ActiverMenuSignet()
        End If
    End Sub

    Private Sub CenterMenuImage()
        ' Integer division centres the image menu horizontally inside pImage.
        flpMenuImage.Left = (pImage.Width - flpMenuImage.Width) \ 2
    End Sub
    ''' <summary>
    ''' Refreshes the title, menus, elapsed time and image info after the opened file changes.
    ''' </summary>
    Private Sub AfficherInfoFichier()
        AfficherTitre()
        ActiverMenuCamera()
        tsTempsEcoule.Value = TimeSpan.Zero
        AfficherInfoImages()
        tsbEnregistrer.Checked = FichierCamera.Enregistrer
    End Sub
#End Region

#Region "Afficheur Image"
    ''' <summary>
    ''' Updates the start/end labels, the track bar range and the current position from
    ''' FichierCamera and Recherche.
    ''' </summary>
    Public Sub AfficherInfoImages()
        Dim TempsEcouleDebut As TimeSpan
        Dim TempsEcouleFin As TimeSpan

        If FichierCamera.EstOuvert AndAlso FichierCamera.NombreImages <> 0 Then
            TempsEcouleDebut = FichierCamera.ObtenirTempsEcoule(FichierCamera.DateHeureDebut)
            TempsEcouleFin = FichierCamera.ObtenirTempsEcoule(FichierCamera.DateHeureFin)
            ' Shows either elapsed time from the file start or absolute timestamps; "/" in the
            ' date format is replaced by the current culture's date separator.
            If Parametres.AfficherTempsEcouleNavigation Then
                lblImageDebut.Text = Fonctions.Conversion.TimeSpanToString(TempsEcouleDebut, "hh:mm:ss.fff")
                lblImageFin.Text = Fonctions.Conversion.TimeSpanToString(TempsEcouleFin, "hh:mm:ss.fff")
            Else
                lblImageDebut.Text = FichierCamera.DateHeureDebut.ToString("dd/MM/yyyy HH:mm:ss.fff")
                lblImageFin.Text = FichierCamera.DateHeureFin.ToString("dd/MM/yyyy HH:mm:ss.fff")
            End If

            ' In live mode the date and time fields follow the latest image.
            If tsbDirect.Checked Then
                dtDateHeureJour.Value = FichierCamera.DateHeureFin
                tsTempsEcoule.Value = TempsEcouleFin
            End If

            ' The track bar is 1-based, running from 1 to NombreImages; with no images both bounds
            ' are 0.
            tbIndexImage.Minimum = 1
            tbIndexImage.Maximum = FichierCamera.NombreImages
        Else
            lblImageDebut.Text = ""
            lblImageFin.Text = ""
            dtDateHeureJour.Value = Nothing
            tsTempsEcoule.Value = TimeSpan.Zero
            tbIndexImage.Minimum = 0
            tbIndexImage.Maximum = 0
        End If

        ' Detached while Value is set here so the code's own changes do not run
        ' tbIndexImage_ValueChanged; it is reattached at the end.
        RemoveHandler tbIndexImage.ValueChanged, AddressOf tbIndexImage_ValueChanged

        If Recherche IsNot Nothing Then
            dtDateHeureJour.Value = Recherche.DateHeure
            tsTempsEcoule.Value = Recherche.TempsEcoule
            tsslImagesValeur.Text = Recherche.Index.ToString & "/" & FichierCamera.NombreImages.ToString
            ' Clamped because a TrackBar throws when Value exceeds Maximum.
            If Recherche.Index <= tbIndexImage.Maximum Then
                tbIndexImage.Value = Recherche.Index
            Else
                tbIndexImage.Value = tbIndexImage.Maximum
            End If
            SelectionnerEnregistrementFiltre()
        Else
            tsslImagesValeur.Text = FichierCamera.NombreImages.ToString
            ' With no search result, the bar sits on the last image.
            tbIndexImage.Value = tbIndexImage.Maximum
        End If

        AddHandler tbIndexImage.ValueChanged, AddressOf tbIndexImage_ValueChanged
    End Sub
    ''' <summary>
    ''' Disposes the previous bitmap before replacing it. Null bytes leave _Image as Nothing, which
    ''' clears the picture box.
    ''' </summary>
    Private Sub AfficherImage(Octets As Byte())
        LibererRessourceImage(False)
        If Octets IsNot Nothing Then
            _Image = Fonctions.Image.ConvertirBitmapClone(Octets, Nothing)
        End If
        pbImage.Image = _Image
    End Sub
    ''' <summary>
    ''' Looks up an image by date and time. On a hit, live mode is turned off and the image is
    ''' shown. On a miss Recherche becomes Nothing, so the bookmark-image items are disabled and the
    ''' bar returns to the last image.
    ''' </summary>
    Private Sub AfficherImage(DateHeure As Date)
        Recherche = FichierCamera.RechercherImage(DateHeure)
        If Recherche IsNot Nothing Then
            tsbDirect.Checked = False
            AfficherImage(Recherche.Octets)
        End If
        ActiverMenuSignetImage()
        AfficherInfoImages()
    End Sub
    ''' <summary>
    ''' Same flow as the date overload, but the search uses elapsed time.
    ''' </summary>
    Private Sub AfficherImage(Temps As TimeSpan)
        Recherche = FichierCamera.RechercherImage(Temps)
        If Recherche IsNot Nothing Then
            tsbDirect.Checked = False
            AfficherImage(Recherche.Octets)
        End If
        ActiverMenuSignetImage()
        AfficherInfoImages()
    End Sub
    ''' <summary>
    ''' Same flow, searching by image index; DefilementSouris calls it with the stepped track bar
    ''' value.
    ''' </summary>
    Private Sub AfficherImage(Index As Integer)
        Recherche = FichierCamera.RechercherImage(Index)
        If Recherche IsNot Nothing Then
            tsbDirect.Checked = False
            AfficherImage(Recherche.Octets)
        End If
        ActiverMenuSignetImage()
        AfficherInfoImages()
    End Sub

    ''' <summary>
    ''' Disposes the held bitmap. The picture box reference is cleared only when asked, because
    ''' AfficherImage assigns a new image right after.
    ''' </summary>
    Private Sub LibererRessourceImage(InitialiserPictureBox As Boolean)
        If _Image IsNot Nothing Then
            _Image.Dispose()
            _Image = Nothing
        End If
        If InitialiserPictureBox Then
            pbImage.Image = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Selects the bookmark row that matches Recherche. Nothing is done when more than one row is
    ''' selected, so a multi-selection is not lost. The SelectionChanged handler is detached so
    ''' these changes do not trigger it.
    ''' </summary>
    Private Sub SelectionnerEnregistrementFiltre()
        If _EnregistrementsFiltresSelection.Count <= 1 Then
            RemoveHandler dgvEnregistrementsFiltres.SelectionChanged, AddressOf dgvEnregistrementsFiltres_SelectionChanged

            dgvEnregistrementsFiltres.ClearSelection()

            If Recherche IsNot Nothing Then
                Dim Index As Integer

                Index = FichierCamera.RechercherIndexEnregistrementFiltres(Recherche.DateHeure)
                ' -1 means no filtered record matches this timestamp, so no row is left selected.
                If Index <> -1 Then dgvEnregistrementsFiltres.Rows(Index).Selected = True
            End If

            AddHandler dgvEnregistrementsFiltres.SelectionChanged, AddressOf dgvEnregistrementsFiltres_SelectionChanged
        End If
    End Sub
#End Region

#Region "Logo"
    Private Sub CreerLogo()
        ' Any previous logo bitmap is disposed before a new one is built.
        If _Logo IsNot Nothing Then
            _Logo.Dispose()
            _Logo = Nothing
        End If

        Dim Logo As Bitmap

        Logo = Nothing
        If Logo IsNot Nothing Then
            Dim TailleRef As Size
            TailleRef = New Size(CInt(20000 / pbImage.Zoom), 9999) '20000 correspond à la taille souhaitée en pixel (un zoom de 100% équivaut à 1000 pixels)
            _Logo = Fonctions.Image.Redimensionner(Logo, TailleRef, True, InterpolationMode.Default)

            Logo.Dispose()
            pbImage.Invalidate()
        Else
            _Logo = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Draws a semi-transparent black band along the bottom of the frame, with up to two text lines
    ''' on the left and the logo, if any, on the right.
    ''' </summary>
    Private Sub IncrusterLogo(g As Graphics, Image As Bitmap, DateHeure As String, TempsEcoule As String)
        Dim Font As Font = Nothing
        Dim X As Integer
        Dim Y As Integer
        Dim H As Integer
        Dim Taille As SizeF
        Dim BrushRectangle As SolidBrush = Nothing
        Dim BrushText As SolidBrush = Nothing

        If Image IsNot Nothing Then
            g.TextRenderingHint = TextRenderingHint.AntiAliasGridFit
            BrushRectangle = New SolidBrush(Color.FromArgb(100, Color.Black))
            BrushText = New SolidBrush(Color.White)

            ' The font height scales inversely with the zoom: a Zoom of 100 gives 16-pixel text.
            Font = New Font(FontFamily.GenericMonospace, CSng(1600 / pbImage.Zoom), FontStyle.Bold, GraphicsUnit.Pixel)

            Taille = g.MeasureString(DateHeure, Font)
            If _Logo IsNot Nothing Then
                ' The band is tall enough for two text lines or the logo, whichever is taller,
                ' plus OFFSET_X. Example: a text height of 19 with no logo gives 2×19+10 = 48.
                H = Math.Max(CInt(Taille.Height * 2), _Logo.Height) + OFFSET_X
            Else
                H = CInt(Taille.Height * 2) + OFFSET_X
            End If

            Dim RectangleFond As New Rectangle(0, Image.Height - H, Image.Width, H)
            g.FillRectangle(BrushRectangle, RectangleFond)

            If _Logo IsNot Nothing Then
                X = Image.Width - _Logo.Width - OFFSET_X
                ' Centres the logo vertically in the band. Example: image height 480, H 48 and
                ' logo height 30 give 480−30−9 = 441, so the band spans 432–480.
                Y = Image.Height - _Logo.Height - (H - _Logo.Height) \ 2
                g.DrawImageUnscaled(_Logo, X, Y)
            End If

            ' The date and time sit on the bottom line, and the elapsed time one text height above
            ' it; each line is drawn only if its setting is on.
            Y = CInt(Image.Height - Taille.Height)
            If Parametres.AfficherDateHeureSurImage Then g.DrawString(DateHeure, Font, BrushText, OFFSET_X, Y)

            Y = CInt(Y - Taille.Height)
            If Parametres.AfficherTempsEcouleSurImage Then g.DrawString(TempsEcoule, Font, BrushText, OFFSET_X, Y)

            If Font IsNot Nothing Then
                Font.Dispose()
                Font = Nothing
            End If
            If BrushRectangle IsNot Nothing Then
                BrushRectangle.Dispose()
                BrushRectangle = Nothing
            End If
            If BrushText IsNot Nothing Then
                BrushText.Dispose()
                BrushText = Nothing
            End If
        End If
    End Sub
#End Region

#Region "Souris"
    ''' <summary>
    ''' A negative wheel delta moves forward and a positive one moves back. LargeChange is used only
    ''' when Control is the sole modifier held; Ctrl+Shift uses SmallChange.
    ''' </summary>
    Private Sub DefilementSouris(Defilement As Integer)
        Dim Valeur As Integer

        If Defilement < 0 Then
            If (ModifierKeys = Keys.Control) Then
                Valeur = tbIndexImage.Value + tbIndexImage.LargeChange
            Else
                Valeur = tbIndexImage.Value + tbIndexImage.SmallChange
            End If
        Else
            If (ModifierKeys = Keys.Control) Then
                Valeur = tbIndexImage.Value - tbIndexImage.LargeChange
            Else
                Valeur = tbIndexImage.Value - tbIndexImage.SmallChange
            End If
        End If

        AfficherImage(Valeur)
    End Sub
#End Region

#Region "Bouton Poussoir"
    ''' <summary>
    ''' Opens the serial port in Test mode only when the button is enabled in settings. The status
    ''' labels are shown only in that case. On failure the status is still refreshed, then an error
    ''' is shown and logged.
    ''' </summary>
    Private Sub OuvrirConnexionBoutonPoussoir()
        Try
            If Parametres.ActiverBoutonPoussoir Then
                BoutonPoussoir.OuvrirConnexion(Parametres.PortSerieBoutonPoussoir, Controles.BoutonPoussoirRS232.EnumMode.Test)
            End If
            tsslBoutonPoussoir.Visible = Parametres.ActiverBoutonPoussoir
            tsslBoutonPoussoirValeur.Visible = Parametres.ActiverBoutonPoussoir
            AfficherConnexionBoutonPoussoir()
        Catch ex As Exception
            AfficherConnexionBoutonPoussoir()
            MessageBox.Show(My.Resources.lang.MessageErreurBoutonPoussoir & vbNewLine & ex.Message, My.Resources.lang.Erreur, MessageBoxButtons.OK, MessageBoxIcon.Error)
            EcrireException(ex, False)
        End Try
    End Sub
    Private Sub AfficherConnexionBoutonPoussoir()
        If BoutonPoussoir.EstConnecte Then
            tsslBoutonPoussoir.Image = My.Resources.Valide16x16
            tsslBoutonPoussoirValeur.Text = Parametres.PortSerieBoutonPoussoir & " (" & My.Resources.lang.Connecte & ")"
        Else
            tsslBoutonPoussoir.Image = My.Resources.Invalide16x16
            tsslBoutonPoussoirValeur.Text = Parametres.PortSerieBoutonPoussoir & " (" & My.Resources.lang.Deconnecte & ")"
        End If
    End Sub

    ''' <summary>
    ''' Serial events can arrive on another thread, so the handler re-posts itself to the UI thread
    ''' with BeginInvoke before touching controls.
    ''' </summary>
    Private Sub BoutonPoussoir_ConnexionChange(Sender As Object, e As EventArgs) Handles BoutonPoussoir.ConnexionChange
        Try
            If InvokeRequired Then
                BeginInvoke(New DelegateBoutonPoussoirConnexionChange(AddressOf BoutonPoussoir_ConnexionChange), Sender, e)
            Else
                AfficherConnexionBoutonPoussoir()
            End If
        Catch ex As Exception
            EcrireException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' A press toggles recording without asking, then clicks the bookmark button; the toggle runs
    ''' first so the bookmark button's enabled state is already updated.
    ''' </summary>
    Private Sub BoutonPoussoir_BoutonAppuye(Sender As Object, e As EventArgs) Handles BoutonPoussoir.BoutonAppuye
        Try
            If InvokeRequired Then
                BeginInvoke(New DelegateBoutonPoussoirEtatBouton(AddressOf BoutonPoussoir_BoutonAppuye), Sender, e)
            Else
                Enregistrer(False)
                tsbSignet.PerformClick()
            End If
        Catch ex As Exception
            EcrireException(ex, False)
        End Try
    End Sub
    ''' <summary>
    ''' A release toggles recording again, so a press followed by a release returns recording to its
    ''' earlier state.
    ''' </summary>
    Private Sub BoutonPoussoir_BoutonRelache(Sender As Object, e As EventArgs) Handles BoutonPoussoir.BoutonRelache
        Try
            If InvokeRequired Then
                BeginInvoke(New DelegateBoutonPoussoirEtatBouton(AddressOf BoutonPoussoir_BoutonRelache), Sender, e)
            Else
                Enregistrer(False)
            End If
        Catch ex As Exception
            EcrireException(ex, False)
        End Try
    End Sub
#End Region

#Region "Lecture"
    ''' <summary>
    ''' Keeps the play menu check mark in step with the timer.
    ''' </summary>
    Private Sub ArreterTimerLecture()
        If TimerLecture.Enabled Then
            tsmiLecture.Checked = False
            TimerLecture.Stop()
        End If
    End Sub
#End Region

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The base Dispose runs in Finally, so base cleanup still happens if disposing components
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
