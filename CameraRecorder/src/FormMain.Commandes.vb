' Event handlers for the main window. At load they copy the stored settings (Parametres) onto the
' splitter, menus, filter check boxes and sort glyph. At close, and after each settings dialog
' confirmed with OK, they write them back. They open, create, rename and delete the camera file
' (FichierCamera), and switch between live view (tsbDirect) and browsing recorded images. The
' image being browsed is held in Recherche. They also manage bookmarks, export selected frames as
' pictures with overlaid date and elapsed time, and supply cell values to the virtual grid of
' filtered recordings.
Imports System.Drawing.Imaging
Imports System.Security.Permissions
Imports System.Drawing.Drawing2D
Imports Syvivex
Imports CameraRecorder.FichierCamera.Recherche

Partial Public Class FormMain

#Region "Méthodes privées"

    ''' <summary>
    ''' Settings to controls. The splitter position is stored as a percentage of the form width: 30
    ''' with a width of 1000 gives 300 pixels. Called from FormMain_Load before the filter check
    ''' boxes get their CheckedChanged handlers, so setting them here does not trigger refiltering.
    ''' </summary>
    Private Sub LireParametres()

        scImage.SplitterDistance = CInt(Parametres.PourcentageLargeurSeparateur / 100 * Width)

        LireModeleColonnes()

        pbImage.Zoom = Parametres.Zoom

        tsmiAfficherTempsEcouleNavigation.Checked = Parametres.AfficherTempsEcouleNavigation
        tsmiAfficherTempsEcouleSurImage.Checked = Parametres.AfficherTempsEcouleSurImage
        tsmiAfficherDateHeureSurImage.Checked = Parametres.AfficherDateHeureSurImage
        tsmiEnContinu.Checked = Parametres.EnregistrerEnContinu
        tsmiDetectionSystemeChronometrage.Checked = Parametres.EnregistrerDetectionSystemeChronometrage
        tsmiDetectionMouvement.Checked = Parametres.EnregistrerDetectionMouvement

        tsslBoutonPoussoir.Visible = Parametres.ActiverBoutonPoussoir
        tsslBoutonPoussoirValeur.Visible = Parametres.ActiverBoutonPoussoir

        tsslChronometre.Visible = Parametres.ChronometreConnexion.Activer
        tsslChronometreValeur.Visible = Parametres.ChronometreConnexion.Activer

        ' Each filter check box mirrors one bit of the FiltrerEnregistrement flag mask; a box is
        ' checked when its bit is non-zero, whatever the other bits hold.
        If (Parametres.FiltrerEnregistrement And FichierCamera.Enregistrement.EnumFlag.Signet) <> 0 Then
            chkSignet.Checked = True
        Else
            chkSignet.Checked = False
        End If
        If (Parametres.FiltrerEnregistrement And FichierCamera.Enregistrement.EnumFlag.Photocellule) <> 0 Then
            chkPhotocellule.Checked = True
        Else
            chkPhotocellule.Checked = False
        End If
        If (Parametres.FiltrerEnregistrement And FichierCamera.Enregistrement.EnumFlag.Transpondeur) <> 0 Then
            chkTranspondeur.Checked = True
        Else
            chkTranspondeur.Checked = False
        End If
        If (Parametres.FiltrerEnregistrement And FichierCamera.Enregistrement.EnumFlag.DetectionMouvement) <> 0 Then
            chkDetectionMouvement.Checked = True
        Else
            chkDetectionMouvement.Checked = False
        End If

        Dim iIndexColonneTriee As Integer
        Dim sensTri As SortOrder
        ' TrierEnregistrement is a sort expression held as text; "DESC" anywhere in it means
        ' descending, anything else ascending.
        If Parametres.TrierEnregistrement.Contains("DESC") Then
            sensTri = SortOrder.Descending
        Else
            sensTri = SortOrder.Ascending
        End If

        ' The tests run in order: an empty text or one naming "DateHeure" wins first.
        ' "Transpondeur" maps to the grid column named "Numero". If no test matches, the index
        ' keeps its default of 0 and the glyph goes on the first column.
        If Parametres.TrierEnregistrement = "" OrElse Parametres.TrierEnregistrement.Contains("DateHeure") Then
            iIndexColonneTriee = dgvEnregistrementsFiltres.Columns("DateHeure").Index
        ElseIf Parametres.TrierEnregistrement.Contains("Temps") Then
            iIndexColonneTriee = dgvEnregistrementsFiltres.Columns("Temps").Index
        ElseIf Parametres.TrierEnregistrement.Contains("Transpondeur") Then
            iIndexColonneTriee = dgvEnregistrementsFiltres.Columns("Numero").Index
        End If

        ' Only the header glyph is set here; the grid itself is not re-sorted by this line.
        dgvEnregistrementsFiltres.Columns(iIndexColonneTriee).HeaderCell.SortGlyphDirection = sensTri

        tsbEnregistrementDefilementAutomatique.Checked = Parametres.DefilementAutomatiqueEnregistrement
        tsbEnregistrementAfficherDernier.Checked = Parametres.AfficherDernierEnregistrement

    End Sub

    ''' <summary>
    ''' Reverse of LireParametres for the splitter: 300 pixels in a width of 1000 gives 30. The
    ''' column layout and zoom are collected before the whole settings object is written out.
    ''' </summary>
    Private Sub EcrireParametres()

        Parametres.PourcentageLargeurSeparateur = CInt(scImage.SplitterDistance / Width * 100)

        EcrireModeleColonnes()

        Parametres.Zoom = pbImage.Zoom

        Parametres.Ecrire(Parametres)
    End Sub

#End Region

#Region "Form"

    ''' <summary>
    ''' Startup sequence: settings, connection status display, then the camera file. Device
    ''' connections are not opened here but in FormApropos_FormClosed.
    ''' </summary>
    Private Sub FormMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            LireParametres()

            ' Overrides the saved auto-scroll state for this session only;
            ' Parametres.DefilementAutomatiqueEnregistrement keeps its stored value. The menu item
            ' follows through the CheckedChanged handler.
            tsbEnregistrementDefilementAutomatique.Checked = True

            AfficherConnexionCamera()
            AfficherConnexionBoutonPoussoir()
            AfficherConnexionChronometre()

            'Afficher la synchronisation et la date/heure de démarrage
            OuvrirFichierCamera(IO.FileMode.OpenOrCreate)

        Catch ex As Exception
            ' Startup errors are reported but do not stop the form from loading.
            EcrireException(ex, False)
        Finally
            ' Attached in Finally, so filtering works even if loading failed, and only after
            ' LireParametres has set the boxes. All four boxes share one handler.
            AddHandler chkSignet.CheckedChanged, AddressOf chkSignet_CheckedChanged
            AddHandler chkPhotocellule.CheckedChanged, AddressOf chkSignet_CheckedChanged
            AddHandler chkTranspondeur.CheckedChanged, AddressOf chkSignet_CheckedChanged
            AddHandler chkDetectionMouvement.CheckedChanged, AddressOf chkSignet_CheckedChanged

            ' Subscribes to the default FormAPropos instance. The dialog opened from the About
            ' menu is a separate New instance and does not raise this event.
            AddHandler FormAPropos.FormClosed, AddressOf FormApropos_FormClosed
        End Try
    End Sub

    ''' <summary>
    ''' Runs once: the handler detaches itself first. Then it checks the licence, opens camera,
    ''' push-button and timing-system connections, and starts the one-second timer.
    ''' </summary>
    Private Sub FormApropos_FormClosed(sender As Object, e As FormClosedEventArgs)
        RemoveHandler FormAPropos.FormClosed, AddressOf FormApropos_FormClosed

        VerifierLicence()

        OuvrirConnexionCamera()
        OuvrirConnexionBoutonPoussoir()
        OuvrirConnexionChronometre()

        Timer1s.Start()
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when the user closes the window. Other close reasons, such as
    ''' system shutdown, skip the question.
    ''' </summary>
    Private Sub FormMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'Bloquer la fermeture du logiciel ?
        If e.CloseReason = CloseReason.UserClosing AndAlso MessageBox.Show(My.Resources.lang.MessageQuitterLogiciel, My.Resources.lang.Question, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
            e.Cancel = True
        End If

        If Not e.Cancel Then
            Try
                ' Tests the backing field m_FormCameraControle because reading
                ' My.Forms.FormCameraControle would create a new instance. Closing it first lets
                ' FormCameraControle_FormClosed store its position in Parametres before
                ' EcrireParametres saves them.
                If My.Forms.m_FormCameraControle IsNot Nothing Then FormCameraControle.Close()

                EcrireParametres()

                FermerConnexionCamera()
                FermerConnexionChronometre()

                ' The file is closed after the connections, so no further image arrives for a
                ' closed file.
                FichierCamera.Fermer()
            Catch ex As Exception
                EcrireException(ex, False)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' One-shot handler attached in tsmiControleCamera_Click. It clears the menu check so the next
    ''' click opens the window again.
    ''' </summary>
    Private Sub FormCameraControle_FormClosed(sender As Object, e As FormClosedEventArgs)
        RemoveHandler FormCameraControle.FormClosed, AddressOf FormCameraControle_FormClosed

        tsmiControleCamera.Checked = False

        'Mémoriser dans les paramètres les coordonnées de la fenêtre de la gestion de la caméra
        Parametres.CoordonneesFormCameraControle = FormCameraControle.Location

        ' Releases the default instance so the Nothing test on m_FormCameraControle sees the
        ' window as closed and a later opening builds a fresh form.
        My.Forms.FormCameraControle = Nothing
    End Sub

#End Region

#Region "Menu"

    ''' <summary>
    ''' A device change only (re)starts TimerInfo with a 5 second interval; the message is still
    ''' passed to the base class.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        'WM_DEVICECHANGE
        If m.Msg = 537 Then
            TimerInfo.Interval = 5000
            TimerInfo.Start()
        End If

        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' The proposed name is the current date and time with underscores instead of colons, which are
    ''' not allowed in file names.
    ''' </summary>
    Private Sub tsmiNouveau_Click(sender As Object, e As EventArgs) Handles tsmiNouveau.Click

        SaveFileDialog.Title = My.Resources.lang.Nouveau
        SaveFileDialog.FileName = Now.ToString("yyyy-MM-dd HH_mm")

        If SaveFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Try
                ' Playback is stopped and the current file closed before the path changes.
                ' OuvrirFichierCamera takes no path, so the chosen name reaches it through
                ' Parametres.FichierCamera.
                ArreterTimerLecture()

                FichierCamera.Fermer()

                Parametres.FichierCamera = SaveFileDialog.FileName

                ' FileMode.Create truncates an existing file of that name.
                OuvrirFichierCamera(IO.FileMode.Create)

            Catch ex As Exception
                EcrireException(ex, True)
            End Try
        End If
    End Sub

    Private Sub tsmiOuvrir_Click(sender As Object, e As EventArgs) Handles tsmiOuvrir.Click

        OpenFileDialog.Title = My.Resources.lang.Ouvrir
        OpenFileDialog.FileName = ""

        If OpenFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Try
                ArreterTimerLecture()

                FichierCamera.Fermer()

                Parametres.FichierCamera = OpenFileDialog.FileName

                ' OpenOrCreate opens an existing file and creates one if the name is new.
                OuvrirFichierCamera(IO.FileMode.OpenOrCreate)

            Catch ex As Exception
                EcrireException(ex, True)
            End Try
        End If
    End Sub

    Private Sub tsmiRenomer_Click(sender As Object, e As EventArgs) Handles tsmiRenomer.Click

        SaveFileDialog.Title = My.Resources.lang.Renomer
        SaveFileDialog.FileName = Parametres.FichierCamera

        If SaveFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Try
                ' The settings take the new name only once the files carry it.
                FichierCamera.Renomer(SaveFileDialog.FileName)
                Parametres.FichierCamera = SaveFileDialog.FileName
            Catch ex As Exception
                EcrireException(ex, True)
            End Try
            ' Runs whether or not the rename succeeded, so the displayed information matches the
            ' actual state.
            AfficherInfoFichier()
        End If
    End Sub

    Private Sub tsmiSupprimer_Click(sender As Object, e As EventArgs) Handles tsmiSupprimer.Click
        If MessageBox.Show(My.Resources.lang.MessageSupprimerFichierCamera, My.Resources.lang.Question, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
            ' The settings path is cleared once the file is gone, then a file is created again
            ' through OuvrirFichierCamera.
            FichierCamera.Supprimer()
            Parametres.FichierCamera = ""

            OuvrirFichierCamera(IO.FileMode.Create)
        End If
    End Sub

    Private Sub tsmiQuitter_Click(sender As Object, e As EventArgs) Handles tsmiQuitter.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The camera connection is closed and reopened only on OK, after saving, so the new settings
    ''' take effect. On Cancel the running connection is left untouched.
    ''' </summary>
    Private Sub tsmiConnexionCamera_Click(sender As Object, e As EventArgs) Handles tsmiConnexionCamera.Click
        Dim frmCamera As New FormCamera
        Try
            If frmCamera.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                EcrireParametres()

                FermerConnexionCamera()

                OuvrirConnexionCamera()
            End If
        Catch ex As Exception
            ' Errors here go to the trace log only, not to a message box.
            TraceApp.Ecrire(ex)
        End Try
        frmCamera.Close()
        frmCamera.Dispose()
    End Sub

    Private Sub tsmiConnexionBoutonPoussoir_Click(sender As Object, e As EventArgs) Handles tsmiConnexionBoutonPoussoir.Click

        ' Unlike the camera, the push-button connection is closed before the dialog opens, so the
        ' port is free while it is being configured.
        BoutonPoussoir.FermerConnexion()

        Dim frmBoutonPoussoir As New FormBoutonPoussoir
        If frmBoutonPoussoir.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            EcrireParametres()
        End If
        ' Reopened after Cancel too, with the unchanged settings.
        OuvrirConnexionBoutonPoussoir()
        frmBoutonPoussoir.Close()
        frmBoutonPoussoir.Dispose()
    End Sub

    Private Sub tsmiConnexionSystemeChronometrage_Click(sender As Object, e As EventArgs) Handles tsmiConnexionSystemeChronometrage.Click
        FermerConnexionChronometre()

        Dim frmChronometre As New FormChronometre
        If frmChronometre.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            EcrireParametres()
        End If
        ' Reopened after Cancel too, with the unchanged settings.
        OuvrirConnexionChronometre()
        frmChronometre.Close()
        frmChronometre.Dispose()
    End Sub

    ''' <summary>
    ''' Options are applied to the camera and timing system first, then persisted; Cancel changes
    ''' nothing.
    ''' </summary>
    Private Sub tsmiOptions_Click(sender As Object, e As EventArgs) Handles tsmiOptions.Click
        Dim frmOptions As New FormOptions
        If frmOptions.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            'Appliquer les changements
            AppliquerOptionsCamera()
            AppliquerOptionsChronometre()

            EcrireParametres()
        End If
        frmOptions.Close()
        frmOptions.Dispose()
    End Sub

    ''' <summary>
    ''' A new instance, distinct from the default FormAPropos watched at startup.
    ''' </summary>
    Private Sub tsmiAPropos_Click(sender As Object, e As EventArgs) Handles tsmiAPropos.Click
        Dim frmApropos As New FormAPropos
        frmApropos.ShowDialog(Me)
        frmApropos.Close()
        frmApropos.Dispose()
    End Sub

    ''' <summary>
    ''' Shared by the toolbar button and the menu item. Only the button is toggled here;
    ''' tsbDirect_CheckedChanged mirrors the menu and the picture box.
    ''' </summary>
    Private Sub tsbDirect_Click(sender As Object, e As EventArgs) Handles tsbDirect.Click, tsmiDirect.Click
        tsbDirect.Checked = Not tsbDirect.Checked

        ' The browsed image is dropped in both directions, so navigation starts again from the
        ' track bar position.
        Recherche = Nothing

        If tsbDirect.Checked Then
            AfficherInfoImages()

            dgvEnregistrementsFiltres.ClearSelection()

            ' Entering live view restores the saved auto-scroll and show-last choices and clears
            ' the grid selection.
            tsbEnregistrementDefilementAutomatique.Checked = Parametres.DefilementAutomatiqueEnregistrement
            tsbEnregistrementAfficherDernier.Checked = Parametres.AfficherDernierEnregistrement
        Else
            ' Leaving live view simulates the End button, so btDebut_Click shows the last recorded
            ' image.
            btFin.PerformClick()
        End If
    End Sub

    Private Sub tsbDirect_CheckedChanged(sender As Object, e As EventArgs) Handles tsbDirect.CheckedChanged
        tsmiDirect.Checked = tsbDirect.Checked

        pbImage.Direct = tsbDirect.Checked
    End Sub

    Private Sub tsbEnregistrer_Click(sender As Object, e As EventArgs) Handles tsmiEnregistrer.Click, tsbEnregistrer.Click
        Enregistrer(True)
    End Sub

    Private Sub tsbEnregistrer_CheckedChanged(sender As Object, e As EventArgs) Handles tsbEnregistrer.CheckedChanged
        tsmiEnregistrer.Checked = tsbEnregistrer.Checked
    End Sub

    ''' <summary>
    ''' The three recording-mode toggles follow the same pattern: flip the check, store it in the
    ''' settings, then push it to FichierCamera. The settings reach disk only on the next
    ''' EcrireParametres.
    ''' </summary>
    Private Sub tsmiEnContinu_Click(sender As Object, e As EventArgs) Handles tsmiEnContinu.Click
        tsmiEnContinu.Checked = Not tsmiEnContinu.Checked
        Parametres.EnregistrerEnContinu = tsmiEnContinu.Checked

        FichierCamera.EnregistrerEnContinu = tsmiEnContinu.Checked
    End Sub

    Private Sub tsmiDetectionSystemeChronometrage_Click(sender As Object, e As EventArgs) Handles tsmiDetectionSystemeChronometrage.Click
        tsmiDetectionSystemeChronometrage.Checked = Not tsmiDetectionSystemeChronometrage.Checked
        Parametres.EnregistrerDetectionSystemeChronometrage = tsmiDetectionSystemeChronometrage.Checked

        FichierCamera.EnregistrerDetectionSystemeChronometrage = tsmiDetectionSystemeChronometrage.Checked
    End Sub

    Private Sub tsmiDetectionMouvement_Click(sender As Object, e As EventArgs) Handles tsmiDetectionMouvement.Click
        tsmiDetectionMouvement.Checked = Not tsmiDetectionMouvement.Checked

        Parametres.EnregistrerDetectionMouvement = tsmiDetectionMouvement.Checked

        FichierCamera.EnregistrerDetectionMouvement = Parametres.EnregistrerDetectionMouvement

        ' Motion detection is also switched on the camera. When turned off, the drawn rectangle is
        ' cleared from the picture box; the stored rectangle in Parametres stays.
        Camera.ActiverDetectionMouvements = Parametres.EnregistrerDetectionMouvement
        If Not Parametres.EnregistrerDetectionMouvement Then
            pbImage.RectangleDetectionMouvements = Nothing
        End If
    End Sub

    Private Sub tsbSignet_Click(sender As Object, e As EventArgs) Handles tsbSignet.Click, tsmiSignet.Click
        FichierCamera.AjouterSignet()
    End Sub

    ''' <summary>
    ''' Only acts while an image is being browsed; the bookmark flag is set on the image at that
    ''' date and time.
    ''' </summary>
    Private Sub tsbSignetImage_Click(sender As Object, e As EventArgs) Handles tsbSignetImage.Click, tsmiSignetImage.Click
        If Recherche IsNot Nothing Then FichierCamera.ModifierSignet(Recherche.DateHeure, FichierCamera.Enregistrement.EnumFlag.Signet)
    End Sub

    ''' <summary>
    ''' Grid row indexes map directly onto the FichierCamera indexer, as in CellValueNeeded. The
    ''' selected rows are turned into dates and the bookmarks are removed by date.
    ''' </summary>
    Private Sub tsbSignetSupprimer_Click(sender As Object, e As EventArgs) Handles tsbSignetSupprimer.Click, tsmiSignetSupprimer.Click, tsmiSignetSupprimer2.Click
        If MessageBox.Show(My.Resources.lang.MessageSupprimerSignets, My.Resources.lang.Question, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then

            Dim listeDateHeureASupprimer As New List(Of Date)
            Dim indexLignesSelectionnees As Integer() = dgvEnregistrementsFiltres.ObtenirIndexLignesSelectionnees()
            Dim i As Integer
            For i = 0 To indexLignesSelectionnees.Length - 1
                listeDateHeureASupprimer.Add(FichierCamera(indexLignesSelectionnees(i)).DateHeure)
            Next
            FichierCamera.SupprimerSignets(listeDateHeureASupprimer.ToArray)
        End If
    End Sub

    ''' <summary>
    ''' Exports each selected row's image into the chosen folder, with the date and elapsed time
    ''' drawn by IncrusterLogo as on screen.
    ''' </summary>
    Private Sub tsmiSignetExporter_Click(sender As Object, e As EventArgs) Handles tsmiSignetExporter.Click, tsmiSignetExporter2.Click
        Dim i As Integer
        Dim fichier As String
        Dim texteHaut As String, texteBas As String
        Dim g As Graphics = Nothing
        Dim bmp As Bitmap = Nothing
        ' Holds only the most recent failure; earlier ones are overwritten.
        Dim erreur As Exception = Nothing

        If FolderBrowserDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim indexLignesSelectionnees As Integer() = dgvEnregistrementsFiltres.ObtenirIndexLignesSelectionnees()
            For i = 0 To indexLignesSelectionnees.Length - 1
                ' A frame that fails is skipped and the loop carries on with the next selected
                ' row; the last error is shown once the loop ends.
                Try
                    Dim enr As FichierCamera.Enregistrement = FichierCamera(indexLignesSelectionnees(i))

                    Dim rec As FichierCamera.Recherche = FichierCamera.RechercherImage(enr.DateHeure)

                    ' Rows whose image cannot be found, or has no bytes, are skipped without an
                    ' error.
                    If rec IsNot Nothing AndAlso rec.Octets IsNot Nothing Then
                        'Construire le nom du fichier
                        fichier = IO.Path.Combine(FolderBrowserDialog.SelectedPath, rec.DateHeure.ToString("yyyy_MM_dd HH_mm_ss_fff") & " - " & rec.TempsEcoule.ToString("hh\_mm\_ss\_fff") & " - " & rec.Index & ".jpg")

                        bmp = Fonctions.Image.ConvertirBitmapClone(rec.Octets, Nothing)
                        If bmp IsNot Nothing Then
                            g = Graphics.FromImage(bmp)

                            'Incruster
                            texteHaut = rec.DateHeure.ToString("dd/MM/yyyy HH:mm:ss.fff")
                            texteBas = Fonctions.Conversion.TimeSpanToString(rec.TempsEcoule, "hh:mm:ss.fff")
                            IncrusterLogo(g, bmp, texteHaut, texteBas)

                            'Créer le fichier
                            bmp.Save(fichier)
                        End If
                    End If
                Catch ex As Exception
                    erreur = ex
                Finally
                    ' g and bmp are reset to Nothing after disposal, so a later iteration that
                    ' fails before creating them does not dispose them again.
                    If g IsNot Nothing Then
                        g.Dispose()
                        g = Nothing
                    End If

                    If bmp IsNot Nothing Then
                        bmp.Dispose()
                        bmp = Nothing
                    End If
                End Try
            Next
            If erreur IsNot Nothing Then EcrireException(erreur, True)
        End If
    End Sub

    Private Sub tsmiDateHeure_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub tsmiSynchronisation_Click(sender As Object, e As EventArgs) Handles tsmiSynchronisation.Click
        ' The dialog may change FichierCamera.DateHeureSynchronisation directly, so the value is
        ' kept to restore it on Cancel. That path also clears the pending synchronisation request
        ' and refreshes the image information.
        Dim savedDateSynchronisation As Date = FichierCamera.DateHeureSynchronisation
        Dim frmSynchronisation As New FormSynchronisation
        If frmSynchronisation.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            EcrireParametres()
        Else
            FichierCamera.DateHeureSynchronisation = savedDateSynchronisation
            DemandeSynchronisation = False
            AfficherInfoImages()
        End If

        frmSynchronisation.Close()
        frmSynchronisation.Dispose()
    End Sub

    ''' <summary>
    ''' The menu check mirrors whether the modeless window is open. Opening it subscribes
    ''' FormCameraControle_FormClosed, which clears the check; a second click closes the window
    ''' through that same path.
    ''' </summary>
    Private Sub tsmiControleCamera_Click(sender As Object, e As EventArgs) Handles tsmiControleCamera.Click

        If Not tsmiControleCamera.Checked Then
            If My.Forms.m_FormCameraControle Is Nothing Then
                ' Referencing FormCameraControle here creates the default instance, since
                ' m_FormCameraControle was Nothing.
                AddHandler FormCameraControle.FormClosed, AddressOf FormCameraControle_FormClosed

                'Afficher la fenêtre de gestion de la caméra (sans modal) 
                FormCameraControle.Location = Parametres.CoordonneesFormCameraControle
                FormCameraControle.Show(Me)
            End If
            tsmiControleCamera.Checked = True
        Else
            FormCameraControle.Close()
        End If
    End Sub

#End Region

#Region "Image"

    ''' <summary>
    ''' Zoom is a percentage computed with integer division. For an 800×600 box and a 1600×900
    ''' image: full width gives 50, full height gives 66, and the whole image uses the smaller, 50.
    ''' Real size, or no image at all, gives 100.
    ''' </summary>
    Private Sub tsmiTailleReelle_Click(sender As Object, e As EventArgs) Handles tsmiTailleReelle.Click, tsmiImageEntiere.Click, tsmiPleineLargeur.Click, tsmiPleineHauteur.Click

        If sender Is tsmiTailleReelle OrElse pbImage.Image Is Nothing Then
            pbImage.Zoom = 100
        ElseIf sender Is tsmiImageEntiere Then
            pbImage.Zoom = Math.Min(pbImage.Width * 100 \ pbImage.Image.Width, pbImage.Height * 100 \ pbImage.Image.Height)
        ElseIf sender Is tsmiPleineLargeur Then
            pbImage.Zoom = pbImage.Width * 100 \ pbImage.Image.Width
        ElseIf sender Is tsmiPleineHauteur Then
            pbImage.Zoom = pbImage.Height * 100 \ pbImage.Image.Height
        End If
    End Sub

    Private Sub tsbZoomAvant_Click(sender As Object, e As EventArgs) Handles tsbZoomArriere.Click, tsbZoomAvant.Click, tsmiZoomAvant.Click, tsmiZoomArriere.Click
        If sender Is tsbZoomAvant OrElse sender Is tsmiZoomAvant Then
            pbImage.ZoomAvant()
        Else
            pbImage.ZoomArriere()
        End If
    End Sub

    ''' <summary>
    ''' The navigation setting needs AfficherInfoImages; the two on-image settings only repaint,
    ''' because pbImage_Dessiner reads them when drawing.
    ''' </summary>
    Private Sub tsmiAfficherTempsEcouleNavigation_Click(sender As Object, e As EventArgs) Handles tsmiAfficherTempsEcouleNavigation.Click
        Parametres.AfficherTempsEcouleNavigation = Not Parametres.AfficherTempsEcouleNavigation
        tsmiAfficherTempsEcouleNavigation.Checked = Parametres.AfficherTempsEcouleNavigation

        AfficherInfoImages()
    End Sub

    Private Sub tsmiAfficherTempsEcouleSurImage_Click(sender As Object, e As EventArgs) Handles tsmiAfficherTempsEcouleSurImage.Click
        Parametres.AfficherTempsEcouleSurImage = Not Parametres.AfficherTempsEcouleSurImage
        tsmiAfficherTempsEcouleSurImage.Checked = Parametres.AfficherTempsEcouleSurImage

        pbImage.Invalidate()
    End Sub

    Private Sub tsmiAfficherDateHeureSurImage_Click(sender As Object, e As EventArgs) Handles tsmiAfficherDateHeureSurImage.Click
        Parametres.AfficherDateHeureSurImage = Not Parametres.AfficherDateHeureSurImage
        tsmiAfficherDateHeureSurImage.Checked = Parametres.AfficherDateHeureSurImage

        pbImage.Invalidate()
    End Sub

#End Region

#Region "Enregistrement"

    ''' <summary>
    ''' Auto-scroll and show-last follow the same pattern: the button is flipped and saved, and its
    ''' CheckedChanged handler mirrors the menu item.
    ''' </summary>
    Private Sub tsbEnregistrementDefilementAutomatique_Click(sender As Object, e As EventArgs) Handles tsbEnregistrementDefilementAutomatique.Click, tsmiEnregistrementDefilementAutomatique.Click
        tsbEnregistrementDefilementAutomatique.Checked = Not tsbEnregistrementDefilementAutomatique.Checked
        Parametres.DefilementAutomatiqueEnregistrement = tsbEnregistrementDefilementAutomatique.Checked
    End Sub

    Private Sub tsbEnregistrementDefilementAutomatique_CheckedChanged(sender As Object, e As EventArgs) Handles tsbEnregistrementDefilementAutomatique.CheckedChanged
        tsmiEnregistrementDefilementAutomatique.Checked = tsbEnregistrementDefilementAutomatique.Checked
    End Sub

    Private Sub tsbEnregistrementAfficherDernier_Click(sender As Object, e As EventArgs) Handles tsbEnregistrementAfficherDernier.Click, tsmiEnregistrementAfficherDernier.Click
        tsbEnregistrementAfficherDernier.Checked = Not tsbEnregistrementAfficherDernier.Checked
        Parametres.AfficherDernierEnregistrement = tsbEnregistrementAfficherDernier.Checked
    End Sub

    Private Sub tsbEnregistrementAfficherDernier_CheckedChanged(sender As Object, e As EventArgs) Handles tsbEnregistrementAfficherDernier.CheckedChanged
        tsmiEnregistrementAfficherDernier.Checked = tsbEnregistrementAfficherDernier.Checked
    End Sub

#End Region

#Region "Barre d'outils"

    ''' <summary>
    ''' Only digits and Backspace reach the box. On Enter, the % sign and spaces are trimmed and the
    ''' number applied. Unparsable text leaves zoom at 0, since TryParse outputs 0 on failure.
    ''' </summary>
    Private Sub tstZoom_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tstZoom.KeyPress
        If e.KeyChar = vbCr Then
            Dim zoom As Integer
            Integer.TryParse(tstZoom.Text.Trim("%"c, " "c), zoom)
            pbImage.Zoom = zoom
            e.Handled = False
        ElseIf e.KeyChar = vbBack Then
        ElseIf e.KeyChar < "0"c OrElse e.KeyChar > "9"c Then
            e.Handled = True
        End If
    End Sub

#End Region

#Region "Images"

    ''' <summary>
    ''' Text drawn over the image. In live view it is the last received image's date with its
    ''' elapsed time from FichierCamera. Otherwise it comes from the browsed image, or placeholder
    ''' values of the minimum date and zero when neither exists.
    ''' </summary>
    Private Sub pbImage_Dessiner(sender As Object, e As CameraPictureBox.DessinerEventArgs) Handles pbImage.Dessiner

        Dim texteHaut As String, texteBas As String
        If tsbDirect.Checked AndAlso DerniereImageRecue IsNot Nothing Then
            texteHaut = DerniereImageRecue.DateHeure.ToString("dd/MM/yyyy HH:mm:ss.fff")
            texteBas = Fonctions.Conversion.TimeSpanToString(FichierCamera.ObtenirTempsEcoule(DerniereImageRecue.DateHeure), "hh:mm:ss.fff")
        ElseIf Recherche IsNot Nothing Then
            texteHaut = Recherche.DateHeure.ToString("dd/MM/yyyy HH:mm:ss.fff")
            texteBas = Fonctions.Conversion.TimeSpanToString(Recherche.TempsEcoule, "hh:mm:ss.fff")
        Else
            texteHaut = Date.MinValue.ToString("dd/MM/yyyy HH:mm:ss.fff")
            texteBas = Fonctions.Conversion.TimeSpanToString(TimeSpan.Zero, "hh:mm:ss.fff")
        End If
        IncrusterLogo(e.Graphics, _Image, texteHaut, texteBas)
    End Sub

    ''' <summary>
    ''' An empty rectangle is ignored, so clearing it (as when motion detection is turned off) keeps
    ''' the stored and camera rectangles.
    ''' </summary>
    Private Sub pbImage_RectangleDetectionMouvementsChange(sender As Object, e As EventArgs) Handles pbImage.RectangleDetectionMouvementsChange
        If pbImage.RectangleDetectionMouvements <> Nothing Then
            'Mémoriser le rectangle de suivi des mouvements
            Parametres.RectangleDetectionMouvements = pbImage.RectangleDetectionMouvements

            'Appliquer le rectangle de suivi des mouvements
            Camera.RectangleDetectionMouvements = pbImage.RectangleDetectionMouvements
        End If
    End Sub

    ''' <summary>
    ''' Writes the zoom back as, for example, "150 %", the form tstZoom_KeyPress trims on Enter; the
    ''' logo is rebuilt at each change.
    ''' </summary>
    Private Sub pbImage_ZoomChange(sender As Object) Handles pbImage.ZoomChange
        tstZoom.Text = String.Format("{0} %", pbImage.Zoom)

        CreerLogo()
    End Sub

    Private Sub pImage_Layout(sender As Object, e As LayoutEventArgs) Handles pImage.Layout
        CenterMenuImage()
    End Sub

#End Region

#Region "Date/heure"

    ''' <summary>
    ''' Clicking or focusing either the date/time or the elapsed-time picker leaves live view so a
    ''' typed value can be looked up. Unlike tsbDirect_Click, this does not jump to the last image.
    ''' </summary>
    Private Sub dtDateHeureJour_MouseDown(sender As Object, e As MouseEventArgs) Handles tsTempsEcoule.MouseDown, dtDateHeureJour.MouseDown
        If FichierCamera.EstOuvert AndAlso FichierCamera.NombreImages <> 0 Then
            tsbDirect.Checked = False
            Recherche = Nothing
        End If
    End Sub

    Private Sub dtDateHeureJour_GotFocus(sender As Object, e As EventArgs) Handles tsTempsEcoule.GotFocus, dtDateHeureJour.GotFocus
        If FichierCamera.EstOuvert AndAlso FichierCamera.NombreImages <> 0 Then
            tsbDirect.Checked = False
            Recherche = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Enter looks up the image for the typed date and time; the elapsed-time picker below does the
    ''' same with its own value.
    ''' </summary>
    Private Sub dtDateHeureJour_KeyDown(sender As Object, e As KeyEventArgs) Handles dtDateHeureJour.KeyDown
        If FichierCamera.EstOuvert AndAlso FichierCamera.NombreImages <> 0 AndAlso e.KeyCode = Keys.Enter Then
            AfficherImage(dtDateHeureJour.Value)
        End If
    End Sub

    Private Sub tsTemps_KeyDown(sender As Object, e As KeyEventArgs) Handles tsTempsEcoule.KeyDown
        If FichierCamera.EstOuvert AndAlso FichierCamera.NombreImages <> 0 AndAlso e.KeyCode = Keys.Enter Then
            AfficherImage(tsTempsEcoule.Value)
        End If
    End Sub

#End Region

#Region "Navigation"

    ''' <summary>
    ''' Shared by all navigation buttons and menu items. Playback stops, the start index is read
    ''' from the track bar, and Recherche is refreshed if it points at a different image. Indexes
    ''' run from 1 to the track bar maximum.
    ''' </summary>
    Private Sub btDebut_Click(sender As Object, e As EventArgs) Handles btReculer.Click, btReculerRapidement.Click, btDebut.Click, btFin.Click, btAvancerRapidement.Click, btAvancer.Click, tsmiDebut.Click, tsmiReculerRapidement.Click, tsmiReculer.Click, tsmiReculerImage.Click, tsmiAvancerImage.Click, tsmiAvancer.Click, tsmiAvancerRapidement.Click, tsmiFin.Click

        Dim indexImage As Integer
        Dim reculer As Boolean = False
        Dim avancer As Boolean = False

        If FichierCamera.EstOuvert AndAlso FichierCamera.NombreImages <> 0 Then
            ArreterTimerLecture()

            indexImage = tbIndexImage.Value

            If Recherche Is Nothing OrElse Recherche.Index <> indexImage Then
                Recherche = FichierCamera.RechercherImage(indexImage)
            End If

            If sender Is btDebut OrElse sender Is tsmiDebut Then
                AfficherImage(1)
            ElseIf sender Is btReculer OrElse sender Is tsmiReculer Then
                ' Time-based steps move by 1 or 5 seconds from the browsed image's date and set
                ' reculer or avancer for the fallback below.
                AfficherImage(Recherche.DateHeure.Subtract(TimeSpan.FromSeconds(1)))
                reculer = True
            ElseIf sender Is btReculerRapidement OrElse sender Is tsmiReculerRapidement Then
                AfficherImage(Recherche.DateHeure.Subtract(TimeSpan.FromSeconds(5)))
                reculer = True
            ElseIf sender Is tsmiReculerImage Then
                AfficherImage(indexImage - 1)
            ElseIf sender Is tsmiAvancerImage Then
                AfficherImage(indexImage + 1)
            ElseIf sender Is btAvancer OrElse sender Is tsmiAvancer Then
                AfficherImage(Recherche.DateHeure.Add(TimeSpan.FromSeconds(1)))
                avancer = True
            ElseIf sender Is btAvancerRapidement OrElse sender Is tsmiAvancerRapidement Then
                AfficherImage(Recherche.DateHeure.Add(TimeSpan.FromSeconds(5)))
                avancer = True
            ElseIf sender Is btFin OrElse sender Is tsmiFin Then
                AfficherImage(tbIndexImage.Maximum)
            End If

            ' If Recherche still has the starting index after a time step, one image step is taken
            ' instead, kept between 1 and NombreImages, so the buttons never appear stuck.
            If Recherche.Index = indexImage Then
                If reculer Then
                    If indexImage > 1 Then AfficherImage(indexImage - 1)
                ElseIf avancer Then
                    If indexImage < FichierCamera.NombreImages Then AfficherImage(indexImage + 1)
                End If
            End If
        End If
    End Sub

    Private Sub tsmiLecture_Click(sender As Object, e As EventArgs) Handles tsmiLecture.Click
        ' Timer interval in milliseconds: 25 images per second gives 40, and 30 gives 33 after
        ' rounding.
        TimerLecture.Interval = CInt(1000 / Parametres.ImagesSeconde)
        tsmiLecture.Checked = True
        TimerLecture.Start()
    End Sub

    Private Sub tsmiStop_Click(sender As Object, e As EventArgs) Handles tsmiStop.Click
        ArreterTimerLecture()
    End Sub

    ''' <summary>
    ''' _ScrollEnCours stays True while the mouse button is held on the track bar.
    ''' </summary>
    Private Sub tbIndexImage_MouseDown(sender As Object, e As MouseEventArgs) Handles tbIndexImage.MouseDown
        _ScrollEnCours = True

        ArreterTimerLecture()
    End Sub

    Private Sub tbIndexImage_MouseUp(sender As Object, e As MouseEventArgs) Handles tbIndexImage.MouseUp
        _ScrollEnCours = False
    End Sub

    Private Sub tbIndexImage_MouseWheel(sender As Object, e As MouseEventArgs) Handles tbIndexImage.MouseWheel
        ' Suppresses the track bar's own wheel handling so DefilementSouris alone decides the move
        ' from the wheel delta.
        CType(e, HandledMouseEventArgs).Handled = True

        DefilementSouris(e.Delta)
    End Sub

    ''' <summary>
    ''' Fires for user and programmatic value changes alike.
    ''' </summary>
    Private Sub tbIndexImage_ValueChanged(sender As Object, e As EventArgs) Handles tbIndexImage.ValueChanged
        AfficherImage(tbIndexImage.Value)
    End Sub

#End Region

#Region "dgvEnregistrementsFiltres"

    ''' <summary>
    ''' Virtual-mode grid: each row index is looked up in FichierCamera, and a missing record gives
    ''' an empty cell.
    ''' </summary>
    Private Sub dgvEnregistrementsFiltres_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs) Handles dgvEnregistrementsFiltres.CellValueNeeded
        Dim enr As FichierCamera.Enregistrement

        enr = FichierCamera(e.RowIndex)

        If enr IsNot Nothing Then
            ' _IndexColonnes translates the grid column index into an EnumColonnes value.
            Select Case _IndexColonnes(e.ColumnIndex)
                Case EnumColonnes.Type
                    ' A record can carry several flags but shows one icon. Priority: photocell,
                    ' transponder, bookmark, motion detection; with no flag the cell is empty.
                    If (enr.Flag And FichierCamera.Enregistrement.EnumFlag.Photocellule) <> 0 Then
                        e.Value = _ImagePhotocellule
                    ElseIf (enr.Flag And FichierCamera.Enregistrement.EnumFlag.Transpondeur) <> 0 Then
                        e.Value = _ImageTranspondeur
                    ElseIf (enr.Flag And FichierCamera.Enregistrement.EnumFlag.Signet) <> 0 Then
                        e.Value = _ImageSignet
                    ElseIf (enr.Flag And FichierCamera.Enregistrement.EnumFlag.DetectionMouvement) <> 0 Then
                        e.Value = _ImageDetectionMouvement
                    Else
                        e.Value = Nothing
                    End If
                Case EnumColonnes.Numero
                    e.Value = enr.Transpondeur
                Case EnumColonnes.DateHeure
                    e.Value = enr.DateHeure.ToString("dd/MM/yyyy HH:mm:ss.fff")
                Case EnumColonnes.Temps
                    ' Elapsed time since synchronisation, e.g. 1 h 2 min 3.456 s shows as
                    ' 01:02:03.456; whole days are not shown.
                    e.Value = FichierCamera.ObtenirTempsEcoule(enr.DateHeure).ToString("hh\:mm\:ss\.fff")
                Case Else
            End Select
        Else
            e.Value = Nothing
        End If
    End Sub

#End Region

End Class
