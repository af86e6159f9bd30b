Imports System.Net

''' <summary>
''' Connexion à la caméra : adresse, identifiants et format du flux vidéo. OK écrit les valeurs
''' dans FormMain.Parametres ; FormMain les enregistre et se reconnecte.
''' </summary>
Public Class FormCamera

    ''' <summary>
    ''' Caméra du test en cours (Tester), qui répond sur un thread de travail.
    ''' </summary>
    Private WithEvents CameraTest As Camera

    Public Sub New()
        InitializeComponent()

        ModuleCommun.AppliquerModele(Me)

        'Affiche la langue
        AfficherTexteCulture()

        'Lecture des données
        LireDonnees()
    End Sub

    Private Sub AfficherTexteCulture()
        Me.Text = My.Resources.lang.ConnexionCamera
        gbCamera.Text = My.Resources.lang.Camera
        lblAdresseIp.Text = My.Resources.lang.AdresseIp & " :"
        lblUtilisateur.Text = My.Resources.lang.Utilisateur & " :"
        lblMotPasse.Text = My.Resources.lang.MotPasse & " :"
        lblImages.Text = My.Resources.lang.Images & " / s :"
        lblCompression.Text = My.Resources.lang.Compression & " :"
        lblResolution.Text = My.Resources.lang.Resolution & " :"
        ' La résolution vide (celle de la caméra) est le premier choix de la liste.
        cbResolution.Items.Insert(0, My.Resources.lang.ParDefaut)

        btTester.Text = My.Resources.lang.Tester
        btOK.Text = My.Resources.lang.OK
        btAnnuler.Text = My.Resources.lang.Annuler
    End Sub

    Private Sub LireDonnees()
        With FormMain.Parametres
            txtAdresseIp.Text = .AdresseIp
            txtUtilisateur.Text = .Utilisateur
            txtMotPasse.Text = .MotPasse
            ' Les valeurs enregistrées doivent être dans les bornes des cases (1 à 30, 0 à 100).
            numImages.Value = .ImagesSeconde
            numCompression.Value = .Compression
            cbResolution.Text = If(.Resolution = "", My.Resources.lang.ParDefaut, .Resolution)
        End With
    End Sub

    Private Sub EcrireDonnees()
        With FormMain.Parametres
            .AdresseIp = txtAdresseIp.Text.Trim()
            .Utilisateur = txtUtilisateur.Text
            .MotPasse = txtMotPasse.Text
            .ImagesSeconde = CInt(numImages.Value)
            .Compression = CInt(numCompression.Value)
            .Resolution = If(cbResolution.Text = My.Resources.lang.ParDefaut, "", cbResolution.Text.Trim())
        End With
    End Sub

    ''' <summary>
    ''' Demande l'adresse MAC à la caméra décrite par les cases : seule une caméra qui accepte ces
    ''' identifiants répond 200.
    ''' </summary>
    Private Sub btTester_Click(sender As Object, e As EventArgs) Handles btTester.Click
        btTester.Enabled = False
        btTester.Image = Nothing

        CameraTest = New Camera(txtAdresseIp.Text.Trim(), txtUtilisateur.Text, txtMotPasse.Text)
        CameraTest.LireAdresseMac()
    End Sub

    Private Sub CameraTest_DonneesRecues(ByVal Sender As Object, ByVal e As Camera.EventArgsDonneesRecues) Handles CameraTest.DonneesRecues
        Try
            If InvokeRequired Then
                BeginInvoke(New FormMain.DelegateCameraDonneesRecues(AddressOf CameraTest_DonneesRecues), New Object() {Sender, e})
            Else
                btTester.Enabled = True
                If e.CodeHttp = HttpStatusCode.OK Then
                    btTester.Image = My.Resources.Valide16x16
                Else
                    btTester.Image = My.Resources.Invalide16x16
                    MessageBox.Show(My.Resources.lang.MessageCameraNonValide & ControlChars.NewLine & My.Resources.lang.MessageCameraNonValide2,
                                    My.Resources.lang.Erreur, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As InvalidOperationException
            ' Le dialogue a été fermé avant la réponse.
        End Try
    End Sub

    ''' <summary>
    ''' The button's DialogResult closes the dialog only after this handler returns, so the values
    ''' are written first. Cancel writes nothing.
    ''' </summary>
    Private Sub btOK_Click(sender As Object, e As EventArgs) Handles btOK.Click
        'Sauvegarde les paramètres modifiés
        EcrireDonnees()
    End Sub

End Class
