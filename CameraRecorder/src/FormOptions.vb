''' <summary>
''' Edits the recording and motion-detection settings held in FormMain.Parametres through a dialog.
''' The constructor sizes the per-channel grid, fills in the localized texts and then copies the
''' settings into the controls. Only btOK_Click copies them back, through EcrireDonnees. The two
''' missing-signal settings use 0 to mean off, shown as an unchecked box over a numeric value. The
''' CheckedChanged handlers keep each dependent control enabled only while the boxes it depends on
''' are checked.
''' </summary>
Public Class FormOptions


    Public Sub New()
        InitializeComponent()

        ModuleCommun.AppliquerModele(Me)

        ' Initialisation must run before AfficherTexteCulture and LireDonnees, because both of
        ' those index grid rows 0 to NB_CANAUX - 1, and those rows only exist once RowCount is
        ' set.
        Initialisation()

        'Affiche la langue
        AfficherTexteCulture()

        'Lecture des données
        LireDonnees()
    End Sub

    Private Sub Initialisation()
        ' The grid gets one row per channel, and the count is fixed here so that the loops over
        ' NB_CANAUX can address Rows(I) directly.
        Me.dgvDifferencesTranspondeurManque.RowCount = Parametres.NB_CANAUX
    End Sub

    Private Sub AfficherTexteCulture()
        Me.Text = My.Resources.lang.Options
        gbCameraDecodeur.Text = My.Resources.lang.SystemeChronometrage
        chkEnregistrementPhotoCellule.Text = My.Resources.lang.EnregistrementSiPhotocellule
        chkEnregistrementPhotoCelulleManque.Text = My.Resources.lang.EnregistrementSiPhotocelluleManque & " :"
        chkEnregistrementTranspondeur.Text = My.Resources.lang.EnregistrementSiTranspondeur
        chkEnregistrementTranspondeurManque.Text = My.Resources.lang.EnregistrementSiTranspondeurManque & " :"
        chkEnregistrementDifferencesTranspondeurManque.Text = My.Resources.lang.EnregistrementSiPhotocelluleRecueTranspondeurManque

        cCanal.HeaderText = My.Resources.lang.Canaux
        cDifference.HeaderText = My.Resources.lang.Difference & " (ms)"
        For I = 0 To Parametres.NB_CANAUX - 1
            ' Each row is labelled with a 1-based number, so row 0 reads as channel 1.
            dgvDifferencesTranspondeurManque.Rows(I).Cells(cCanal.Index).Value = My.Resources.lang.Canal & " " & (I + 1).ToString
        Next

        gbDetectionMouvements.Text = My.Resources.lang.DetectionMouvements
        lblNiveauMouvement.Text = My.Resources.lang.NiveauMouvement & " :"
        lblDifferencePixel.Text = My.Resources.lang.DifferencePixel & " :"


        gbEnregistrementImages.Text = My.Resources.lang.EnregistrementImages
        lblAvantDetection.Text = My.Resources.lang.AvantDetection & " :"
        lblApresDetection.Text = My.Resources.lang.ApresDetection & " :"
        ' The same explanation is attached to the group, both labels and both numeric boxes, so
        ' hovering over any of them shows it.
        ToolTip.SetToolTip(gbEnregistrementImages, My.Resources.lang.InfoEnregistrementImages)
        ToolTip.SetToolTip(lblAvantDetection, My.Resources.lang.InfoEnregistrementImages)
        ToolTip.SetToolTip(lblApresDetection, My.Resources.lang.InfoEnregistrementImages)
        ToolTip.SetToolTip(numAvantDetection, My.Resources.lang.InfoEnregistrementImages)
        ToolTip.SetToolTip(numApresDetection, My.Resources.lang.InfoEnregistrementImages)

        btOK.Text = My.Resources.lang.OK
        btAnnuler.Text = My.Resources.lang.Annuler
    End Sub


    Private Sub LireDonnees()

        'Lecture des paramètres dans l'objet
        With FormMain.Parametres

            ' Setting Checked raises CheckedChanged when the value actually changes, so the
            ' handlers below update the enable states as the data loads.
            chkEnregistrementPhotoCellule.Checked = .EnregistrementPhotoCellule
            ' A stored 0 marks the option as off. The box is unchecked and the numeric box starts
            ' at 200, a value that is saved only if the user checks the box.
            If .EnregistrementPhotoCelulleManque = 0 Then
                chkEnregistrementPhotoCelulleManque.Checked = False
                numEnregistrementPhotoCelulleManque.Value = 200
            Else
                chkEnregistrementPhotoCelulleManque.Checked = True
                numEnregistrementPhotoCelulleManque.Value = .EnregistrementPhotoCelulleManque
            End If

            chkEnregistrementTranspondeur.Checked = .EnregistrementTranspondeur
            ' This follows the same 0-means-off rule, with the same starting value of 200.
            If .EnregistrementTranspondeurManque = 0 Then
                chkEnregistrementTranspondeurManque.Checked = False
                numEnregistrementTranspondeurManque.Value = 200
            Else
                chkEnregistrementTranspondeurManque.Checked = True
                numEnregistrementTranspondeurManque.Value = .EnregistrementTranspondeurManque
            End If

            chkEnregistrementDifferencesTranspondeurManque.Checked = .EnregistrementDifferencesTranspondeurManque
            For I = 0 To Parametres.NB_CANAUX - 1
                ' Each cell shows that channel's stored difference, in milliseconds according to
                ' the column header.
                dgvDifferencesTranspondeurManque.Rows(I).Cells(cDifference.Index).Value = .DifferencesTranspondeurManque(I)
            Next

            ' The level is stored as a fraction and shown as a percentage, so 0.25 appears as 25.
            numNiveauMouvement.Value = CDec(.NiveauMouvement * 100)
            numDifferencePixel.Value = .DifferencePixel
            numAvantDetection.Value = .MemoireTamponAvantPassage
            numApresDetection.Value = .MemoireTamponApresPassage
        End With
    End Sub

    Private Sub EcrireDonnees()
        ' écriture des paramètres dans l'objet
        With FormMain.Parametres


            .EnregistrementPhotoCellule = chkEnregistrementPhotoCellule.Checked
            ' Unchecking stores 0, the same off marker that LireDonnees reads back, so the number
            ' left in the box is discarded.
            If chkEnregistrementPhotoCelulleManque.Checked Then
                .EnregistrementPhotoCelulleManque = numEnregistrementPhotoCelulleManque.Value
            Else
                .EnregistrementPhotoCelulleManque = 0
            End If
            .EnregistrementTranspondeur = chkEnregistrementTranspondeur.Checked

            If chkEnregistrementTranspondeurManque.Checked Then
                .EnregistrementTranspondeurManque = numEnregistrementTranspondeurManque.Value
            Else
                .EnregistrementTranspondeurManque = 0
            End If
            .EnregistrementDifferencesTranspondeurManque = chkEnregistrementDifferencesTranspondeurManque.Checked
            For I = 0 To Parametres.NB_CANAUX - 1
                ' An empty cell stores 0 for that channel instead of keeping the previous value.
                If dgvDifferencesTranspondeurManque.Rows(I).Cells(cDifference.Index).Value IsNot Nothing Then
                    .DifferencesTranspondeurManque(I) = dgvDifferencesTranspondeurManque.Rows(I).Cells(cDifference.Index).Value
                Else
                    .DifferencesTranspondeurManque(I) = 0
                End If
            Next

            ' Rounding the fraction to four places keeps the box's two decimals: 12.34 becomes 0.1234.
            .NiveauMouvement = CSng(Math.Round(numNiveauMouvement.Value / 100, 4))
            ' CInt turns any fractional value from the numeric boxes into a whole number.
            .DifferencePixel = CInt(numDifferencePixel.Value)
            .MemoireTamponAvantPassage = CInt(numAvantDetection.Value)
            .MemoireTamponApresPassage = CInt(numApresDetection.Value)
        End With
    End Sub

    Private Sub ActiverPhotoCellule()
        ' The numeric box and its unit label are usable only when both the main photocell box and
        ' its missing-signal box are checked. For example, main checked and missing unchecked
        ' leaves the missing box clickable but the number greyed out.
        Dim Value = chkEnregistrementPhotoCellule.Checked And chkEnregistrementPhotoCelulleManque.Checked
        ' The missing-signal box itself can be toggled only while the main photocell box is
        ' checked.
        chkEnregistrementPhotoCelulleManque.Enabled = chkEnregistrementPhotoCellule.Checked
        numEnregistrementPhotoCelulleManque.Enabled = Value
        lblEnregistrementPhotoCelulleManqueUnite.Enabled = Value
    End Sub

    Private Sub ActiverTranspondeur()
        ' This applies the same rule as ActiverPhotoCellule to the transponder pair.
        Dim Value = chkEnregistrementTranspondeur.Checked And chkEnregistrementTranspondeurManque.Checked
        chkEnregistrementTranspondeurManque.Enabled = chkEnregistrementTranspondeur.Checked
        numEnregistrementTranspondeurManque.Enabled = Value
        lblEnregistrementTranspondeurManqueUnite.Enabled = Value
    End Sub

    Private Sub ActiverDifferenceTranspondeurManque()
        ' The difference option needs both photocell and transponder recording to be on.
        chkEnregistrementDifferencesTranspondeurManque.Enabled = chkEnregistrementPhotoCellule.Checked And chkEnregistrementTranspondeur.Checked
        ' This line reads the Enabled value that was just set, so the order matters: a checked but
        ' disabled box still leaves the grid greyed out.
        dgvDifferencesTranspondeurManque.Enabled = chkEnregistrementDifferencesTranspondeurManque.Checked And chkEnregistrementDifferencesTranspondeurManque.Enabled
    End Sub

    Private Sub chkEnregistrementPhotoCellule_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnregistrementPhotoCellule.CheckedChanged
        ' The difference option depends on both main boxes, so a photocell change refreshes it as
        ' well as the photocell pair.
        ActiverPhotoCellule()
        ActiverDifferenceTranspondeurManque()
    End Sub

    Private Sub chkEnregistrementPhotoCelulleManque_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnregistrementPhotoCelulleManque.CheckedChanged
        ActiverPhotoCellule()
    End Sub

    Private Sub chkEnregistrementTranspondeur_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnregistrementTranspondeur.CheckedChanged
        ' The transponder box also feeds the difference option, so both refresh methods run here
        ' too.
        ActiverTranspondeur()
        ActiverDifferenceTranspondeurManque()
    End Sub

    Private Sub chkEnregistrementTranspondeurManque_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnregistrementTranspondeurManque.CheckedChanged
        ActiverTranspondeur()
    End Sub

    Private Sub chkEnregistrementDifferencesTranspondeurManque_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnregistrementDifferencesTranspondeurManque.CheckedChanged
        ' Toggling the difference box only changes whether the grid is enabled, so only this
        ' refresh is needed.
        ActiverDifferenceTranspondeurManque()
    End Sub


    ''' <summary>
    ''' This is the only path in this class that writes the edited values back to
    ''' FormMain.Parametres, so closing the dialog any other way leaves them unchanged.
    ''' </summary>
    Private Sub btOK_Click(sender As Object, e As EventArgs) Handles btOK.Click
        'Sauvegarde les paramètres modifiés
        EcrireDonnees()
    End Sub

End Class
