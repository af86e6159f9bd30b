Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class lang

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("CameraRecorder.lang", GetType(lang).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property Activer() As String
            Get
                Return ResourceManager.GetString("Activer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ActiverEnregistrementViaBoutonPoussoir() As String
            Get
                Return ResourceManager.GetString("ActiverEnregistrementViaBoutonPoussoir", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AdresseIp() As String
            Get
                Return ResourceManager.GetString("AdresseIp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Affichage() As String
            Get
                Return ResourceManager.GetString("Affichage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AfficherDateHeureSurImage() As String
            Get
                Return ResourceManager.GetString("AfficherDateHeureSurImage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AfficherDernierEnregistrement() As String
            Get
                Return ResourceManager.GetString("AfficherDernierEnregistrement", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AfficherTempsEcouleNavigation() As String
            Get
                Return ResourceManager.GetString("AfficherTempsEcouleNavigation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AfficherTempsEcouleSurImage() As String
            Get
                Return ResourceManager.GetString("AfficherTempsEcouleSurImage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AjusterDateHeure() As String
            Get
                Return ResourceManager.GetString("AjusterDateHeure", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Annuler() As String
            Get
                Return ResourceManager.GetString("Annuler", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ApresDetection() As String
            Get
                Return ResourceManager.GetString("ApresDetection", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property APropos() As String
            Get
                Return ResourceManager.GetString("APropos", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Arreter() As String
            Get
                Return ResourceManager.GetString("Arreter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Avancer() As String
            Get
                Return ResourceManager.GetString("Avancer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AvantDetection() As String
            Get
                Return ResourceManager.GetString("AvantDetection", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BandePassante() As String
            Get
                Return ResourceManager.GetString("BandePassante", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BoutonPoussoir() As String
            Get
                Return ResourceManager.GetString("BoutonPoussoir", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Camera() As String
            Get
                Return ResourceManager.GetString("Camera", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Canal() As String
            Get
                Return ResourceManager.GetString("Canal", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Canaux() As String
            Get
                Return ResourceManager.GetString("Canaux", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanauxActifs() As String
            Get
                Return ResourceManager.GetString("CanauxActifs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Compression() As String
            Get
                Return ResourceManager.GetString("Compression", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Connecte() As String
            Get
                Return ResourceManager.GetString("Connecte", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ConnexionBoutonPoussoir() As String
            Get
                Return ResourceManager.GetString("ConnexionBoutonPoussoir", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ConnexionCamera() As String
            Get
                Return ResourceManager.GetString("ConnexionCamera", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ConnexionEnCours() As String
            Get
                Return ResourceManager.GetString("ConnexionEnCours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ConnexionSystemeChronometrage() As String
            Get
                Return ResourceManager.GetString("ConnexionSystemeChronometrage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ControleCamera() As String
            Get
                Return ResourceManager.GetString("ControleCamera", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DateHeure() As String
            Get
                Return ResourceManager.GetString("DateHeure", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Debut() As String
            Get
                Return ResourceManager.GetString("Debut", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deconnecte() As String
            Get
                Return ResourceManager.GetString("Deconnecte", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefilementAutomatique() As String
            Get
                Return ResourceManager.GetString("DefilementAutomatique", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DetectionMouvements() As String
            Get
                Return ResourceManager.GetString("DetectionMouvements", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DetectionSystemeChronometrage() As String
            Get
                Return ResourceManager.GetString("DetectionSystemeChronometrage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Difference() As String
            Get
                Return ResourceManager.GetString("Difference", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DifferencePixel() As String
            Get
                Return ResourceManager.GetString("DifferencePixel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Digital() As String
            Get
                Return ResourceManager.GetString("Digital", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Direct() As String
            Get
                Return ResourceManager.GetString("Direct", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EffectuerAutoFocus() As String
            Get
                Return ResourceManager.GetString("EffectuerAutoFocus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EnContinu() As String
            Get
                Return ResourceManager.GetString("EnContinu", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EnregistrementImages() As String
            Get
                Return ResourceManager.GetString("EnregistrementImages", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EnregistrementSiPhotocellule() As String
            Get
                Return ResourceManager.GetString("EnregistrementSiPhotocellule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EnregistrementSiPhotocelluleManque() As String
            Get
                Return ResourceManager.GetString("EnregistrementSiPhotocelluleManque", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EnregistrementSiPhotocelluleRecueTranspondeurManque() As String
            Get
                Return ResourceManager.GetString("EnregistrementSiPhotocelluleRecueTranspondeurManque", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EnregistrementSiTranspondeur() As String
            Get
                Return ResourceManager.GetString("EnregistrementSiTranspondeur", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EnregistrementSiTranspondeurManque() As String
            Get
                Return ResourceManager.GetString("EnregistrementSiTranspondeurManque", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Enregistrer() As String
            Get
                Return ResourceManager.GetString("Enregistrer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Erreur() As String
            Get
                Return ResourceManager.GetString("Erreur", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Fichier() As String
            Get
                Return ResourceManager.GetString("Fichier", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FichierCamera() As String
            Get
                Return ResourceManager.GetString("FichierCamera", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Fin() As String
            Get
                Return ResourceManager.GetString("Fin", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Image() As String
            Get
                Return ResourceManager.GetString("Image", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ImageEntiere() As String
            Get
                Return ResourceManager.GetString("ImageEntiere", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Images() As String
            Get
                Return ResourceManager.GetString("Images", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Incrementation() As String
            Get
                Return ResourceManager.GetString("Incrementation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InfoEnregistrementImages() As String
            Get
                Return ResourceManager.GetString("InfoEnregistrementImages", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Information() As String
            Get
                Return ResourceManager.GetString("Information", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InformationsDongle() As String
            Get
                Return ResourceManager.GetString("InformationsDongle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Langue() As String
            Get
                Return ResourceManager.GetString("Langue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Lecture() As String
            Get
                Return ResourceManager.GetString("Lecture", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LicenceAccordee() As String
            Get
                Return ResourceManager.GetString("LicenceAccordee", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Luminosite() As String
            Get
                Return ResourceManager.GetString("Luminosite", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Max() As String
            Get
                Return ResourceManager.GetString("Max", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageArreterEnregistrement() As String
            Get
                Return ResourceManager.GetString("MessageArreterEnregistrement", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageArreterEnregistrementSiPassage() As String
            Get
                Return ResourceManager.GetString("MessageArreterEnregistrementSiPassage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageAucunDongle() As String
            Get
                Return ResourceManager.GetString("MessageAucunDongle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageBoutonPoussoirDetecte() As String
            Get
                Return ResourceManager.GetString("MessageBoutonPoussoirDetecte", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageBoutonPoussoirPasDetecte() As String
            Get
                Return ResourceManager.GetString("MessageBoutonPoussoirPasDetecte", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageCameraNonValide() As String
            Get
                Return ResourceManager.GetString("MessageCameraNonValide", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageCameraNonValide2() As String
            Get
                Return ResourceManager.GetString("MessageCameraNonValide2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageChronometreDetecte() As String
            Get
                Return ResourceManager.GetString("MessageChronometreDetecte", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageChronometrePasDetecte() As String
            Get
                Return ResourceManager.GetString("MessageChronometrePasDetecte", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageErreurBoutonPoussoir() As String
            Get
                Return ResourceManager.GetString("MessageErreurBoutonPoussoir", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageErreurChronometre() As String
            Get
                Return ResourceManager.GetString("MessageErreurChronometre", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageErreurConnexionCamera() As String
            Get
                Return ResourceManager.GetString("MessageErreurConnexionCamera", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageErreurConnexionDetectionMouvements() As String
            Get
                Return ResourceManager.GetString("MessageErreurConnexionDetectionMouvements", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageErreurReponseCamera() As String
            Get
                Return ResourceManager.GetString("MessageErreurReponseCamera", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageErreurSurvenue() As String
            Get
                Return ResourceManager.GetString("MessageErreurSurvenue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageErreurSurvenueSyvivex() As String
            Get
                Return ResourceManager.GetString("MessageErreurSurvenueSyvivex", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageErreurSurvenueTAGHeuer() As String
            Get
                Return ResourceManager.GetString("MessageErreurSurvenueTAGHeuer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageLicenceExpiree() As String
            Get
                Return ResourceManager.GetString("MessageLicenceExpiree", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageQuitterLogiciel() As String
            Get
                Return ResourceManager.GetString("MessageQuitterLogiciel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageSupprimerFichierCamera() As String
            Get
                Return ResourceManager.GetString("MessageSupprimerFichierCamera", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageSupprimerSignets() As String
            Get
                Return ResourceManager.GetString("MessageSupprimerSignets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Min() As String
            Get
                Return ResourceManager.GetString("Min", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MiseAuPoint() As String
            Get
                Return ResourceManager.GetString("MiseAuPoint", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MotPasse() As String
            Get
                Return ResourceManager.GetString("MotPasse", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Navigation() As String
            Get
                Return ResourceManager.GetString("Navigation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NiveauMouvement() As String
            Get
                Return ResourceManager.GetString("NiveauMouvement", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Nouveau() As String
            Get
                Return ResourceManager.GetString("Nouveau", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Numero() As String
            Get
                Return ResourceManager.GetString("Numero", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OK() As String
            Get
                Return ResourceManager.GetString("OK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options() As String
            Get
                Return ResourceManager.GetString("Options", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Optique() As String
            Get
                Return ResourceManager.GetString("Optique", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Outils() As String
            Get
                Return ResourceManager.GetString("Outils", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ouvrir() As String
            Get
                Return ResourceManager.GetString("Ouvrir", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ParDefaut() As String
            Get
                Return ResourceManager.GetString("ParDefaut", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Photocellule() As String
            Get
                Return ResourceManager.GetString("Photocellule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PleineHauteur() As String
            Get
                Return ResourceManager.GetString("PleineHauteur", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PleineLargeur() As String
            Get
                Return ResourceManager.GetString("PleineLargeur", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PortDistant() As String
            Get
                Return ResourceManager.GetString("PortDistant", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PortLocal() As String
            Get
                Return ResourceManager.GetString("PortLocal", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PortSerie() As String
            Get
                Return ResourceManager.GetString("PortSerie", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Protocole() As String
            Get
                Return ResourceManager.GetString("Protocole", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PTZ() As String
            Get
                Return ResourceManager.GetString("PTZ", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Question() As String
            Get
                Return ResourceManager.GetString("Question", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Quitter() As String
            Get
                Return ResourceManager.GetString("Quitter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Reculer() As String
            Get
                Return ResourceManager.GetString("Reculer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Renomer() As String
            Get
                Return ResourceManager.GetString("Renomer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Resolution() As String
            Get
                Return ResourceManager.GetString("Resolution", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Signet() As String
            Get
                Return ResourceManager.GetString("Signet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignetExporter() As String
            Get
                Return ResourceManager.GetString("SignetExporter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignetImage() As String
            Get
                Return ResourceManager.GetString("SignetImage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignetSupprimer() As String
            Get
                Return ResourceManager.GetString("SignetSupprimer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Supprimer() As String
            Get
                Return ResourceManager.GetString("Supprimer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Synchronisation() As String
            Get
                Return ResourceManager.GetString("Synchronisation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SynchronisationImageAffichee() As String
            Get
                Return ResourceManager.GetString("SynchronisationImageAffichee", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SynchronisationManuelle() As String
            Get
                Return ResourceManager.GetString("SynchronisationManuelle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SynchronisationPassagePhotocellule() As String
            Get
                Return ResourceManager.GetString("SynchronisationPassagePhotocellule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Synchroniser() As String
            Get
                Return ResourceManager.GetString("Synchroniser", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemeChronometrage() As String
            Get
                Return ResourceManager.GetString("SystemeChronometrage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Taille() As String
            Get
                Return ResourceManager.GetString("Taille", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TailleFichier() As String
            Get
                Return ResourceManager.GetString("TailleFichier", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TailleReelle() As String
            Get
                Return ResourceManager.GetString("TailleReelle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Temps() As String
            Get
                Return ResourceManager.GetString("Temps", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TempsCourseHeureJour() As String
            Get
                Return ResourceManager.GetString("TempsCourseHeureJour", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TempsEcoule() As String
            Get
                Return ResourceManager.GetString("TempsEcoule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tester() As String
            Get
                Return ResourceManager.GetString("Tester", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Transpondeur() As String
            Get
                Return ResourceManager.GetString("Transpondeur", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property [Type]() As String
            Get
                Return ResourceManager.GetString("Type", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Utilisateur() As String
            Get
                Return ResourceManager.GetString("Utilisateur", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Valider() As String
            Get
                Return ResourceManager.GetString("Valider", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VersionDemonstration() As String
            Get
                Return ResourceManager.GetString("VersionDemonstration", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Zoom() As String
            Get
                Return ResourceManager.GetString("Zoom", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ZoomArriere() As String
            Get
                Return ResourceManager.GetString("ZoomArriere", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ZoomAvant() As String
            Get
                Return ResourceManager.GetString("ZoomAvant", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
