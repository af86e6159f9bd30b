Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.msMenu = New System.Windows.Forms.MenuStrip()
        Me.tsmiFichier = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiNouveau = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiOuvrir = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFichierSeparateur1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiRenomer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSupprimer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFichierSeparateur2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiQuitter = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCamera = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDirect = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssCameraSeparateur1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiEnregistrer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssCameraSeparateur2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiSynchronisation = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssCameraSeparateur3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiControleCamera = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAffichage = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiZoom = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiZoomAvant = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiZoomArriere = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssAffichageSeparateur1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiEnregistrementDefilementAutomatique = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiEnregistrementAfficherDernier = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssAffichageSeparateur2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiAfficherTempsEcouleNavigation = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAfficherTempsEcouleSurImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAfficherDateHeureSurImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiNavigation = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSignet = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSignetImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSignetSupprimer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSignetExporter = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssNavigationSeparateur1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiDebut = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiReculerRapidement = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiReculer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiReculerImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAvancerImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAvancer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAvancerRapidement = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFin = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssNavigationSeparateur2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiLecture = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiOutils = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiConnexionCamera = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiConnexionBoutonPoussoir = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiConnexionSystemeChronometrage = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiOutilsSeparateur1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiLangue = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiOutilsSeparateur2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiInterrogation = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAPropos = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMenu = New System.Windows.Forms.ToolStrip()
        Me.tsbDirect = New System.Windows.Forms.ToolStripButton()
        Me.tssSeparateur1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbEnregistrer = New System.Windows.Forms.ToolStripButton()
        Me.tsddbEnregistrer = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tssSeparateur2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSignet = New System.Windows.Forms.ToolStripButton()
        Me.tsbSignetImage = New System.Windows.Forms.ToolStripButton()
        Me.tsbSignetSupprimer = New System.Windows.Forms.ToolStripButton()
        Me.tssSeparateur3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsddbZoom = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tstZoom = New System.Windows.Forms.ToolStripTextBox()
        Me.tsbZoomAvant = New System.Windows.Forms.ToolStripButton()
        Me.tsbZoomArriere = New System.Windows.Forms.ToolStripButton()
        Me.tslLicence = New System.Windows.Forms.ToolStripLabel()
        Me.tslLicenceAccordee = New System.Windows.Forms.ToolStripLabel()
        Me.tssSeparateur4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbEnregistrementDefilementAutomatique = New System.Windows.Forms.ToolStripButton()
        Me.tsbEnregistrementAfficherDernier = New System.Windows.Forms.ToolStripButton()
        Me.ssConnexion = New System.Windows.Forms.StatusStrip()
        Me.tsslCamera = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslCameraValeur = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslBoutonPoussoir = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslBoutonPoussoirValeur = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslChronometre = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslChronometreValeur = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cmsAffichageZoom = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiTailleReelle = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiImageEntiere = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPleineLargeur = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPleineHauteur = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.Timer1s = New System.Windows.Forms.Timer(Me.components)
        Me.pImage = New System.Windows.Forms.Panel()
        Me.lblImageFin = New System.Windows.Forms.Label()
        Me.lblImageDebut = New System.Windows.Forms.Label()
        Me.flpMenuImage = New System.Windows.Forms.FlowLayoutPanel()
        Me.btDebut = New System.Windows.Forms.Button()
        Me.btReculerRapidement = New System.Windows.Forms.Button()
        Me.btReculer = New System.Windows.Forms.Button()
        Me.dtDateHeureJour = New Syvivex.Controles.DateTimeControl()
        Me.tsTempsEcoule = New Syvivex.Controles.TimeSpanControl()
        Me.btAvancer = New System.Windows.Forms.Button()
        Me.btAvancerRapidement = New System.Windows.Forms.Button()
        Me.btFin = New System.Windows.Forms.Button()
        Me.tbIndexImage = New System.Windows.Forms.TrackBar()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.scImage = New System.Windows.Forms.SplitContainer()
        Me.pbImage = New CameraRecorder.CameraPictureBox()
        Me.dgvEnregistrementsFiltres = New Syvivex.Controles.DataGridView()
        Me.cmsSignets = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiSignetSupprimer2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSignetExporter2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.flpFiltrerEnregistrement = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkSignet = New System.Windows.Forms.CheckBox()
        Me.chkPhotocellule = New System.Windows.Forms.CheckBox()
        Me.chkTranspondeur = New System.Windows.Forms.CheckBox()
        Me.chkDetectionMouvement = New System.Windows.Forms.CheckBox()
        Me.TimerInfo = New System.Windows.Forms.Timer(Me.components)
        Me.TimerLecture = New System.Windows.Forms.Timer(Me.components)
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.cmsCameraEnregistrer = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiEnContinu = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDetectionSystemeChronometrage = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDetectionMouvement = New System.Windows.Forms.ToolStripMenuItem()
        Me.ssCamera = New System.Windows.Forms.StatusStrip()
        Me.tsslImagesParSeconde = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslImagesParSecondeValeur = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslCompression = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslCompressionValeur = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslResolution = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslResolutionValeur = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslBandePassante = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslBandePassanteValeur = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslTailleFichier = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslTailleFichierValeur = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslImages = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslImagesValeur = New System.Windows.Forms.ToolStripStatusLabel()
        Me.msMenu.SuspendLayout()
        Me.tsMenu.SuspendLayout()
        Me.ssConnexion.SuspendLayout()
        Me.cmsAffichageZoom.SuspendLayout()
        Me.pImage.SuspendLayout()
        Me.flpMenuImage.SuspendLayout()
        CType(Me.tbIndexImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.scImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scImage.Panel1.SuspendLayout()
        Me.scImage.Panel2.SuspendLayout()
        Me.scImage.SuspendLayout()
        CType(Me.dgvEnregistrementsFiltres, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsSignets.SuspendLayout()
        Me.flpFiltrerEnregistrement.SuspendLayout()
        Me.cmsCameraEnregistrer.SuspendLayout()
        Me.ssCamera.SuspendLayout()
        Me.SuspendLayout()
        '
        'msMenu
        '
        Me.msMenu.BackColor = System.Drawing.SystemColors.Control
        Me.msMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFichier, Me.tsmiCamera, Me.tsmiAffichage, Me.tsmiNavigation, Me.tsmiOutils, Me.tsmiInterrogation})
        Me.msMenu.Location = New System.Drawing.Point(0, 0)
        Me.msMenu.Name = "msMenu"
        Me.msMenu.Size = New System.Drawing.Size(1191, 24)
        Me.msMenu.TabIndex = 0
        Me.msMenu.Text = "MenuStrip1"
        '
        'tsmiFichier
        '
        Me.tsmiFichier.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiNouveau, Me.tsmiOuvrir, Me.tsmiFichierSeparateur1, Me.tsmiRenomer, Me.tsmiSupprimer, Me.tsmiFichierSeparateur2, Me.tsmiQuitter})
        Me.tsmiFichier.Name = "tsmiFichier"
        Me.tsmiFichier.Size = New System.Drawing.Size(77, 20)
        Me.tsmiFichier.Text = "tsmiFichier"
        '
        'tsmiNouveau
        '
        Me.tsmiNouveau.Image = My.Resources.Resources.Document16x16
        Me.tsmiNouveau.Name = "tsmiNouveau"
        Me.tsmiNouveau.Size = New System.Drawing.Size(152, 22)
        Me.tsmiNouveau.Text = "tsmiNouveau"
        '
        'tsmiOuvrir
        '
        Me.tsmiOuvrir.Image = My.Resources.Resources.DocumentOuvrir16x16
        Me.tsmiOuvrir.Name = "tsmiOuvrir"
        Me.tsmiOuvrir.Size = New System.Drawing.Size(152, 22)
        Me.tsmiOuvrir.Text = "tsmiOuvrir"
        '
        'tsmiFichierSeparateur1
        '
        Me.tsmiFichierSeparateur1.Name = "tsmiFichierSeparateur1"
        Me.tsmiFichierSeparateur1.Size = New System.Drawing.Size(149, 6)
        '
        'tsmiRenomer
        '
        Me.tsmiRenomer.Image = My.Resources.Resources.DocumentModifier16x16
        Me.tsmiRenomer.Name = "tsmiRenomer"
        Me.tsmiRenomer.Size = New System.Drawing.Size(152, 22)
        Me.tsmiRenomer.Text = "tsmiRenomer"
        '
        'tsmiSupprimer
        '
        Me.tsmiSupprimer.Image = My.Resources.Resources.DocumentSupprimer16x16
        Me.tsmiSupprimer.Name = "tsmiSupprimer"
        Me.tsmiSupprimer.Size = New System.Drawing.Size(152, 22)
        Me.tsmiSupprimer.Text = "tsmiSupprimer"
        '
        'tsmiFichierSeparateur2
        '
        Me.tsmiFichierSeparateur2.Name = "tsmiFichierSeparateur2"
        Me.tsmiFichierSeparateur2.Size = New System.Drawing.Size(149, 6)
        '
        'tsmiQuitter
        '
        Me.tsmiQuitter.Image = My.Resources.Resources.Quitter16x16
        Me.tsmiQuitter.Name = "tsmiQuitter"
        Me.tsmiQuitter.Size = New System.Drawing.Size(152, 22)
        Me.tsmiQuitter.Text = "tsmiQuitter"
        '
        'tsmiCamera
        '
        Me.tsmiCamera.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiDirect, Me.tssCameraSeparateur1, Me.tsmiEnregistrer, Me.tssCameraSeparateur2, Me.tsmiSynchronisation, Me.tssCameraSeparateur3, Me.tsmiControleCamera})
        Me.tsmiCamera.Name = "tsmiCamera"
        Me.tsmiCamera.Size = New System.Drawing.Size(83, 20)
        Me.tsmiCamera.Text = "tsmiCamera"
        '
        'tsmiDirect
        '
        Me.tsmiDirect.Image = My.Resources.Resources.CameraLire16x16
        Me.tsmiDirect.Name = "tsmiDirect"
        Me.tsmiDirect.Size = New System.Drawing.Size(184, 22)
        Me.tsmiDirect.Text = "tsmiDirect"
        '
        'tssCameraSeparateur1
        '
        Me.tssCameraSeparateur1.Name = "tssCameraSeparateur1"
        Me.tssCameraSeparateur1.Size = New System.Drawing.Size(181, 6)
        '
        'tsmiEnregistrer
        '
        Me.tsmiEnregistrer.Image = My.Resources.Resources.CameraEnregistrer16x16
        Me.tsmiEnregistrer.Name = "tsmiEnregistrer"
        Me.tsmiEnregistrer.Size = New System.Drawing.Size(184, 22)
        Me.tsmiEnregistrer.Text = "tsmiEnregistrer"
        '
        'tssCameraSeparateur2
        '
        Me.tssCameraSeparateur2.Name = "tssCameraSeparateur2"
        Me.tssCameraSeparateur2.Size = New System.Drawing.Size(181, 6)
        '
        'tsmiSynchronisation
        '
        Me.tsmiSynchronisation.Image = My.Resources.Resources.Horloge16x16
        Me.tsmiSynchronisation.Name = "tsmiSynchronisation"
        Me.tsmiSynchronisation.Size = New System.Drawing.Size(184, 22)
        Me.tsmiSynchronisation.Text = "tsmiSynchronisation"
        '
        'tssCameraSeparateur3
        '
        Me.tssCameraSeparateur3.Name = "tssCameraSeparateur3"
        Me.tssCameraSeparateur3.Size = New System.Drawing.Size(181, 6)
        '
        'tsmiControleCamera
        '
        Me.tsmiControleCamera.Image = My.Resources.Resources.CameraFenetre16x16
        Me.tsmiControleCamera.Name = "tsmiControleCamera"
        Me.tsmiControleCamera.Size = New System.Drawing.Size(184, 22)
        Me.tsmiControleCamera.Text = "tsmiControleCamera"
        '
        'tsmiAffichage
        '
        Me.tsmiAffichage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiZoom, Me.tsmiZoomAvant, Me.tsmiZoomArriere, Me.tssAffichageSeparateur1, Me.tsmiEnregistrementDefilementAutomatique, Me.tsmiEnregistrementAfficherDernier, Me.tssAffichageSeparateur2, Me.tsmiAfficherTempsEcouleNavigation, Me.tsmiAfficherTempsEcouleSurImage, Me.tsmiAfficherDateHeureSurImage})
        Me.tsmiAffichage.Name = "tsmiAffichage"
        Me.tsmiAffichage.Size = New System.Drawing.Size(93, 20)
        Me.tsmiAffichage.Text = "tsmiAffichage"
        '
        'tsmiZoom
        '
        Me.tsmiZoom.BackColor = System.Drawing.SystemColors.Control
        Me.tsmiZoom.Image = My.Resources.Resources.Zoom16x16
        Me.tsmiZoom.Name = "tsmiZoom"
        Me.tsmiZoom.Size = New System.Drawing.Size(305, 22)
        Me.tsmiZoom.Text = "tsmiZoom"
        '
        'tsmiZoomAvant
        '
        Me.tsmiZoomAvant.Image = My.Resources.Resources.ZoomAvant16x16
        Me.tsmiZoomAvant.Name = "tsmiZoomAvant"
        Me.tsmiZoomAvant.ShortcutKeyDisplayString = ""
        Me.tsmiZoomAvant.Size = New System.Drawing.Size(305, 22)
        Me.tsmiZoomAvant.Text = "tsmiZoomAvant"
        '
        'tsmiZoomArriere
        '
        Me.tsmiZoomArriere.Image = My.Resources.Resources.ZoomArriere16x16
        Me.tsmiZoomArriere.Name = "tsmiZoomArriere"
        Me.tsmiZoomArriere.Size = New System.Drawing.Size(305, 22)
        Me.tsmiZoomArriere.Text = "tsmiZoomArriere"
        '
        'tssAffichageSeparateur1
        '
        Me.tssAffichageSeparateur1.Name = "tssAffichageSeparateur1"
        Me.tssAffichageSeparateur1.Size = New System.Drawing.Size(302, 6)
        '
        'tsmiEnregistrementDefilementAutomatique
        '
        Me.tsmiEnregistrementDefilementAutomatique.Image = My.Resources.Resources.EnregistrementDefilementAutomatique16x16
        Me.tsmiEnregistrementDefilementAutomatique.Name = "tsmiEnregistrementDefilementAutomatique"
        Me.tsmiEnregistrementDefilementAutomatique.Size = New System.Drawing.Size(305, 22)
        Me.tsmiEnregistrementDefilementAutomatique.Text = "tsmiEnregistrementDefilementAutomatique"
        '
        'tsmiEnregistrementAfficherDernier
        '
        Me.tsmiEnregistrementAfficherDernier.Image = My.Resources.Resources.EnregistrementAfficherDernier16x16
        Me.tsmiEnregistrementAfficherDernier.Name = "tsmiEnregistrementAfficherDernier"
        Me.tsmiEnregistrementAfficherDernier.Size = New System.Drawing.Size(305, 22)
        Me.tsmiEnregistrementAfficherDernier.Text = "tsmiEnregistrementAfficherDernier"
        '
        'tssAffichageSeparateur2
        '
        Me.tssAffichageSeparateur2.Name = "tssAffichageSeparateur2"
        Me.tssAffichageSeparateur2.Size = New System.Drawing.Size(302, 6)
        '
        'tsmiAfficherTempsEcouleNavigation
        '
        Me.tsmiAfficherTempsEcouleNavigation.Name = "tsmiAfficherTempsEcouleNavigation"
        Me.tsmiAfficherTempsEcouleNavigation.Size = New System.Drawing.Size(305, 22)
        Me.tsmiAfficherTempsEcouleNavigation.Text = "tsmiAfficherTempsEcouleNavigation"
        '
        'tsmiAfficherTempsEcouleSurImage
        '
        Me.tsmiAfficherTempsEcouleSurImage.Name = "tsmiAfficherTempsEcouleSurImage"
        Me.tsmiAfficherTempsEcouleSurImage.Size = New System.Drawing.Size(305, 22)
        Me.tsmiAfficherTempsEcouleSurImage.Text = "tsmiAfficherTempsEcouleSurImage"
        '
        'tsmiAfficherDateHeureSurImage
        '
        Me.tsmiAfficherDateHeureSurImage.Name = "tsmiAfficherDateHeureSurImage"
        Me.tsmiAfficherDateHeureSurImage.Size = New System.Drawing.Size(305, 22)
        Me.tsmiAfficherDateHeureSurImage.Text = "tsmiAfficherDateHeureSurImage"
        '
        'tsmiNavigation
        '
        Me.tsmiNavigation.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSignet, Me.tsmiSignetImage, Me.tsmiSignetSupprimer, Me.tsmiSignetExporter, Me.tssNavigationSeparateur1, Me.tsmiDebut, Me.tsmiReculerRapidement, Me.tsmiReculer, Me.tsmiReculerImage, Me.tsmiAvancerImage, Me.tsmiAvancer, Me.tsmiAvancerRapidement, Me.tsmiFin, Me.tssNavigationSeparateur2, Me.tsmiLecture, Me.tsmiStop})
        Me.tsmiNavigation.Name = "tsmiNavigation"
        Me.tsmiNavigation.Size = New System.Drawing.Size(100, 20)
        Me.tsmiNavigation.Text = "tsmiNavigation"
        '
        'tsmiSignet
        '
        Me.tsmiSignet.Image = My.Resources.Resources.Signet16x16
        Me.tsmiSignet.Name = "tsmiSignet"
        Me.tsmiSignet.Size = New System.Drawing.Size(204, 22)
        Me.tsmiSignet.Text = "tsmiSignet"
        '
        'tsmiSignetImage
        '
        Me.tsmiSignetImage.Image = My.Resources.Resources.SignetAjouter16x16
        Me.tsmiSignetImage.Name = "tsmiSignetImage"
        Me.tsmiSignetImage.Size = New System.Drawing.Size(204, 22)
        Me.tsmiSignetImage.Text = "tsmiSignetImage"
        '
        'tsmiSignetSupprimer
        '
        Me.tsmiSignetSupprimer.Image = My.Resources.Resources.SignetSupprimer16x16
        Me.tsmiSignetSupprimer.Name = "tsmiSignetSupprimer"
        Me.tsmiSignetSupprimer.Size = New System.Drawing.Size(204, 22)
        Me.tsmiSignetSupprimer.Text = "tsmiSignetSupprimer"
        '
        'tsmiSignetExporter
        '
        Me.tsmiSignetExporter.Image = My.Resources.Resources.SignetEnregistrer16x16
        Me.tsmiSignetExporter.Name = "tsmiSignetExporter"
        Me.tsmiSignetExporter.Size = New System.Drawing.Size(204, 22)
        Me.tsmiSignetExporter.Text = "tsmiSignetExporter"
        '
        'tssNavigationSeparateur1
        '
        Me.tssNavigationSeparateur1.Name = "tssNavigationSeparateur1"
        Me.tssNavigationSeparateur1.Size = New System.Drawing.Size(201, 6)
        '
        'tsmiDebut
        '
        Me.tsmiDebut.Image = My.Resources.Resources.MediaDebut16x16
        Me.tsmiDebut.Name = "tsmiDebut"
        Me.tsmiDebut.Size = New System.Drawing.Size(204, 22)
        Me.tsmiDebut.Text = "tsmiDebut"
        '
        'tsmiReculerRapidement
        '
        Me.tsmiReculerRapidement.Image = My.Resources.Resources.MediaArriereRapide16x16
        Me.tsmiReculerRapidement.Name = "tsmiReculerRapidement"
        Me.tsmiReculerRapidement.Size = New System.Drawing.Size(204, 22)
        Me.tsmiReculerRapidement.Text = "tsmiReculerRapidement"
        '
        'tsmiReculer
        '
        Me.tsmiReculer.Image = My.Resources.Resources.MediaArrierePas16x16
        Me.tsmiReculer.Name = "tsmiReculer"
        Me.tsmiReculer.Size = New System.Drawing.Size(204, 22)
        Me.tsmiReculer.Text = "tsmiReculer"
        '
        'tsmiReculerImage
        '
        Me.tsmiReculerImage.Name = "tsmiReculerImage"
        Me.tsmiReculerImage.Size = New System.Drawing.Size(204, 22)
        Me.tsmiReculerImage.Text = "tsmiReculerImage"
        '
        'tsmiAvancerImage
        '
        Me.tsmiAvancerImage.Name = "tsmiAvancerImage"
        Me.tsmiAvancerImage.Size = New System.Drawing.Size(204, 22)
        Me.tsmiAvancerImage.Text = "tsmiAvancerImage"
        '
        'tsmiAvancer
        '
        Me.tsmiAvancer.Image = My.Resources.Resources.MediaAvantPas16x16
        Me.tsmiAvancer.Name = "tsmiAvancer"
        Me.tsmiAvancer.Size = New System.Drawing.Size(204, 22)
        Me.tsmiAvancer.Text = "tsmiAvancer"
        '
        'tsmiAvancerRapidement
        '
        Me.tsmiAvancerRapidement.Image = My.Resources.Resources.MediaAvantRapide16x16
        Me.tsmiAvancerRapidement.Name = "tsmiAvancerRapidement"
        Me.tsmiAvancerRapidement.Size = New System.Drawing.Size(204, 22)
        Me.tsmiAvancerRapidement.Text = "tsmiAvancerRapidement"
        '
        'tsmiFin
        '
        Me.tsmiFin.Image = My.Resources.Resources.MediaFin16x16
        Me.tsmiFin.Name = "tsmiFin"
        Me.tsmiFin.Size = New System.Drawing.Size(204, 22)
        Me.tsmiFin.Text = "tsmiFin"
        '
        'tssNavigationSeparateur2
        '
        Me.tssNavigationSeparateur2.Name = "tssNavigationSeparateur2"
        Me.tssNavigationSeparateur2.Size = New System.Drawing.Size(201, 6)
        '
        'tsmiLecture
        '
        Me.tsmiLecture.Image = My.Resources.Resources.MediaLecture16x16
        Me.tsmiLecture.Name = "tsmiLecture"
        Me.tsmiLecture.Size = New System.Drawing.Size(204, 22)
        Me.tsmiLecture.Text = "tsmiLecture"
        '
        'tsmiStop
        '
        Me.tsmiStop.Image = My.Resources.Resources.MediaStop16x16
        Me.tsmiStop.Name = "tsmiStop"
        Me.tsmiStop.Size = New System.Drawing.Size(204, 22)
        Me.tsmiStop.Text = "tsmiStop"
        '
        'tsmiOutils
        '
        Me.tsmiOutils.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiConnexionCamera, Me.tsmiConnexionBoutonPoussoir, Me.tsmiConnexionSystemeChronometrage, Me.tsmiOutilsSeparateur1, Me.tsmiLangue, Me.tsmiOutilsSeparateur2, Me.tsmiOptions})
        Me.tsmiOutils.Name = "tsmiOutils"
        Me.tsmiOutils.Size = New System.Drawing.Size(73, 20)
        Me.tsmiOutils.Text = "tsmiOutils"
        '
        'tsmiConnexionCamera
        '
        Me.tsmiConnexionCamera.Image = My.Resources.Resources.Camera16x16
        Me.tsmiConnexionCamera.Name = "tsmiConnexionCamera"
        Me.tsmiConnexionCamera.Size = New System.Drawing.Size(283, 22)
        Me.tsmiConnexionCamera.Text = "tsmiConnexionCamera"
        '
        'tsmiConnexionBoutonPoussoir
        '
        Me.tsmiConnexionBoutonPoussoir.Image = My.Resources.Resources.Joystick16x16
        Me.tsmiConnexionBoutonPoussoir.Name = "tsmiConnexionBoutonPoussoir"
        Me.tsmiConnexionBoutonPoussoir.Size = New System.Drawing.Size(283, 22)
        Me.tsmiConnexionBoutonPoussoir.Text = "tsmiConnexionBoutonPoussoir"
        '
        'tsmiConnexionSystemeChronometrage
        '
        Me.tsmiConnexionSystemeChronometrage.Image = My.Resources.Resources.SystemeChronometrage16x16
        Me.tsmiConnexionSystemeChronometrage.Name = "tsmiConnexionSystemeChronometrage"
        Me.tsmiConnexionSystemeChronometrage.Size = New System.Drawing.Size(283, 22)
        Me.tsmiConnexionSystemeChronometrage.Text = "tsmiConnexionSystemeChronometrage"
        '
        'tsmiOutilsSeparateur1
        '
        Me.tsmiOutilsSeparateur1.Name = "tsmiOutilsSeparateur1"
        Me.tsmiOutilsSeparateur1.Size = New System.Drawing.Size(280, 6)
        '
        'tsmiLangue
        '
        Me.tsmiLangue.Name = "tsmiLangue"
        Me.tsmiLangue.Size = New System.Drawing.Size(283, 22)
        Me.tsmiLangue.Text = "tsmiLangue"
        '
        'tsmiOutilsSeparateur2
        '
        Me.tsmiOutilsSeparateur2.Name = "tsmiOutilsSeparateur2"
        Me.tsmiOutilsSeparateur2.Size = New System.Drawing.Size(280, 6)
        '
        'tsmiOptions
        '
        Me.tsmiOptions.Image = My.Resources.Resources.Options16x16
        Me.tsmiOptions.Name = "tsmiOptions"
        Me.tsmiOptions.Size = New System.Drawing.Size(283, 22)
        Me.tsmiOptions.Text = "tsmiOptions"
        '
        'tsmiInterrogation
        '
        Me.tsmiInterrogation.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAPropos})
        Me.tsmiInterrogation.Name = "tsmiInterrogation"
        Me.tsmiInterrogation.Size = New System.Drawing.Size(24, 20)
        Me.tsmiInterrogation.Text = "?"
        '
        'tsmiAPropos
        '
        Me.tsmiAPropos.Name = "tsmiAPropos"
        Me.tsmiAPropos.Size = New System.Drawing.Size(142, 22)
        Me.tsmiAPropos.Text = "tsmiAPropos"
        '
        'tsMenu
        '
        Me.tsMenu.BackColor = System.Drawing.SystemColors.Control
        Me.tsMenu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMenu.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbDirect, Me.tssSeparateur1, Me.tsbEnregistrer, Me.tsddbEnregistrer, Me.tssSeparateur2, Me.tsbSignet, Me.tsbSignetImage, Me.tsbSignetSupprimer, Me.tssSeparateur3, Me.tsddbZoom, Me.tstZoom, Me.tsbZoomAvant, Me.tsbZoomArriere, Me.tslLicence, Me.tslLicenceAccordee, Me.tssSeparateur4, Me.tsbEnregistrementDefilementAutomatique, Me.tsbEnregistrementAfficherDernier})
        Me.tsMenu.Location = New System.Drawing.Point(0, 24)
        Me.tsMenu.Name = "tsMenu"
        Me.tsMenu.Size = New System.Drawing.Size(1191, 31)
        Me.tsMenu.TabIndex = 1
        Me.tsMenu.Text = "ToolStrip1"
        '
        'tsbDirect
        '
        Me.tsbDirect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDirect.Image = My.Resources.Resources.CameraLire24x24
        Me.tsbDirect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDirect.Name = "tsbDirect"
        Me.tsbDirect.Size = New System.Drawing.Size(28, 28)
        Me.tsbDirect.Text = "tsbDirect"
        '
        'tssSeparateur1
        '
        Me.tssSeparateur1.Name = "tssSeparateur1"
        Me.tssSeparateur1.Size = New System.Drawing.Size(6, 31)
        '
        'tsbEnregistrer
        '
        Me.tsbEnregistrer.BackColor = System.Drawing.SystemColors.Control
        Me.tsbEnregistrer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEnregistrer.Enabled = False
        Me.tsbEnregistrer.Image = My.Resources.Resources.CameraEnregistrer24x24
        Me.tsbEnregistrer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEnregistrer.Name = "tsbEnregistrer"
        Me.tsbEnregistrer.Size = New System.Drawing.Size(28, 28)
        Me.tsbEnregistrer.Text = "tsbEnregistrer"
        '
        'tsddbEnregistrer
        '
        Me.tsddbEnregistrer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.None
        Me.tsddbEnregistrer.Image = CType(resources.GetObject("tsddbEnregistrer.Image"), System.Drawing.Image)
        Me.tsddbEnregistrer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddbEnregistrer.Name = "tsddbEnregistrer"
        Me.tsddbEnregistrer.Size = New System.Drawing.Size(13, 28)
        Me.tsddbEnregistrer.Text = "tsddbEnregistrer"
        '
        'tssSeparateur2
        '
        Me.tssSeparateur2.Name = "tssSeparateur2"
        Me.tssSeparateur2.Size = New System.Drawing.Size(6, 31)
        '
        'tsbSignet
        '
        Me.tsbSignet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSignet.Image = My.Resources.Resources.Signet24x24
        Me.tsbSignet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSignet.Name = "tsbSignet"
        Me.tsbSignet.Size = New System.Drawing.Size(28, 28)
        Me.tsbSignet.Text = "tsbSignet"
        '
        'tsbSignetImage
        '
        Me.tsbSignetImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSignetImage.Image = My.Resources.Resources.SignetAjouter24x24
        Me.tsbSignetImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSignetImage.Name = "tsbSignetImage"
        Me.tsbSignetImage.Size = New System.Drawing.Size(28, 28)
        Me.tsbSignetImage.Text = "tsbSignetImage"
        '
        'tsbSignetSupprimer
        '
        Me.tsbSignetSupprimer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSignetSupprimer.Image = My.Resources.Resources.SignetSupprimer24x24
        Me.tsbSignetSupprimer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSignetSupprimer.Name = "tsbSignetSupprimer"
        Me.tsbSignetSupprimer.Size = New System.Drawing.Size(28, 28)
        Me.tsbSignetSupprimer.Text = "tsbSignetSupprimer"
        '
        'tssSeparateur3
        '
        Me.tssSeparateur3.Name = "tssSeparateur3"
        Me.tssSeparateur3.Size = New System.Drawing.Size(6, 31)
        '
        'tsddbZoom
        '
        Me.tsddbZoom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsddbZoom.Image = My.Resources.Resources.Zoom24x24
        Me.tsddbZoom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddbZoom.Name = "tsddbZoom"
        Me.tsddbZoom.Size = New System.Drawing.Size(37, 28)
        Me.tsddbZoom.Text = "ToolStripDropDownButton1"
        '
        'tstZoom
        '
        Me.tstZoom.AutoSize = False
        Me.tstZoom.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tstZoom.Name = "tstZoom"
        Me.tstZoom.Size = New System.Drawing.Size(55, 29)
        Me.tstZoom.Text = "100 %"
        Me.tstZoom.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tsbZoomAvant
        '
        Me.tsbZoomAvant.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZoomAvant.Image = My.Resources.Resources.ZoomAvant24x24
        Me.tsbZoomAvant.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoomAvant.Name = "tsbZoomAvant"
        Me.tsbZoomAvant.Size = New System.Drawing.Size(28, 28)
        Me.tsbZoomAvant.Text = "tsbZoomAvant"
        '
        'tsbZoomArriere
        '
        Me.tsbZoomArriere.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZoomArriere.Image = My.Resources.Resources.ZoomArriere24x24
        Me.tsbZoomArriere.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoomArriere.Name = "tsbZoomArriere"
        Me.tsbZoomArriere.Size = New System.Drawing.Size(28, 28)
        Me.tsbZoomArriere.Text = "tsbZoomArriere"
        '
        'tslLicence
        '
        Me.tslLicence.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tslLicence.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslLicence.Name = "tslLicence"
        Me.tslLicence.Size = New System.Drawing.Size(62, 28)
        Me.tslLicence.Text = "tslLicence"
        '
        'tslLicenceAccordee
        '
        Me.tslLicenceAccordee.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tslLicenceAccordee.Name = "tslLicenceAccordee"
        Me.tslLicenceAccordee.Size = New System.Drawing.Size(109, 28)
        Me.tslLicenceAccordee.Text = "tslLicenceAccordee"
        '
        'tssSeparateur4
        '
        Me.tssSeparateur4.Name = "tssSeparateur4"
        Me.tssSeparateur4.Size = New System.Drawing.Size(6, 31)
        '
        'tsbEnregistrementDefilementAutomatique
        '
        Me.tsbEnregistrementDefilementAutomatique.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEnregistrementDefilementAutomatique.Image = My.Resources.Resources.EnregistrementDefilementAutomatique24x24
        Me.tsbEnregistrementDefilementAutomatique.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEnregistrementDefilementAutomatique.Name = "tsbEnregistrementDefilementAutomatique"
        Me.tsbEnregistrementDefilementAutomatique.Size = New System.Drawing.Size(28, 28)
        Me.tsbEnregistrementDefilementAutomatique.Text = "tsbEnregistrementDefilementAutomatique"
        '
        'tsbEnregistrementAfficherDernier
        '
        Me.tsbEnregistrementAfficherDernier.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEnregistrementAfficherDernier.Image = My.Resources.Resources.EnregistrementAfficherDernier24x24
        Me.tsbEnregistrementAfficherDernier.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEnregistrementAfficherDernier.Name = "tsbEnregistrementAfficherDernier"
        Me.tsbEnregistrementAfficherDernier.Size = New System.Drawing.Size(28, 28)
        Me.tsbEnregistrementAfficherDernier.Text = "tsbEnregistrementAfficherDernier"
        '
        'ssConnexion
        '
        Me.ssConnexion.BackColor = System.Drawing.SystemColors.Control
        Me.ssConnexion.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslCamera, Me.tsslCameraValeur, Me.tsslBoutonPoussoir, Me.tsslBoutonPoussoirValeur, Me.tsslChronometre, Me.tsslChronometreValeur})
        Me.ssConnexion.Location = New System.Drawing.Point(0, 652)
        Me.ssConnexion.Name = "ssConnexion"
        Me.ssConnexion.Size = New System.Drawing.Size(1191, 22)
        Me.ssConnexion.SizingGrip = False
        Me.ssConnexion.TabIndex = 2
        Me.ssConnexion.Text = "StatusStrip1"
        '
        'tsslCamera
        '
        Me.tsslCamera.Image = My.Resources.Resources.Invalide16x16
        Me.tsslCamera.Name = "tsslCamera"
        Me.tsslCamera.Size = New System.Drawing.Size(81, 17)
        Me.tsslCamera.Text = "tsslCamera"
        '
        'tsslCameraValeur
        '
        Me.tsslCameraValeur.Name = "tsslCameraValeur"
        Me.tsslCameraValeur.Size = New System.Drawing.Size(13, 17)
        Me.tsslCameraValeur.Text = "0"
        '
        'tsslBoutonPoussoir
        '
        Me.tsslBoutonPoussoir.Image = My.Resources.Resources.Invalide16x16
        Me.tsslBoutonPoussoir.Margin = New System.Windows.Forms.Padding(20, 3, 0, 2)
        Me.tsslBoutonPoussoir.Name = "tsslBoutonPoussoir"
        Me.tsslBoutonPoussoir.Size = New System.Drawing.Size(124, 17)
        Me.tsslBoutonPoussoir.Text = "tsslBoutonPoussoir"
        '
        'tsslBoutonPoussoirValeur
        '
        Me.tsslBoutonPoussoirValeur.Name = "tsslBoutonPoussoirValeur"
        Me.tsslBoutonPoussoirValeur.Size = New System.Drawing.Size(13, 17)
        Me.tsslBoutonPoussoirValeur.Text = "0"
        '
        'tsslChronometre
        '
        Me.tsslChronometre.Image = My.Resources.Resources.Invalide16x16
        Me.tsslChronometre.Margin = New System.Windows.Forms.Padding(20, 3, 0, 2)
        Me.tsslChronometre.Name = "tsslChronometre"
        Me.tsslChronometre.Size = New System.Drawing.Size(111, 17)
        Me.tsslChronometre.Text = "tsslChronometre"
        '
        'tsslChronometreValeur
        '
        Me.tsslChronometreValeur.Name = "tsslChronometreValeur"
        Me.tsslChronometreValeur.Size = New System.Drawing.Size(13, 17)
        Me.tsslChronometreValeur.Text = "0"
        '
        'cmsAffichageZoom
        '
        Me.cmsAffichageZoom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiTailleReelle, Me.tsmiImageEntiere, Me.tsmiPleineLargeur, Me.tsmiPleineHauteur})
        Me.cmsAffichageZoom.Name = "cmsPage"
        Me.cmsAffichageZoom.Size = New System.Drawing.Size(173, 92)
        '
        'tsmiTailleReelle
        '
        Me.tsmiTailleReelle.Image = My.Resources.Resources.ZoomTailleReelle16x16
        Me.tsmiTailleReelle.Name = "tsmiTailleReelle"
        Me.tsmiTailleReelle.Size = New System.Drawing.Size(172, 22)
        Me.tsmiTailleReelle.Text = "tsmiTailleReelle"
        '
        'tsmiImageEntiere
        '
        Me.tsmiImageEntiere.Image = My.Resources.Resources.Zoom16x16
        Me.tsmiImageEntiere.Name = "tsmiImageEntiere"
        Me.tsmiImageEntiere.Size = New System.Drawing.Size(172, 22)
        Me.tsmiImageEntiere.Text = "tsmiImageEntiere"
        '
        'tsmiPleineLargeur
        '
        Me.tsmiPleineLargeur.Image = My.Resources.Resources.ZoomPleineLargeur16x16
        Me.tsmiPleineLargeur.Name = "tsmiPleineLargeur"
        Me.tsmiPleineLargeur.Size = New System.Drawing.Size(172, 22)
        Me.tsmiPleineLargeur.Text = "tsmiPleineLargeur"
        '
        'tsmiPleineHauteur
        '
        Me.tsmiPleineHauteur.Image = My.Resources.Resources.ZoomPleineHauteur16x16
        Me.tsmiPleineHauteur.Name = "tsmiPleineHauteur"
        Me.tsmiPleineHauteur.Size = New System.Drawing.Size(172, 22)
        Me.tsmiPleineHauteur.Text = "tsmiPleineHauteur"
        '
        'Timer1s
        '
        Me.Timer1s.Interval = 1000
        '
        'pImage
        '
        Me.pImage.BackColor = System.Drawing.SystemColors.ControlLight
        Me.pImage.Controls.Add(Me.lblImageFin)
        Me.pImage.Controls.Add(Me.lblImageDebut)
        Me.pImage.Controls.Add(Me.flpMenuImage)
        Me.pImage.Controls.Add(Me.tbIndexImage)
        Me.pImage.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pImage.Location = New System.Drawing.Point(0, 504)
        Me.pImage.Name = "pImage"
        Me.pImage.Size = New System.Drawing.Size(812, 93)
        Me.pImage.TabIndex = 1
        '
        'lblImageFin
        '
        Me.lblImageFin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblImageFin.Location = New System.Drawing.Point(656, 77)
        Me.lblImageFin.Name = "lblImageFin"
        Me.lblImageFin.Size = New System.Drawing.Size(150, 14)
        Me.lblImageFin.TabIndex = 4
        Me.lblImageFin.Text = "lblImageFin"
        Me.lblImageFin.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblImageDebut
        '
        Me.lblImageDebut.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblImageDebut.Location = New System.Drawing.Point(3, 77)
        Me.lblImageDebut.Name = "lblImageDebut"
        Me.lblImageDebut.Size = New System.Drawing.Size(150, 14)
        Me.lblImageDebut.TabIndex = 3
        Me.lblImageDebut.Text = "lblImageDebut"
        '
        'flpMenuImage
        '
        Me.flpMenuImage.AutoSize = True
        Me.flpMenuImage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpMenuImage.BackColor = System.Drawing.Color.Transparent
        Me.flpMenuImage.Controls.Add(Me.btDebut)
        Me.flpMenuImage.Controls.Add(Me.btReculerRapidement)
        Me.flpMenuImage.Controls.Add(Me.btReculer)
        Me.flpMenuImage.Controls.Add(Me.dtDateHeureJour)
        Me.flpMenuImage.Controls.Add(Me.tsTempsEcoule)
        Me.flpMenuImage.Controls.Add(Me.btAvancer)
        Me.flpMenuImage.Controls.Add(Me.btAvancerRapidement)
        Me.flpMenuImage.Controls.Add(Me.btFin)
        Me.flpMenuImage.Location = New System.Drawing.Point(12, 6)
        Me.flpMenuImage.Name = "flpMenuImage"
        Me.flpMenuImage.Size = New System.Drawing.Size(778, 40)
        Me.flpMenuImage.TabIndex = 0
        '
        'btDebut
        '
        Me.btDebut.Image = My.Resources.Resources.MediaDebut24x24
        Me.btDebut.Location = New System.Drawing.Point(3, 3)
        Me.btDebut.Name = "btDebut"
        Me.btDebut.Size = New System.Drawing.Size(44, 34)
        Me.btDebut.TabIndex = 0
        Me.btDebut.UseVisualStyleBackColor = True
        '
        'btReculerRapidement
        '
        Me.btReculerRapidement.Image = My.Resources.Resources.MediaArriereRapide24x24
        Me.btReculerRapidement.Location = New System.Drawing.Point(53, 3)
        Me.btReculerRapidement.Name = "btReculerRapidement"
        Me.btReculerRapidement.Size = New System.Drawing.Size(44, 34)
        Me.btReculerRapidement.TabIndex = 1
        Me.btReculerRapidement.UseVisualStyleBackColor = True
        '
        'btReculer
        '
        Me.btReculer.Image = My.Resources.Resources.MediaArrierePas24x24
        Me.btReculer.Location = New System.Drawing.Point(103, 3)
        Me.btReculer.Name = "btReculer"
        Me.btReculer.Size = New System.Drawing.Size(44, 34)
        Me.btReculer.TabIndex = 2
        Me.btReculer.UseVisualStyleBackColor = True
        '
        'dtDateHeureJour
        '
        Me.dtDateHeureJour.BackColor = System.Drawing.SystemColors.Control
        Me.dtDateHeureJour.DoubleBuffered = False
        Me.dtDateHeureJour.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtDateHeureJour.Format = "dd / MM / yyyy    HH : mm : ss . fff"
        Me.dtDateHeureJour.InterceptArrowKeys = False
        Me.dtDateHeureJour.Location = New System.Drawing.Point(153, 6)
        Me.dtDateHeureJour.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.dtDateHeureJour.Name = "dtDateHeureJour"
        Me.dtDateHeureJour.Size = New System.Drawing.Size(289, 29)
        Me.dtDateHeureJour.TabIndex = 3
        Me.dtDateHeureJour.Text = "01 / 01 / 0001    00 : 00 : 00 . 000"
        Me.dtDateHeureJour.Value = New Date(0)
        '
        'tsTempsEcoule
        '
        Me.tsTempsEcoule.AutoriserValeurNegatif = True
        Me.tsTempsEcoule.BackColor = System.Drawing.SystemColors.Control
        Me.tsTempsEcoule.DoubleBuffered = False
        Me.tsTempsEcoule.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsTempsEcoule.Format = " hhh : mm : ss . fff"
        Me.tsTempsEcoule.InterceptArrowKeys = False
        Me.tsTempsEcoule.Location = New System.Drawing.Point(448, 6)
        Me.tsTempsEcoule.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.tsTempsEcoule.Name = "tsTempsEcoule"
        Me.tsTempsEcoule.Size = New System.Drawing.Size(177, 29)
        Me.tsTempsEcoule.TabIndex = 4
        Me.tsTempsEcoule.Text = "  000 : 00 : 00 . 000"
        '
        'btAvancer
        '
        Me.btAvancer.Image = My.Resources.Resources.MediaAvantPas24x24
        Me.btAvancer.Location = New System.Drawing.Point(631, 3)
        Me.btAvancer.Name = "btAvancer"
        Me.btAvancer.Size = New System.Drawing.Size(44, 34)
        Me.btAvancer.TabIndex = 5
        Me.btAvancer.UseVisualStyleBackColor = True
        '
        'btAvancerRapidement
        '
        Me.btAvancerRapidement.Image = My.Resources.Resources.MediaAvantRapide24x24
        Me.btAvancerRapidement.Location = New System.Drawing.Point(681, 3)
        Me.btAvancerRapidement.Name = "btAvancerRapidement"
        Me.btAvancerRapidement.Size = New System.Drawing.Size(44, 34)
        Me.btAvancerRapidement.TabIndex = 6
        Me.btAvancerRapidement.UseVisualStyleBackColor = True
        '
        'btFin
        '
        Me.btFin.Image = My.Resources.Resources.MediaFin24x24
        Me.btFin.Location = New System.Drawing.Point(731, 3)
        Me.btFin.Name = "btFin"
        Me.btFin.Size = New System.Drawing.Size(44, 34)
        Me.btFin.TabIndex = 7
        Me.btFin.UseVisualStyleBackColor = True
        '
        'tbIndexImage
        '
        Me.tbIndexImage.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tbIndexImage.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tbIndexImage.LargeChange = 10
        Me.tbIndexImage.Location = New System.Drawing.Point(0, 48)
        Me.tbIndexImage.Name = "tbIndexImage"
        Me.tbIndexImage.Size = New System.Drawing.Size(812, 45)
        Me.tbIndexImage.TabIndex = 1
        Me.tbIndexImage.TickFrequency = 0
        '
        'scImage
        '
        Me.scImage.BackColor = System.Drawing.SystemColors.ControlLight
        Me.scImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scImage.Location = New System.Drawing.Point(0, 55)
        Me.scImage.Name = "scImage"
        '
        'scImage.Panel1
        '
        Me.scImage.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.scImage.Panel1.Controls.Add(Me.pbImage)
        Me.scImage.Panel1.Controls.Add(Me.pImage)
        '
        'scImage.Panel2
        '
        Me.scImage.Panel2.Controls.Add(Me.dgvEnregistrementsFiltres)
        Me.scImage.Panel2.Controls.Add(Me.flpFiltrerEnregistrement)
        Me.scImage.Size = New System.Drawing.Size(1191, 597)
        Me.scImage.SplitterDistance = 812
        Me.scImage.TabIndex = 1
        '
        'pbImage
        '
        Me.pbImage.AutoriserActionsSouris = True
        Me.pbImage.AutoScroll = True
        Me.pbImage.BackColor = System.Drawing.SystemColors.Desktop
        Me.pbImage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.pbImage.ContextMenuStrip = Me.cmsAffichageZoom
        Me.pbImage.Direct = False
        Me.pbImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbImage.Image = Nothing
        Me.pbImage.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.High
        Me.pbImage.Location = New System.Drawing.Point(0, 0)
        Me.pbImage.Name = "pbImage"
        Me.pbImage.Size = New System.Drawing.Size(812, 504)
        Me.pbImage.TabIndex = 1
        Me.pbImage.Text = "PictureBox1"
        Me.pbImage.Zoom = 75
        '
        'dgvEnregistrementsFiltres
        '
        Me.dgvEnregistrementsFiltres.AllowUserToAddRows = False
        Me.dgvEnregistrementsFiltres.AllowUserToResizeRows = False
        Me.dgvEnregistrementsFiltres.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvEnregistrementsFiltres.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvEnregistrementsFiltres.ColonnesVerticales = True
        Me.dgvEnregistrementsFiltres.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEnregistrementsFiltres.ContextMenuStrip = Me.cmsSignets
        Me.dgvEnregistrementsFiltres.CouleurLignesImpaires = System.Drawing.Color.White
        Me.dgvEnregistrementsFiltres.CouleurLignesPaires = System.Drawing.Color.White
        Me.dgvEnregistrementsFiltres.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvEnregistrementsFiltres.DoubleBuffered = True
        Me.dgvEnregistrementsFiltres.EmpecherSelectionCellule = False
        Me.dgvEnregistrementsFiltres.EmpecherSelectionLignesSansTag = False
        Me.dgvEnregistrementsFiltres.ForcerRafraichissement = False
        Me.dgvEnregistrementsFiltres.Location = New System.Drawing.Point(0, 0)
        Me.dgvEnregistrementsFiltres.Name = "dgvEnregistrementsFiltres"
        Me.dgvEnregistrementsFiltres.ReadOnly = True
        Me.dgvEnregistrementsFiltres.RowHeadersVisible = False
        Me.dgvEnregistrementsFiltres.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvEnregistrementsFiltres.Size = New System.Drawing.Size(375, 569)
        Me.dgvEnregistrementsFiltres.TabIndex = 1
        Me.dgvEnregistrementsFiltres.VirtualMode = True
        '
        'cmsSignets
        '
        Me.cmsSignets.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSignetSupprimer2, Me.tsmiSignetExporter2})
        Me.cmsSignets.Name = "cmsSignets"
        Me.cmsSignets.Size = New System.Drawing.Size(186, 48)
        '
        'tsmiSignetSupprimer2
        '
        Me.tsmiSignetSupprimer2.Image = My.Resources.Resources.SignetSupprimer16x16
        Me.tsmiSignetSupprimer2.Name = "tsmiSignetSupprimer2"
        Me.tsmiSignetSupprimer2.Size = New System.Drawing.Size(185, 22)
        Me.tsmiSignetSupprimer2.Text = "tsmiSignetSupprimer"
        '
        'tsmiSignetExporter2
        '
        Me.tsmiSignetExporter2.Image = My.Resources.Resources.SignetEnregistrer16x16
        Me.tsmiSignetExporter2.Name = "tsmiSignetExporter2"
        Me.tsmiSignetExporter2.Size = New System.Drawing.Size(185, 22)
        Me.tsmiSignetExporter2.Text = "tsmiSignetExporter"
        '
        'flpFiltrerEnregistrement
        '
        Me.flpFiltrerEnregistrement.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpFiltrerEnregistrement.BackColor = System.Drawing.SystemColors.ControlLight
        Me.flpFiltrerEnregistrement.Controls.Add(Me.chkSignet)
        Me.flpFiltrerEnregistrement.Controls.Add(Me.chkPhotocellule)
        Me.flpFiltrerEnregistrement.Controls.Add(Me.chkTranspondeur)
        Me.flpFiltrerEnregistrement.Controls.Add(Me.chkDetectionMouvement)
        Me.flpFiltrerEnregistrement.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.flpFiltrerEnregistrement.Location = New System.Drawing.Point(0, 569)
        Me.flpFiltrerEnregistrement.Name = "flpFiltrerEnregistrement"
        Me.flpFiltrerEnregistrement.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.flpFiltrerEnregistrement.Size = New System.Drawing.Size(375, 28)
        Me.flpFiltrerEnregistrement.TabIndex = 1
        '
        'chkSignet
        '
        Me.chkSignet.Image = My.Resources.Resources.Signet16x16
        Me.chkSignet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSignet.Location = New System.Drawing.Point(6, 3)
        Me.chkSignet.Name = "chkSignet"
        Me.chkSignet.Size = New System.Drawing.Size(40, 24)
        Me.chkSignet.TabIndex = 0
        Me.chkSignet.UseVisualStyleBackColor = True
        '
        'chkPhotocellule
        '
        Me.chkPhotocellule.Image = My.Resources.Resources.Photocellule16x16
        Me.chkPhotocellule.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPhotocellule.Location = New System.Drawing.Point(52, 3)
        Me.chkPhotocellule.Name = "chkPhotocellule"
        Me.chkPhotocellule.Size = New System.Drawing.Size(40, 24)
        Me.chkPhotocellule.TabIndex = 1
        Me.chkPhotocellule.UseVisualStyleBackColor = True
        '
        'chkTranspondeur
        '
        Me.chkTranspondeur.Image = My.Resources.Resources.Transpondeur16x16
        Me.chkTranspondeur.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTranspondeur.Location = New System.Drawing.Point(98, 3)
        Me.chkTranspondeur.Name = "chkTranspondeur"
        Me.chkTranspondeur.Size = New System.Drawing.Size(40, 24)
        Me.chkTranspondeur.TabIndex = 2
        Me.chkTranspondeur.UseVisualStyleBackColor = True
        '
        'chkDetectionMouvement
        '
        Me.chkDetectionMouvement.Image = My.Resources.Resources.DetectionMouvement16x16
        Me.chkDetectionMouvement.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDetectionMouvement.Location = New System.Drawing.Point(144, 3)
        Me.chkDetectionMouvement.Name = "chkDetectionMouvement"
        Me.chkDetectionMouvement.Size = New System.Drawing.Size(40, 24)
        Me.chkDetectionMouvement.TabIndex = 3
        Me.chkDetectionMouvement.UseVisualStyleBackColor = True
        '
        'cmsCameraEnregistrer
        '
        Me.cmsCameraEnregistrer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiEnContinu, Me.tsmiDetectionSystemeChronometrage, Me.tsmiDetectionMouvement})
        Me.cmsCameraEnregistrer.Name = "cmsCameraEnregistrer"
        Me.cmsCameraEnregistrer.Size = New System.Drawing.Size(277, 70)
        '
        'tsmiEnContinu
        '
        Me.tsmiEnContinu.Image = My.Resources.Resources.EnContinu16x16
        Me.tsmiEnContinu.Name = "tsmiEnContinu"
        Me.tsmiEnContinu.Size = New System.Drawing.Size(276, 22)
        Me.tsmiEnContinu.Text = "tsmiEnContinu"
        '
        'tsmiDetectionSystemeChronometrage
        '
        Me.tsmiDetectionSystemeChronometrage.Image = My.Resources.Resources.SystemeChronometrage16x16
        Me.tsmiDetectionSystemeChronometrage.Name = "tsmiDetectionSystemeChronometrage"
        Me.tsmiDetectionSystemeChronometrage.Size = New System.Drawing.Size(276, 22)
        Me.tsmiDetectionSystemeChronometrage.Text = "tsmiDetectionSystemeChronometrage"
        '
        'tsmiDetectionMouvement
        '
        Me.tsmiDetectionMouvement.Image = My.Resources.Resources.DetectionMouvement16x16
        Me.tsmiDetectionMouvement.Name = "tsmiDetectionMouvement"
        Me.tsmiDetectionMouvement.Size = New System.Drawing.Size(276, 22)
        Me.tsmiDetectionMouvement.Text = "tsmiDetectionMouvement"
        '
        'ssCamera
        '
        Me.ssCamera.BackColor = System.Drawing.SystemColors.Control
        Me.ssCamera.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslImagesParSeconde, Me.tsslImagesParSecondeValeur, Me.tsslCompression, Me.tsslCompressionValeur, Me.tsslResolution, Me.tsslResolutionValeur, Me.tsslBandePassante, Me.tsslBandePassanteValeur, Me.tsslTailleFichier, Me.tsslTailleFichierValeur, Me.tsslImages, Me.tsslImagesValeur})
        Me.ssCamera.Location = New System.Drawing.Point(0, 674)
        Me.ssCamera.Name = "ssCamera"
        Me.ssCamera.Size = New System.Drawing.Size(1191, 22)
        Me.ssCamera.SizingGrip = False
        Me.ssCamera.TabIndex = 3
        Me.ssCamera.Text = "StatusStrip1"
        '
        'tsslImagesParSeconde
        '
        Me.tsslImagesParSeconde.Name = "tsslImagesParSeconde"
        Me.tsslImagesParSeconde.Size = New System.Drawing.Size(124, 17)
        Me.tsslImagesParSeconde.Text = "tsslImagesParSeconde"
        '
        'tsslImagesParSecondeValeur
        '
        Me.tsslImagesParSecondeValeur.Name = "tsslImagesParSecondeValeur"
        Me.tsslImagesParSecondeValeur.Size = New System.Drawing.Size(13, 17)
        Me.tsslImagesParSecondeValeur.Text = "0"
        '
        'tsslCompression
        '
        Me.tsslCompression.Margin = New System.Windows.Forms.Padding(20, 3, 0, 2)
        Me.tsslCompression.Name = "tsslCompression"
        Me.tsslCompression.Size = New System.Drawing.Size(94, 17)
        Me.tsslCompression.Text = "tsslCompression"
        '
        'tsslCompressionValeur
        '
        Me.tsslCompressionValeur.Name = "tsslCompressionValeur"
        Me.tsslCompressionValeur.Size = New System.Drawing.Size(13, 17)
        Me.tsslCompressionValeur.Text = "0"
        '
        'tsslResolution
        '
        Me.tsslResolution.Margin = New System.Windows.Forms.Padding(20, 3, 0, 2)
        Me.tsslResolution.Name = "tsslResolution"
        Me.tsslResolution.Size = New System.Drawing.Size(80, 17)
        Me.tsslResolution.Text = "tsslResolution"
        '
        'tsslResolutionValeur
        '
        Me.tsslResolutionValeur.Name = "tsslResolutionValeur"
        Me.tsslResolutionValeur.Size = New System.Drawing.Size(13, 17)
        Me.tsslResolutionValeur.Text = "0"
        '
        'tsslBandePassante
        '
        Me.tsslBandePassante.Margin = New System.Windows.Forms.Padding(20, 3, 0, 2)
        Me.tsslBandePassante.Name = "tsslBandePassante"
        Me.tsslBandePassante.Size = New System.Drawing.Size(103, 17)
        Me.tsslBandePassante.Text = "tsslBandePassante"
        '
        'tsslBandePassanteValeur
        '
        Me.tsslBandePassanteValeur.Name = "tsslBandePassanteValeur"
        Me.tsslBandePassanteValeur.Size = New System.Drawing.Size(13, 17)
        Me.tsslBandePassanteValeur.Text = "0"
        '
        'tsslTailleFichier
        '
        Me.tsslTailleFichier.Margin = New System.Windows.Forms.Padding(20, 3, 0, 2)
        Me.tsslTailleFichier.Name = "tsslTailleFichier"
        Me.tsslTailleFichier.Size = New System.Drawing.Size(85, 17)
        Me.tsslTailleFichier.Text = "tsslTailleFichier"
        '
        'tsslTailleFichierValeur
        '
        Me.tsslTailleFichierValeur.Name = "tsslTailleFichierValeur"
        Me.tsslTailleFichierValeur.Size = New System.Drawing.Size(13, 17)
        Me.tsslTailleFichierValeur.Text = "0"
        '
        'tsslImages
        '
        Me.tsslImages.Margin = New System.Windows.Forms.Padding(20, 3, 0, 2)
        Me.tsslImages.Name = "tsslImages"
        Me.tsslImages.Size = New System.Drawing.Size(62, 17)
        Me.tsslImages.Text = "tsslImages"
        '
        'tsslImagesValeur
        '
        Me.tsslImagesValeur.Name = "tsslImagesValeur"
        Me.tsslImagesValeur.Size = New System.Drawing.Size(13, 17)
        Me.tsslImagesValeur.Text = "0"
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1191, 696)
        Me.Controls.Add(Me.scImage)
        Me.Controls.Add(Me.tsMenu)
        Me.Controls.Add(Me.msMenu)
        Me.Controls.Add(Me.ssConnexion)
        Me.Controls.Add(Me.ssCamera)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormMain"
        Me.Text = "Form1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.msMenu.ResumeLayout(False)
        Me.msMenu.PerformLayout()
        Me.tsMenu.ResumeLayout(False)
        Me.tsMenu.PerformLayout()
        Me.ssConnexion.ResumeLayout(False)
        Me.ssConnexion.PerformLayout()
        Me.cmsAffichageZoom.ResumeLayout(False)
        Me.pImage.ResumeLayout(False)
        Me.pImage.PerformLayout()
        Me.flpMenuImage.ResumeLayout(False)
        CType(Me.tbIndexImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scImage.Panel1.ResumeLayout(False)
        Me.scImage.Panel2.ResumeLayout(False)
        CType(Me.scImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scImage.ResumeLayout(False)
        CType(Me.dgvEnregistrementsFiltres, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsSignets.ResumeLayout(False)
        Me.flpFiltrerEnregistrement.ResumeLayout(False)
        Me.cmsCameraEnregistrer.ResumeLayout(False)
        Me.ssCamera.ResumeLayout(False)
        Me.ssCamera.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
