''' <summary>
''' À propos : nom, version et société du programme, et détenteur de la licence. Affiché comme écran
''' de démarrage (il se ferme alors de lui-même) et par le menu Aide.
''' </summary>
Public Class FormAPropos

    Private Sub FormAPropos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AppliquerModele(Me)

        Me.Text = My.Resources.lang.APropos
        lblNom.Text = My.Application.Info.AssemblyName
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString(3)
        lblSociete.Text = My.Application.Info.CompanyName
        lblInformationsDongle.Text = My.Resources.lang.InformationsDongle
        lblLicence.Text = My.Resources.lang.LicenceAccordee & " : " & ModuleCommun.LireNomDongle()
        btOK.Text = My.Resources.lang.OK

        ' Écran de démarrage : au premier plan, fermeture automatique après quelques secondes.
        If Not Me.Modal Then
            Me.TopMost = True
            TimerFermeture.Start()
        End If
    End Sub

    Private Sub TimerFermeture_Tick(sender As Object, e As EventArgs) Handles TimerFermeture.Tick
        TimerFermeture.Stop()
        Close()
    End Sub

    Private Sub btOK_Click(sender As Object, e As EventArgs) Handles btOK.Click
        Close()
    End Sub

End Class
