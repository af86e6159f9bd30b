''' <summary>
''' Fenêtre non modale de contrôle de la caméra de FormMain : panoramique et inclinaison par pas,
''' zoom, mise au point, luminosité et iris par curseurs (1 à 9999). Une seule commande attend sa
''' réponse à la fois : FormMain remet AttenteReponseCamera à False quand elle arrive.
''' </summary>
Public Class FormCameraControle

    ''' <summary>
    ''' True tant qu'une commande attend la réponse de la caméra ; les commandes demandées
    ''' entre-temps ne partent pas.
    ''' </summary>
    Public AttenteReponseCamera As Boolean = False

    Public Sub New()
        InitializeComponent()

        ModuleCommun.AppliquerModele(Me)

        AfficherTexteCulture()

        ' Le Tag d'un curseur garde la dernière position envoyée à la caméra.
        For Each Curseur As TrackBar In {tbZoom, tbMiseAuPoint, tbLuminosite, tbOptique}
            Curseur.Tag = Curseur.Value
        Next
    End Sub

    Public Sub AfficherTexteCulture()
        Me.Text = My.Resources.lang.ControleCamera

        gbPTZ.Text = My.Resources.lang.PTZ
        lblIncrementation.Text = My.Resources.lang.Incrementation & " :"

        gbZoom.Text = My.Resources.lang.Zoom & " / " & My.Resources.lang.MiseAuPoint
        lblZoom.Text = My.Resources.lang.Zoom
        lblMiseAuPoint.Text = My.Resources.lang.MiseAuPoint
        btAutoFocus.Text = My.Resources.lang.EffectuerAutoFocus
        chkDigital.Text = My.Resources.lang.Digital

        gbOptique.Text = My.Resources.lang.Luminosite & " / " & My.Resources.lang.Optique
        lblLuminosite.Text = My.Resources.lang.Luminosite
        lblOptique.Text = My.Resources.lang.Optique

        lblZoomMin.Text = My.Resources.lang.Min
        lblOptiqueMin.Text = My.Resources.lang.Min
        lblZoomMax.Text = My.Resources.lang.Max
        lblOptiqueMax.Text = My.Resources.lang.Max
    End Sub

    ''' <summary>
    ''' Envoie une commande à la caméra si aucune n'attend sa réponse ; renvoie si elle est partie.
    ''' </summary>
    Private Function Envoyer(ByVal Commande As Camera.EnumCommande, ByVal Valeur As Integer) As Boolean
        If AttenteReponseCamera Then Return False

        AttenteReponseCamera = True
        FormMain.Camera.EnvoyerCommande(Commande, Valeur)
        Return True
    End Function

    Private Sub btDeplacer_Click(sender As Object, e As EventArgs) Handles btHaut.Click, btBas.Click, btGauche.Click, btDroite.Click
        Dim Pas As Integer = CInt(numIncrementation.Value)

        If sender Is btGauche OrElse sender Is btDroite Then
            Envoyer(Camera.EnumCommande.Panoramique, If(sender Is btDroite, Pas, -Pas))
        Else
            Envoyer(Camera.EnumCommande.Inclinaison, If(sender Is btHaut, Pas, -Pas))
        End If
    End Sub

    ''' <summary>
    ''' Un curseur relâché (souris ou clavier) envoie sa position. Sans Digital, le zoom et la mise
    ''' au point déplacent l'objectif (OpticsSetup) de l'écart depuis la dernière position envoyée
    ''' au lieu de passer par l'API PTZ. Un curseur dont la commande n'est pas partie revient à la
    ''' dernière position envoyée.
    ''' </summary>
    Private Sub tbReglage_Relache(sender As Object, e As EventArgs) Handles tbZoom.MouseUp, tbZoom.KeyUp, tbMiseAuPoint.MouseUp, tbMiseAuPoint.KeyUp,
                                                                           tbLuminosite.MouseUp, tbLuminosite.KeyUp, tbOptique.MouseUp, tbOptique.KeyUp
        Dim Curseur As TrackBar = CType(sender, TrackBar)
        Dim Ecart As Integer = Curseur.Value - CInt(Curseur.Tag)
        Dim Envoye As Boolean

        If Ecart = 0 Then Return

        If Curseur Is tbZoom Then
            Envoye = If(chkDigital.Checked, Envoyer(Camera.EnumCommande.Zoom, Curseur.Value), Envoyer(Camera.EnumCommande.ZoomOpticsSetup, Ecart))
        ElseIf Curseur Is tbMiseAuPoint Then
            Envoye = If(chkDigital.Checked, Envoyer(Camera.EnumCommande.MiseAuPoint, Curseur.Value), Envoyer(Camera.EnumCommande.MiseAuPointOpticsSetup, Ecart))
        ElseIf Curseur Is tbLuminosite Then
            Envoye = Envoyer(Camera.EnumCommande.Luminosite, Curseur.Value)
        Else
            Envoye = Envoyer(Camera.EnumCommande.Optique, Curseur.Value)
        End If

        If Envoye Then
            Curseur.Tag = Curseur.Value
        Else
            Curseur.Value = CInt(Curseur.Tag)
        End If
    End Sub

    Private Sub btAutoFocus_Click(sender As Object, e As EventArgs) Handles btAutoFocus.Click
        If chkDigital.Checked Then
            Envoyer(Camera.EnumCommande.MiseAuPointAutomatique, 1)
        Else
            Envoyer(Camera.EnumCommande.MiseAuPointAutomatiqueOpticsSetup, 0)
        End If
    End Sub

    ''' <summary>
    ''' Click (et non CheckedChanged) : la case reprend son état si la commande n'est pas partie.
    ''' </summary>
    Private Sub chkOptiqueAutomatique_Click(sender As Object, e As EventArgs) Handles chkOptiqueAutomatique.Click
        If Not Envoyer(Camera.EnumCommande.OptiqueAutomatique, If(chkOptiqueAutomatique.Checked, 1, 0)) Then
            chkOptiqueAutomatique.Checked = Not chkOptiqueAutomatique.Checked
        End If
    End Sub

End Class
