Imports System.IO.Ports
Imports System.Threading

''' <summary>
''' Réglage du bouton poussoir (Outils > Bouton poussoir) : activation et port série, avec un test
''' du bouton. FormMain ferme la connexion du bouton avant d'afficher ce dialogue et la rouvre
''' ensuite, sur OK comme sur Annuler.
''' </summary>
Public Class FormBoutonPoussoir

    ''' <summary>
    ''' Temps laissé pendant le test pour appuyer sur le bouton, en millisecondes.
    ''' </summary>
    Private Const DELAI_TEST As Integer = 5000

    Public Sub New()
        InitializeComponent()

        ModuleCommun.AppliquerModele(Me)

        'Affiche la langue
        AfficherTexteCulture()

        'Lecture des données
        LireDonnees()
    End Sub

    Private Sub AfficherTexteCulture()
        Me.Text = My.Resources.lang.ConnexionBoutonPoussoir
        gbBoutonPoussoir.Text = My.Resources.lang.ActiverEnregistrementViaBoutonPoussoir
        chkActiver.Text = My.Resources.lang.Activer
        lblPortSerie.Text = My.Resources.lang.PortSerie & " :"
        btTester.Text = My.Resources.lang.Tester

        btOK.Text = My.Resources.lang.OK
        btAnnuler.Text = My.Resources.lang.Annuler
    End Sub

    Private Sub LireDonnees()
        ' The list offers the ports found on this machine; any other name, a pseudo-terminal path
        ' for instance, can be typed in.
        cbPortSerie.Items.AddRange(SerialPort.GetPortNames())

        With FormMain.Parametres
            chkActiver.Checked = .ActiverBoutonPoussoir
            cbPortSerie.Text = .PortSerieBoutonPoussoir
        End With
    End Sub

    Private Sub EcrireDonnees()
        With FormMain.Parametres
            .ActiverBoutonPoussoir = chkActiver.Checked
            .PortSerieBoutonPoussoir = cbPortSerie.Text
        End With
    End Sub

    ''' <summary>
    ''' Opens the chosen port and waits up to DELAI_TEST ms for a press; a button already held is seen
    ''' at once. The form is blocked meanwhile. A port that cannot be opened shows the same error as
    ''' FormMain.
    ''' </summary>
    Private Sub btTester_Click(sender As Object, e As EventArgs) Handles btTester.Click
        Dim Bouton As New Syvivex.Controles.BoutonPoussoirRS232
        Me.Cursor = Cursors.WaitCursor
        Using Appui As New ManualResetEvent(False)
            ' BoutonAppuye arrives on the button's own thread; the event only releases the wait.
            AddHandler Bouton.BoutonAppuye, Sub(s, ev) Appui.Set()
            Try
                Bouton.OuvrirConnexion(cbPortSerie.Text, Syvivex.Controles.BoutonPoussoirRS232.EnumMode.Test)
                Dim Detecte As Boolean = Appui.WaitOne(DELAI_TEST)
                Bouton.FermerConnexion()
                Me.Cursor = Cursors.Default
                If Detecte Then
                    MessageBox.Show(My.Resources.lang.MessageBoutonPoussoirDetecte, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show(My.Resources.lang.MessageBoutonPoussoirPasDetecte, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MessageBox.Show(My.Resources.lang.MessageErreurBoutonPoussoir & vbNewLine & ex.Message, My.Resources.lang.Erreur, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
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
