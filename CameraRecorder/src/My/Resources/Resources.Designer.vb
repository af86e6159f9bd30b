Namespace My.Resources

    '''<summary>
    '''  Images du programme (Resources.resx) : des images vides, de la taille de leur nom.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("CameraRecorder.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Camera16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Camera16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Camera24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Camera24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CameraEnregistrer16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CameraEnregistrer16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CameraEnregistrer24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CameraEnregistrer24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CameraFenetre16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CameraFenetre16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CameraLire16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CameraLire16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CameraLire24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CameraLire24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DetectionMouvement16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DetectionMouvement16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DetectionMouvement24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DetectionMouvement24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Document16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Document16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DocumentModifier16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DocumentModifier16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DocumentOuvrir16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DocumentOuvrir16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DocumentSupprimer16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DocumentSupprimer16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EnContinu16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("EnContinu16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EnregistrementAfficherDernier16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("EnregistrementAfficherDernier16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EnregistrementAfficherDernier24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("EnregistrementAfficherDernier24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EnregistrementDefilementAutomatique16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("EnregistrementDefilementAutomatique16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EnregistrementDefilementAutomatique24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("EnregistrementDefilementAutomatique24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Horloge16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Horloge16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Horloge24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Horloge24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Invalide16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Invalide16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Joystick16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Joystick16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Joystick24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Joystick24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MediaArrierePas16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MediaArrierePas16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MediaArrierePas24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MediaArrierePas24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MediaArriereRapide16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MediaArriereRapide16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MediaArriereRapide24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MediaArriereRapide24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MediaAvantPas16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MediaAvantPas16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MediaAvantPas24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MediaAvantPas24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MediaAvantRapide16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MediaAvantRapide16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MediaAvantRapide24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MediaAvantRapide24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MediaDebut16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MediaDebut16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MediaDebut24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MediaDebut24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MediaFin16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MediaFin16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MediaFin24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MediaFin24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MediaLecture16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MediaLecture16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MediaStop16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MediaStop16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Memoire24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Memoire24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Options16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Options16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Photocellule16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Photocellule16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Quitter16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Quitter16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Signet16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Signet16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Signet24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Signet24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SignetAjouter16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SignetAjouter16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SignetAjouter24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SignetAjouter24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SignetEnregistrer16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SignetEnregistrer16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SignetSupprimer16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SignetSupprimer16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SignetSupprimer24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SignetSupprimer24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Synchronisation24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Synchronisation24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SystemeChronometrage16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SystemeChronometrage16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SystemeChronometrage24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SystemeChronometrage24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Transpondeur16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Transpondeur16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Valide16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Valide16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Zoom16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Zoom16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Zoom24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Zoom24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZoomArriere16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZoomArriere16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZoomArriere24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZoomArriere24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZoomAvant16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZoomAvant16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZoomAvant24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZoomAvant24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZoomPleineHauteur16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZoomPleineHauteur16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZoomPleineLargeur16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZoomPleineLargeur16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZoomTailleReelle16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZoomTailleReelle16x16"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
