Imports System.IO.Ports
Imports Syvivex.Chronometre

''' <summary>
''' Outils > Système de chronométrage : la connexion au chronomètre et les canaux actifs. FormMain
''' ferme sa connexion avant d'afficher la fenêtre, enregistre sur OK, puis la rouvre dans les deux cas.
''' </summary>
Public Class FormChronometre

    ''' <summary>
    ''' Attente de la réponse du chronomètre au test (ms).
    ''' </summary>
    Private Const DELAI_TEST As Integer = 3000

    Public Sub New()
        InitializeComponent()

        ModuleCommun.AppliquerModele(Me)

        Initialisation()

        'Affiche la langue
        AfficherTexteCulture()

        'Lecture des données
        LireDonnees()
    End Sub

    ''' <summary>
    ''' Remplit les listes et une ligne de la grille par canal, avant AfficherTexteCulture et
    ''' LireDonnees qui les utilisent.
    ''' </summary>
    Private Sub Initialisation()
        cbPortSerie.Items.AddRange(SerialPort.GetPortNames())
        For Each Protocole As Systeme.EnumProtocole In [Enum].GetValues(GetType(Systeme.EnumProtocole))
            cbProtocole.Items.Add(Protocole)
        Next
        dgvCanauxActifs.RowCount = Parametres.NB_CANAUX
    End Sub

    Private Sub AfficherTexteCulture()
        Me.Text = My.Resources.lang.ConnexionSystemeChronometrage
        gbChronometre.Text = My.Resources.lang.SystemeChronometrage
        chkActiver.Text = My.Resources.lang.Activer
        rbPortSerie.Text = My.Resources.lang.PortSerie & " :"
        rbAdresseIp.Text = My.Resources.lang.AdresseIp & " :"
        lblPortDistant.Text = My.Resources.lang.PortDistant & " :"
        lblPortLocal.Text = My.Resources.lang.PortLocal & " :"
        lblProtocole.Text = My.Resources.lang.Protocole & " :"
        chkTempsCourseHeureJour.Text = My.Resources.lang.TempsCourseHeureJour
        btTester.Text = My.Resources.lang.Tester

        lblCanauxActifs.Text = My.Resources.lang.CanauxActifs & " :"
        cCanal.HeaderText = My.Resources.lang.Canaux
        cActif.HeaderText = My.Resources.lang.Activer
        For I = 0 To Parametres.NB_CANAUX - 1
            dgvCanauxActifs.Rows(I).Cells(cCanal.Index).Value = My.Resources.lang.Canal & " " & (I + 1).ToString
        Next

        btOK.Text = My.Resources.lang.OK
        btAnnuler.Text = My.Resources.lang.Annuler
    End Sub

    Private Sub LireDonnees()
        With FormMain.Parametres.ChronometreConnexion
            chkActiver.Checked = .Activer
            ' Le concepteur coche l'adresse IP et désactive le port série : seul le passage au
            ' port série déclenche ActiverControles.
            rbPortSerie.Checked = .UtiliserPortSerie
            rbAdresseIp.Checked = Not .UtiliserPortSerie
            cbPortSerie.Text = .PortSerie
            txtAdresseIp.Text = .AdresseIP
            ' Les ports enregistrés doivent être entre 0 et 65535.
            numPortDistant.Value = .PortDistant
            numPortLocal.Value = .PortLocal
            cbProtocole.SelectedItem = .Protocole
            chkTempsCourseHeureJour.Checked = .TempsCourseHeureJour
        End With
        For I = 0 To Parametres.NB_CANAUX - 1
            dgvCanauxActifs.Rows(I).Cells(cActif.Index).Value = FormMain.Parametres.CanauxActifs(I)
        Next
    End Sub

    ''' <summary>
    ''' La connexion saisie, pour le test et pour l'enregistrement.
    ''' </summary>
    Private Function LireConnexion() As Connexion
        Return New Connexion With {
            .Activer = chkActiver.Checked,
            .UtiliserPortSerie = rbPortSerie.Checked,
            .PortSerie = cbPortSerie.Text,
            .AdresseIP = txtAdresseIp.Text,
            .PortDistant = CInt(numPortDistant.Value),
            .PortLocal = CInt(numPortLocal.Value),
            .Protocole = CType(cbProtocole.SelectedItem, Systeme.EnumProtocole),
            .TempsCourseHeureJour = chkTempsCourseHeureJour.Checked
        }
    End Function

    Private Sub EcrireDonnees()
        FormMain.Parametres.ChronometreConnexion = LireConnexion()
        ' Une case cochée à l'instant est encore en édition.
        dgvCanauxActifs.EndEdit()
        For I = 0 To Parametres.NB_CANAUX - 1
            FormMain.Parametres.CanauxActifs(I) = CBool(dgvCanauxActifs.Rows(I).Cells(cActif.Index).Value)
        Next
    End Sub

    ''' <summary>
    ''' Seuls les champs de la liaison choisie (port série ou réseau) sont modifiables.
    ''' </summary>
    Private Sub ActiverControles(sender As Object, e As EventArgs) Handles rbPortSerie.CheckedChanged
        cbPortSerie.Enabled = rbPortSerie.Checked
        txtAdresseIp.Enabled = Not rbPortSerie.Checked
        numPortDistant.Enabled = Not rbPortSerie.Checked
        numPortLocal.Enabled = Not rbPortSerie.Checked
    End Sub

    ''' <summary>
    ''' Ouvre une connexion avec les valeurs saisies et indique si le chronomètre a répondu à la
    ''' demande d'état dans les DELAI_TEST ms.
    ''' </summary>
    Private Sub btTester_Click(sender As Object, e As EventArgs) Handles btTester.Click
        Dim Connexion As Connexion = LireConnexion()
        Dim Essai As New Systeme
        Dim Repond As Boolean
        Dim Message As String

        Cursor = Cursors.WaitCursor
        Try
            If Connexion.UtiliserPortSerie Then
                Essai.OuvrirConnexion(Connexion.PortSerie, Connexion.Protocole)
            Else
                Essai.OuvrirConnexion(Connexion.AdresseIP, Connexion.PortDistant, Connexion.Protocole, "", Connexion.PortLocal)
            End If
            Repond = Threading.SpinWait.SpinUntil(Function() Essai.Connexion = Systeme.EnumConnexion.Connecte, DELAI_TEST)
            Message = If(Repond, My.Resources.lang.MessageChronometreDetecte, My.Resources.lang.MessageChronometrePasDetecte)
        Catch ex As Exception
            Message = My.Resources.lang.MessageChronometrePasDetecte + ControlChars.NewLine + ex.Message
        Finally
            Essai.FermerConnexion()
            Cursor = Cursors.Default
        End Try

        MessageBox.Show(Message + ControlChars.NewLine + Connexion.ToString(True), My.Resources.lang.SystemeChronometrage,
                        MessageBoxButtons.OK, If(Repond, MessageBoxIcon.Information, MessageBoxIcon.Warning))
    End Sub

    ''' <summary>
    ''' The button's DialogResult closes the dialog only after this handler returns, so the values
    ''' are written first. Cancel writes nothing.
    ''' </summary>
    Private Sub btOK_Click(sender As Object, e As EventArgs) Handles btOK.Click
        EcrireDonnees()
    End Sub

End Class
