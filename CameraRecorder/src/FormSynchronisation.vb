Imports Syvivex

Partial Public Class FormSynchronisation

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Initialisation()

    End Sub

    Private Sub Initialisation()

        'Appliquer le modele.
        AppliquerModele(Me)

        'Afficher le texte.
        AfficherTexteCulture()

        'Afficher la date heure de la caméra.
        If FormMain.Camera.Connexion = Camera.EnumConnexion.Connecte Then
            ' Seeded from the last received image, not a live clock. When not connected, the
            ' control keeps its designer value of Date(0).
            dtDateHeure.Value = FormMain.DerniereImageRecue.DateHeure
        End If

    End Sub

    Private Sub AfficherTexteCulture()

        'Titre.
        Me.Text = My.Resources.lang.DateHeure & " / " & My.Resources.lang.Synchronisation

        'Ajuster date heure.
        gbDateHeure.Text = My.Resources.lang.DateHeure
        lblDateHeure.Text = My.Resources.lang.DateHeure & " :"
        lblAjusterDateHeure.Text = My.Resources.lang.AjusterDateHeure & " :"
        btDateHeure.Text = My.Resources.lang.Valider

        'Synchronisation.
        gbSynchronisation.Text = My.Resources.lang.Synchronisation
        lblTempsEcoule.Text = My.Resources.lang.TempsEcoule & " :"
        lblSynchronisationManuelle.Text = My.Resources.lang.SynchronisationManuelle & " :"
        btSynchronisationManuelle.Text = My.Resources.lang.Valider
        lblSynchronisationPassageCellule.Text = My.Resources.lang.SynchronisationPassagePhotocellule & " :"
        btSynchronisationPassageCellule.Text = My.Resources.lang.Valider
        lblSynchronisationImageAffichee.Text = My.Resources.lang.SynchronisationImageAffichee & " :"
        btSynchronisationImageAffichee.Text = My.Resources.lang.Valider

        'Boutons.
        btOK.Text = My.Resources.lang.OK
        btAnnuler.Text = My.Resources.lang.Annuler

    End Sub

    ''' <summary>
    ''' Runs on every layout pass so the width follows the auto-sized group boxes.
    ''' </summary>
    Private Sub FormSynchronisation_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

        'Ajuste la largeur du formulaire pour éviter que les panels prennent toute la largeur
        Me.Width = Math.Max(gbDateHeure.Right, gbSynchronisation.Right) + 20

    End Sub

    Private Sub btDateHeure_Click(sender As Object, e As EventArgs) Handles btDateHeure.Click

        ' The control holds local time and the camera is written in UTC. When the camera is not
        ' connected, the click does nothing.
        If FormMain.Camera.Connexion = Camera.EnumConnexion.Connecte Then
            'Ajuster la date/heure de la caméra.
            FormMain.Camera.EcrireDateHeure(dtDateHeure.Value.ToUniversalTime)
        End If

    End Sub

    ''' <summary>
    ''' The synchronisation point is set back from the PC's local clock by the typed elapsed time.
    ''' Example: entering 00 :01 : 30 . 000 at 10:00:00 gives 09:58:30, so the elapsed time shows 1
    ''' min 30 s at that moment.
    ''' </summary>
    Private Sub btSynchronisationManuelle_Click(sender As Object, e As EventArgs) Handles btSynchronisationManuelle.Click

        'Synchronisation.
        FormMain.FichierCamera.DateHeureSynchronisation = DateTime.Now.Subtract(tsSynchronisationManuelle.Value)
        FormMain.AfficherInfoImages()

    End Sub

    ''' <summary>
    ''' This only raises the request; the dialog does not wait for the photocell pass.
    ''' </summary>
    Private Sub btSynchronisationPassageCellule_Click(sender As Object, e As EventArgs) Handles btSynchronisationPassageCellule.Click

        'Demander la synchronisation lors du prochain passage cellule.
        FormMain.DemandeSynchronisation = True

    End Sub

    ''' <summary>
    ''' Does nothing when no image is displayed.
    ''' </summary>
    Private Sub btSynchronisationImageAffichee_Click(sender As Object, e As EventArgs) Handles btSynchronisationImageAffichee.Click

        'Synchronisation.
        If FormMain.Recherche IsNot Nothing Then
            FormMain.FichierCamera.DateHeureSynchronisation = FormMain.Recherche.DateHeure
            FormMain.AfficherInfoImages()
        End If

    End Sub

    Private Sub TimerDateHeure_Tick(sender As Object, e As EventArgs) Handles TimerDateHeure.Tick

        AfficherDateHeure()

    End Sub

    ''' <summary>
    ''' When disconnected, both labels keep their last values. The elapsed time is spaced out to
    ''' match the manual entry format.
    ''' </summary>
    Private Sub AfficherDateHeure()

        If FormMain.Camera.Connexion = Camera.EnumConnexion.Connecte Then

            'Afficher la date heure.
            Dim dateHeure As DateTime = FormMain.DerniereImageRecue.DateHeure

            'Afficher le temps écoulé entre maintenant et (date heure + décalage).
            Dim tempsEcoule As TimeSpan = FormMain.FichierCamera.ObtenirTempsEcoule(dateHeure)

            'Date heure.
            lblDateHeureValeur.Text = dateHeure.ToString("dd / MM / yyyy  HH : mm : ss . fff")

            'Temps écoulé.
            lblTempsEcouleValeur.Text = Fonctions.Conversion.TimeSpanToString(tempsEcoule, "hh:mm:ss.fff").Replace(":", " : ").Replace(".", " . ")

        End If

    End Sub

End Class
