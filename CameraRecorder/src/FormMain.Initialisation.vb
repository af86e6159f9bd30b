' Sets up the main window of a camera recording application. The constructor runs the designer
' setup, then Initialisation, and then registers process-wide exception hooks that log through
' EcrireException. Initialisation loads the saved settings before anything reads them, creates the
' camera, file, timing and push-button objects, and then applies the saved language. The UI
' language can be changed from a menu. ChangerLangue switches the UI culture and then
' AfficherTexteCulture reloads every visible string, tooltip and shortcut label. ProcessCmdKey
' maps keyboard shortcuts to toolbar and navigation button clicks, and the shortcut labels drawn
' in the menus have to stay in step with those mappings.
Imports CameraRecorder.My.Resources

Partial Public Class FormMain

#Region "VARIABLES MEMBRES"

#End Region

#Region "INITIALISATION FORMULAIRE"

    ''' <summary>
    ''' Initialisation runs after InitializeComponent because it sets renderers, dropdowns and texts
    ''' on controls the designer creates. The exception handlers are attached only once construction
    ''' has finished.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Initialisation()

        ' Gestionnaire d'exceptions non gérées
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf Application_UnhandledException
        ' The first handler receives exceptions from any thread in the AppDomain.
        ' Application.ThreadException receives exceptions raised on the Windows Forms UI thread.
        ' Both route to EcrireException without a message box.
        AddHandler Application.ThreadException, AddressOf Application_ThreadException

    End Sub

    ''' <summary>
    ''' ExceptionObject is typed as Object, so it is cast to Exception before logging.
    ''' </summary>
    Private Sub Application_UnhandledException(sender As Object, e As UnhandledExceptionEventArgs)
        EcrireException(DirectCast(e.ExceptionObject, Exception))
    End Sub

    Private Sub Application_ThreadException(sender As Object, e As System.Threading.ThreadExceptionEventArgs)
        EcrireException(e.Exception)
    End Sub

    ''' <summary>
    ''' Always writes the exception to the Syvivex trace. A message box is shown only when
    ''' AfficherMessageBox is True, which the unhandled-exception handlers never pass.
    ''' </summary>
    Public Sub EcrireException(ex As Exception, Optional AfficherMessageBox As Boolean = False)

        Syvivex.TraceApp.Ecrire(ex)
        If AfficherMessageBox Then
            Dim sMessage As String
            sMessage = lang.MessageErreurSurvenue & vbNewLine
            sMessage &= lang.MessageErreurSurvenueSyvivex & vbNewLine & vbNewLine
            ' The dialog text combines two localised lines, a blank line, the name of the method
            ' that threw, and the exception message.
            sMessage &= ex.TargetSite.Name & vbNewLine
            sMessage &= ex.Message
            MessageBox.Show(sMessage, lang.Erreur, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the Language submenu with one item per available language. Each item shows its
    ''' display name and, when one exists, a flag image.
    ''' </summary>
    Private Sub AfficherLanguesDisponible()

        Dim lCodeLangue As String()
        Dim lNomsLangue As String()
        Dim lImage As Bitmap
        Dim ltsmi As ToolStripMenuItem

        ' The two arrays are read as parallel lists: the loop runs over the names and uses the
        ' same index into the codes. Entry i of each must therefore describe the same language.
        lCodeLangue = Syvivex.Fonctions.Langue.ObtenirLangues
        lNomsLangue = Syvivex.Fonctions.Langue.ObtenirNomLangues
        tsmiLangue.DropDownItems.Clear()

        For i = 0 To lNomsLangue.Length - 1
            Try
                ' The resource name is built from the language code, so code "fr" looks up
                ' "Langue_fr16x16". A missing resource, or one that is not a Bitmap, leaves the
                ' item without an image rather than stopping the loop.
                lImage = DirectCast(My.Resources.ResourceManager.GetObject("Langue_" & lCodeLangue(i) & "16x16"), Bitmap)
            Catch ex As Exception
                lImage = Nothing
            End Try
            ltsmi = New ToolStripMenuItem(lNomsLangue(i), lImage, AddressOf Langue_Click)
            ' The Tag stores the language code, and Langue_Click reads it back to know which
            ' language was chosen.
            ltsmi.Tag = lCodeLangue(i)
            tsmiLangue.DropDownItems.Add(ltsmi)
        Next

    End Sub

    ''' <summary>
    ''' Applies Parametres.Langue to the whole UI: the culture, the flag on the Language menu, and
    ''' every localised text.
    ''' </summary>
    Private Sub ChangerLangue()

        Dim lImage As Bitmap

        ' Changing the UI culture makes later reads of the lang resource properties return strings
        ' for the new language. That is why AfficherTexteCulture must come after this call.
        My.Application.ChangeUICulture(Parametres.Langue)
        Try
            lImage = DirectCast(My.Resources.ResourceManager.GetObject("Langue_" & Parametres.Langue & "16x16"), Bitmap)
        Catch ex As Exception
            lImage = Nothing
        End Try
        ' When no flag resource matches the current language, the menu image is cleared instead of
        ' keeping the previous flag.
        tsmiLangue.Image = lImage
        AfficherTexteCulture()

    End Sub

    ''' <summary>
    ''' Handles a click on any item built by AfficherLanguesDisponible; the sender is that menu
    ''' item.
    ''' </summary>
    Private Sub Langue_Click(sender As Object, e As EventArgs)

        Dim tsmi As ToolStripMenuItem
        tsmi = CType(sender, System.Windows.Forms.ToolStripMenuItem)
        ' The new language is applied first and then saved with the settings, so the choice
        ' persists to the next start.
        Parametres.Langue = tsmi.Tag.ToString
        ChangerLangue()
        Parametres.Ecrire(Parametres)

    End Sub

    ''' <summary>
    ''' The order of steps matters. Parametres must be read before the file dialogs and
    ''' ChangerLangue use it. FichierCamera must exist before AfficherTexteCulture calls
    ''' AfficherTitre, which checks EstOuvert.
    ''' </summary>
    Private Sub Initialisation()

        Dim lImage As Bitmap

        ' Turns off rounded edges on the shared ToolStrip renderer, then gives the main menu its
        ' own renderer built on the custom colour table.
        DirectCast(ToolStripManager.Renderer, ToolStripProfessionalRenderer).RoundedEdges = False
        _CouleurMenu = New CouleurTable
        tsMenu.Renderer = New ToolStripRenderer(_CouleurMenu)

        Resources = New Syvivex.Fonctions.Resources(System.Reflection.Assembly.GetExecutingAssembly, "en")

        Parametres = Parametres.Lire()

        ' The menu item and the toolbar dropdown button share one context menu, so recording
        ' choices appear the same from both places. The zoom menu is shared the same way below.
        tsmiEnregistrer.DropDown = cmsCameraEnregistrer
        tsddbEnregistrer.DropDown = cmsCameraEnregistrer

        tsmiZoom.DropDown = cmsAffichageZoom
        tsddbZoom.DropDown = cmsAffichageZoom

        FichierCamera = New FichierCamera
        _Image = Nothing

        ' Each 16x16 resource is copied into a new Bitmap kept in a field, and the temporary copy
        ' is disposed once it has been copied.
        lImage = New Bitmap(My.Resources.Photocellule16x16)
        If lImage IsNot Nothing Then
            _ImagePhotocellule = New Bitmap(lImage)
            lImage.Dispose()
        Else
            _ImagePhotocellule = Nothing
        End If

        lImage = New Bitmap(My.Resources.Transpondeur16x16)
        If lImage IsNot Nothing Then
            _ImageTranspondeur = New Bitmap(lImage)
            lImage.Dispose()
        Else
            _ImageTranspondeur = Nothing
        End If

        lImage = New Bitmap(My.Resources.Signet16x16)
        If lImage IsNot Nothing Then
            _ImageSignet = New Bitmap(lImage)
            lImage.Dispose()
        Else
            _ImageSignet = Nothing
        End If

        lImage = New Bitmap(My.Resources.DetectionMouvement16x16)
        If lImage IsNot Nothing Then
            _ImageDetectionMouvement = New Bitmap(lImage)
            lImage.Dispose()
        Else
            _ImageDetectionMouvement = Nothing
        End If

        CreerLogo()
        ' Calls the reflection helper below with False, so HTTP header parsing is set to
        ' non-lenient.
        FormMain.ToggleAllowUnsafeHeaderParsing(False)

        Camera = New Camera
        DerniereImageRecue = Nothing

        Chronometre = New Syvivex.Chronometre.Systeme
        BoutonPoussoir = New Syvivex.Controles.BoutonPoussoirRS232

        ' Starts with an empty set of selected filtered-recording identifiers; a HashSet ignores
        ' duplicates.
        _EnregistrementsFiltresSelection = New HashSet(Of Integer)
        DemandeSynchronisation = False

        ' The open and save dialogs start in the folder of the last camera file when it still
        ' exists, and otherwise in the user's Documents folder.
        If IO.File.Exists(Parametres.FichierCamera) Then
            OpenFileDialog.InitialDirectory = IO.Path.GetDirectoryName(Parametres.FichierCamera)
        Else
            OpenFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        End If
        SaveFileDialog.InitialDirectory = OpenFileDialog.InitialDirectory

        ' The language menu is built before ChangerLangue so that ChangerLangue's texts and flag
        ' image apply to a menu that is already filled.
        AfficherLanguesDisponible()
        ChangerLangue()
        tslLicence.Text = ModuleCommun.LireNomDongle()

        ActiverMenuCamera()
        InitialiserInfoCamera()

    End Sub

    '''<summary>Enable or disable parsing of HTTP headers that have invalid (unsupported) characters. 
    '''You should not enable invalid header parsing if you are processing HTTP headers received from the Internet.</summary>
    Private Shared Function ToggleAllowUnsafeHeaderParsing(enable As Boolean) As Boolean

        ' Uses reflection to reach the internal System.Net settings singleton and sets its private
        ' useUnsafeHeaderParsing field. This has the same effect as the config-file setting, but
        ' at run time.
        Dim ass As System.Reflection.Assembly = System.Reflection.Assembly.GetAssembly(GetType(System.Net.Configuration.SettingsSection))
        If ass IsNot Nothing Then

            Dim settingsSectionType As Type = ass.GetType("System.Net.Configuration.SettingsSectionInternal")
            If settingsSectionType IsNot Nothing Then

                ' Reads the non-public static "Section" property with an empty argument array to
                ' get the live settings instance.
                Dim anInstance As Object = settingsSectionType.InvokeMember("Section", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.GetProperty, Nothing, Nothing, New Object(-1) {})
                If anInstance IsNot Nothing Then

                    Dim aUseUnsafeHeaderParsing As Reflection.FieldInfo = settingsSectionType.GetField("useUnsafeHeaderParsing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    If aUseUnsafeHeaderParsing IsNot Nothing Then
                        ' Returns True only when every reflected member was found and the field
                        ' was written.
                        aUseUnsafeHeaderParsing.SetValue(anInstance, enable)
                        Return True
                    End If

                End If

            End If

        End If
        ' Reached when any type, instance or field lookup returns Nothing, which can happen on a
        ' framework build with different internals; nothing is changed in that case.
        Return False

    End Function

    ''' <summary>
    ''' Handles keyboard shortcuts before the focused control sees them by clicking the matching
    ''' button. Returning True marks the key as consumed.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean

        Select Case keyData
            Case Keys.Control + Keys.L
                tsbDirect.PerformClick()
                Return True
            Case Keys.Control + Keys.S
                tsbEnregistrer.PerformClick()
                Return True
            Case Keys.Control + Keys.B
                tsbSignet.PerformClick()
                Return True
            Case Keys.Control + Keys.Shift + Keys.B
                tsbSignetImage.PerformClick()
                Return True
            ' Delete removes a bookmark only while the filtered-recordings grid has focus.
            ' Otherwise the key falls through to the base handler, so Delete still works normally
            ' in other controls.
            Case Keys.Delete
                If dgvEnregistrementsFiltres.Focused Then
                    tsbSignetSupprimer.PerformClick()
                    Return True
                End If
            Case Keys.Control + Keys.Home
                btDebut.PerformClick()
                Return True
            Case Keys.Control + Keys.Shift + Keys.Left
                btReculerRapidement.PerformClick()
                Return True
            Case Keys.Shift + Keys.Left
                btReculer.PerformClick()
                Return True
            Case Keys.Control + Keys.Left
                tsmiReculerImage.PerformClick()
                Return True
            Case Keys.Control + Keys.Right
                tsmiAvancerImage.PerformClick()
                Return True
            Case Keys.Shift + Keys.Right
                btAvancer.PerformClick()
                Return True
            Case Keys.Control + Keys.Shift + Keys.Right
                btAvancerRapidement.PerformClick()
                Return True
            Case Keys.Control + Keys.End
                btFin.PerformClick()
                Return True
            ' Each zoom shortcut lists several key codes so that the main keyboard and the numeric
            ' keypad variants both trigger the same action.
            Case Keys.Control + Keys.Add, Keys.Control + Keys.Oemplus
                tsbZoomAvant.PerformClick()
                Return True
            ' Ctrl+6 also triggers zoom out, next to the keypad and main-keyboard minus keys.
            Case Keys.Control + Keys.D6, Keys.Control + Keys.Subtract, Keys.Control + Keys.OemMinus
                tsbZoomArriere.PerformClick()
                Return True
            Case Keys.Control + Keys.NumPad0, Keys.Control + Keys.D0
                tsmiTailleReelle.PerformClick()
                Return True
        End Select

        ' Any key not matched above, including Delete when the grid is not focused, goes to the
        ' default form handling.
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

#End Region

#Region "TEXTE MULTILINGUES"

    ''' <summary>
    ''' Builds the window title from the assembly name, a three-part version and the company name.
    ''' When a camera file is open, its path is placed in front.
    ''' </summary>
    Private Sub AfficherTitre()

        Dim sTitre As String

        sTitre = My.Application.Info.AssemblyName & " (" & My.Application.Info.Version.ToString(3) & ") - " & My.Application.Info.CompanyName

        If FichierCamera.EstOuvert Then
            Me.Text = Parametres.FichierCamera & " - " & sTitre
        Else
            Me.Text = sTitre
        End If

    End Sub

    ''' <summary>
    ''' Reassigns every localised string from the lang resources, so it must run again after each
    ''' culture change. Status-bar connection labels and the camera-control form, when one is open,
    ''' are refreshed as well.
    ''' </summary>
    Private Sub AfficherTexteCulture()

        AfficherTitre()
        tsmiFichier.Text = lang.Fichier
        tsmiNouveau.Text = lang.Nouveau
        tsmiOuvrir.Text = lang.Ouvrir
        tsmiRenomer.Text = lang.Renomer
        tsmiSupprimer.Text = lang.Supprimer
        tsmiQuitter.Text = lang.Quitter

        tsmiCamera.Text = lang.Camera
        tsmiDirect.Text = lang.Direct
        ' ShortcutKeyDisplayString only shows text. The keys themselves are handled in
        ' ProcessCmdKey, so these labels must be kept matching that method by hand.
        tsmiDirect.ShortcutKeyDisplayString = "Ctrl + L"
        tsmiEnregistrer.Text = lang.Enregistrer
        tsmiEnregistrer.ShortcutKeyDisplayString = "Ctrl + S"
        tsmiSynchronisation.Text = lang.DateHeure & " / " & lang.Synchronisation
        tsmiControleCamera.Text = lang.ControleCamera
        tsmiSignet.Text = lang.Signet
        tsmiSignet.ShortcutKeyDisplayString = "Ctrl + B"
        tsmiSignetImage.Text = lang.SignetImage
        tsmiSignetImage.ShortcutKeyDisplayString = "Ctrl + Shift + B"
        tsmiSignetSupprimer.Text = lang.SignetSupprimer
        tsmiSignetSupprimer.ShortcutKeyDisplayString = "Del"
        tsmiSignetExporter.Text = lang.SignetExporter
        tsmiNavigation.Text = lang.Navigation
        tsmiDebut.Text = lang.Debut
        tsmiDebut.ShortcutKeyDisplayString = "Ctrl + " & ChrW(&H2B76)
        tsmiReculerRapidement.Text = lang.Reculer & " 5s"
        tsmiReculerRapidement.ShortcutKeyDisplayString = "Ctrl + Shift + " & ChrW(&H2BC7)
        tsmiReculer.Text = lang.Reculer & " 1s"
        tsmiReculer.ShortcutKeyDisplayString = "Shift + " & ChrW(&H2BC7)
        tsmiReculerImage.Text = lang.Reculer & " 1 " & lang.Image
        tsmiReculerImage.ShortcutKeyDisplayString = "Ctrl + " & ChrW(&H2BC7)
        tsmiAvancerImage.Text = lang.Avancer & " 1 " & lang.Image
        tsmiAvancerImage.ShortcutKeyDisplayString = "Ctrl + " & ChrW(&H2BC8)
        tsmiAvancer.Text = lang.Avancer & " 1s"
        tsmiAvancer.ShortcutKeyDisplayString = "Shift + " & ChrW(&H2BC8)
        tsmiAvancerRapidement.Text = lang.Avancer & " 5s"
        tsmiAvancerRapidement.ShortcutKeyDisplayString = "Ctrl + Shift + " & ChrW(&H2BC8)
        tsmiFin.Text = lang.Fin
        tsmiFin.ShortcutKeyDisplayString = "Ctrl + " & ChrW(&H2B78)

        tsmiLecture.Text = lang.Lecture
        tsmiStop.Text = lang.Arreter

        tsmiAffichage.Text = lang.Affichage
        tsmiZoom.Text = lang.Zoom
        tsmiZoomAvant.Text = lang.ZoomAvant
        tsmiZoomAvant.ShortcutKeyDisplayString = "Ctrl +"
        tsmiZoomArriere.Text = lang.ZoomArriere
        tsmiZoomArriere.ShortcutKeyDisplayString = "Ctrl -"

        tsmiAfficherTempsEcouleNavigation.Text = lang.AfficherTempsEcouleNavigation
        tsmiAfficherTempsEcouleSurImage.Text = lang.AfficherTempsEcouleSurImage
        tsmiAfficherDateHeureSurImage.Text = lang.AfficherDateHeureSurImage
        tsmiEnregistrementDefilementAutomatique.Text = lang.DefilementAutomatique
        tsmiEnregistrementAfficherDernier.Text = lang.AfficherDernierEnregistrement

        tsmiOutils.Text = lang.Outils
        tsmiConnexionCamera.Text = lang.ConnexionCamera
        tsmiConnexionBoutonPoussoir.Text = lang.ConnexionBoutonPoussoir
        tsmiConnexionSystemeChronometrage.Text = lang.ConnexionSystemeChronometrage

        tsmiLangue.Text = lang.Langue
        tsmiOptions.Text = lang.Options

        ' Toolbar buttons show their shortcut inside the text, which is also what appears as their
        ' tooltip.
        tsbDirect.Text = lang.Direct & " (Ctrl + L)"
        tsbEnregistrer.Text = lang.Enregistrer & " (Ctrl + S)"
        tsbSignet.Text = lang.Signet & " (Ctrl + B)"
        tsbSignetImage.Text = lang.SignetImage & " (Ctrl + Shift + B)"
        tsbSignetSupprimer.Text = lang.SignetSupprimer & " (Del)"
        tsddbZoom.Text = lang.Zoom
        tsbZoomAvant.Text = lang.ZoomAvant & " (Ctrl +)"
        tsbZoomArriere.Text = lang.ZoomArriere & " (Ctrl -)"
        tsbEnregistrementDefilementAutomatique.Text = lang.DefilementAutomatique
        tsbEnregistrementAfficherDernier.Text = lang.AfficherDernierEnregistrement
        tslLicenceAccordee.Text = lang.LicenceAccordee & " :"
        tsmiAPropos.Text = lang.APropos

        ' The recording dropdown button has an empty text, so it shows only its image.
        tsddbEnregistrer.Text = ""
        tsmiEnContinu.Text = lang.EnContinu
        tsmiDetectionSystemeChronometrage.Text = lang.DetectionSystemeChronometrage
        tsmiDetectionMouvement.Text = lang.DetectionMouvements

        tsmiTailleReelle.Text = lang.TailleReelle
        tsmiTailleReelle.ShortcutKeyDisplayString = "Ctrl + 0"
        tsmiImageEntiere.Text = lang.ImageEntiere
        tsmiPleineLargeur.Text = lang.PleineLargeur
        tsmiPleineHauteur.Text = lang.PleineHauteur

        tsmiSignetSupprimer2.Text = lang.SignetSupprimer
        tsmiSignetSupprimer2.ShortcutKeyDisplayString = "Del"
        tsmiSignetExporter2.Text = lang.SignetExporter

        ToolTip.SetToolTip(btDebut, lang.Debut & " (Ctrl + " & ChrW(&H2B76) & ")")
        ToolTip.SetToolTip(btReculerRapidement, lang.Reculer & " 5s (Ctrl + Shift + " & ChrW(&H2BC7) & ")")
        ToolTip.SetToolTip(btReculer, lang.Reculer & " 1s (Shift + " & ChrW(&H2BC7) & ")")
        ToolTip.SetToolTip(btAvancer, lang.Avancer & " 1s (Shift + " & ChrW(&H2BC8) & ")")
        ToolTip.SetToolTip(btAvancerRapidement, lang.Avancer & " 5s (Ctrl + Shift + " & ChrW(&H2BC8) & ")")
        ToolTip.SetToolTip(btFin, lang.Fin & " (Ctrl + " & ChrW(&H2B78) & ")")
        ToolTip.SetToolTip(chkSignet, lang.Signet)
        ToolTip.SetToolTip(chkPhotocellule, lang.Photocellule)
        ToolTip.SetToolTip(chkTranspondeur, lang.Transpondeur)
        ToolTip.SetToolTip(chkDetectionMouvement, lang.DetectionMouvements)

        ' Each status label is set first, and then the matching Afficher method fills in the
        ' current connection state.
        tsslCamera.Text = lang.Camera & " :"
        AfficherConnexionCamera()
        tsslBoutonPoussoir.Text = lang.BoutonPoussoir & " :"
        AfficherConnexionBoutonPoussoir()
        tsslChronometre.Text = lang.SystemeChronometrage & " :"
        AfficherConnexionChronometre()

        tsslImagesParSeconde.Text = lang.Images & " / s :"
        tsslCompression.Text = lang.Compression & " :"
        tsslResolution.Text = lang.Resolution & " :"
        tsslBandePassante.Text = lang.BandePassante & " :"
        tsslTailleFichier.Text = lang.TailleFichier & " :"
        tsslImages.Text = lang.Images & " :"

        ' Both dialogs filter on the .cam extension with a localised description.
        SaveFileDialog.Filter = lang.FichierCamera & " (*.cam)|*.cam"
        OpenFileDialog.Filter = lang.FichierCamera & " (*.cam)|*.cam"

        ' The camera-control form may not be open, so it is refreshed only when it exists.
        If FormCameraControle IsNot Nothing Then
            FormCameraControle.AfficherTexteCulture()
        End If

    End Sub

#End Region

End Class
