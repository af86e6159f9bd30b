Imports Flag = CameraRecorder.FichierCamera.Enregistrement.EnumFlag

''' <summary>
''' Ce que la fenêtre principale affiche : le temps écoulé et la date sur l'image et dans la barre
''' de navigation, le tri et les colonnes de la liste des enregistrements, l'export des signets.
''' </summary>
Partial Public Class FormMainTests

    <Fact>
    Public Sub Affichage_TempsEcouleEtDateHeure_SAllumentEtSEteignent()
        ' Barre de navigation : la date des images, ou leur temps écoulé.
        Assert.Equal(_Debut.ToString("dd/MM/yyyy HH:mm:ss.fff"), _Fenetre.lblImageDebut.Text)
        _Fenetre.tsmiAfficherTempsEcouleNavigation.PerformClick()
        Assert.True(_Fenetre.Parametres.AfficherTempsEcouleNavigation)
        Assert.Equal("00:00:00.000", _Fenetre.lblImageDebut.Text)
        Assert.Equal("00:00:00.900", _Fenetre.lblImageFin.Text)
        _Fenetre.tsmiAfficherTempsEcouleNavigation.PerformClick()
        Assert.False(_Fenetre.Parametres.AfficherTempsEcouleNavigation)
        Assert.Equal(_Debut.AddMilliseconds(900).ToString("dd/MM/yyyy HH:mm:ss.fff"), _Fenetre.lblImageFin.Text)

        ' Sur l'image, redessinée à chaque bascule : le temps écoulé sur la ligne au-dessus de la date.
        Dim Peinte As Boolean
        AddHandler _Fenetre.pbImage.Dessiner, Sub() Peinte = True
        Dim Basculer = Function(Element As ToolStripMenuItem)
                           Application.DoEvents()
                           Peinte = False
                           Element.PerformClick()
                           Assert.True(Pomper(Function() Peinte), "L'image n'est pas redessinée.")
                           Using Image As New Bitmap(_Fenetre.pbImage.Width, _Fenetre.pbImage.Height)
                               _Fenetre.pbImage.DrawToBitmap(Image, _Fenetre.pbImage.ClientRectangle)
                               Return LignesBlanches(Image)
                           End Using
                       End Function
        Dim DateSeule As Integer() = Basculer(_Fenetre.tsmiAfficherTempsEcouleSurImage)
        Assert.False(_Fenetre.Parametres.AfficherTempsEcouleSurImage)
        Assert.Empty(Basculer(_Fenetre.tsmiAfficherDateHeureSurImage))
        Assert.False(_Fenetre.Parametres.AfficherDateHeureSurImage)
        Dim TempsSeul As Integer() = Basculer(_Fenetre.tsmiAfficherTempsEcouleSurImage)
        Assert.True(_Fenetre.Parametres.AfficherTempsEcouleSurImage)
        Dim LesDeux As Integer() = Basculer(_Fenetre.tsmiAfficherDateHeureSurImage)
        Assert.True(_Fenetre.Parametres.AfficherDateHeureSurImage)
        Assert.NotEmpty(DateSeule)
        Assert.NotEmpty(TempsSeul)
        Assert.True(TempsSeul.Max() < DateSeule.Min())
        Assert.Equal(LesDeux, TempsSeul.Concat(DateSeule))
    End Sub

    <Fact>
    Public Sub Enregistrements_ClicSurEnTeteTrie_TriEtLargeursReprisALaReouverture()
        Dim Grille As Controles.DataGridView = _Fenetre.dgvEnregistrementsFiltres
        Dim CliquerEnTete = Sub(Nom As String)
                                Dim Cellule As Rectangle = Grille.GetCellDisplayRectangle(Grille.Columns(Nom).Index, -1, False)
                                Cliquer(Grille, New Point(Cellule.X + Cellule.Width \ 2, Cellule.Y + Cellule.Height \ 2))
                            End Sub
        ' Triée par date croissante à l'ouverture : un clic inverse l'ordre, un autre le rétablit.
        CliquerEnTete("DateHeure")
        Assert.Equal("DateHeure DESC", _Fenetre.Parametres.TrierEnregistrement)
        Assert.Equal(SortOrder.Descending, Grille.Columns("DateHeure").HeaderCell.SortGlyphDirection)
        Assert.Equal(_Debut.AddMilliseconds(700).ToString("dd/MM/yyyy HH:mm:ss.fff"), Grille.Rows(0).Cells("DateHeure").Value)
        CliquerEnTete("DateHeure")
        Assert.Equal("DateHeure ASC", _Fenetre.Parametres.TrierEnregistrement)
        Assert.Equal(_Debut.AddMilliseconds(200).ToString("dd/MM/yyyy HH:mm:ss.fff"), Grille.Rows(0).Cells("DateHeure").Value)

        ' Par transpondeur, décroissant au deuxième clic ; la date perd sa flèche.
        CliquerEnTete("Numero")
        CliquerEnTete("Numero")
        Assert.Equal("Transpondeur DESC", _Fenetre.FichierCamera.Tri)
        Assert.Equal(SortOrder.None, Grille.Columns("DateHeure").HeaderCell.SortGlyphDirection)
        Grille.Columns("Temps").Width = 150

        RepondreMessage(AddressOf _Fenetre.tsmiQuitter.PerformClick, "Yes")
        Dim Fenetre As FormMain = Principale
        Fenetre.Show()
        Assert.Equal(SortOrder.Descending, Fenetre.dgvEnregistrementsFiltres.Columns("Numero").HeaderCell.SortGlyphDirection)
        Assert.Equal("Transpondeur DESC", Fenetre.Parametres.TrierEnregistrement)
        Assert.Equal("Transpondeur DESC", Fenetre.FichierCamera.Tri)
        Assert.Equal(150, Fenetre.dgvEnregistrementsFiltres.Columns("Temps").Width)
    End Sub

    <Fact>
    Public Sub SignetsExporter_ImagesSelectionneesEnJpegAvecLaDateIncrustee()
        Dim Dossier As String = IO.Path.Combine(_Dossier, "jpeg")
        IO.Directory.CreateDirectory(Dossier)
        _Fenetre.FichierCamera.ModifierSignet(_Debut.AddMilliseconds(900), Flag.Signet)
        _Fenetre.dgvEnregistrementsFiltres.Rows(0).Selected = True
        _Fenetre.dgvEnregistrementsFiltres.Rows(2).Selected = True
        _Fenetre.tsmiAfficherTempsEcouleSurImage.PerformClick()

        _Fenetre.FolderBrowserDialog.SelectedPath = Dossier
        Dialoguer(Of Form)(AddressOf _Fenetre.tsmiSignetExporter.PerformClick,
                           Sub(Choix) CType(Choix.AcceptButton, Button).PerformClick())
        ' Sous Mono, la grille libérée avec des lignes sélectionnées lève SelectionChanged, qui lirait
        ' le fichier déjà fermé.
        _Fenetre.dgvEnregistrementsFiltres.ClearSelection()

        Assert.Equal({"2026_12_15 10_00_00_200 - 00_00_00_200 - 3.jpg", "2026_12_15 10_00_00_900 - 00_00_00_900 - 10.jpg"},
                     IO.Directory.GetFiles(Dossier).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f))
        ' Le texte blanc (police de 16 pixels) n'est que sur la dernière ligne du bandeau : la date.
        For Each Fichier As String In IO.Directory.GetFiles(Dossier)
            Using Image As New Bitmap(Fichier)
                Dim Lignes As Integer() = LignesBlanches(Image)
                Assert.NotEmpty(Lignes)
                Assert.All(Lignes, Sub(y) Assert.InRange(y, Image.Height - 20, Image.Height - 1))
            End Using
        Next
    End Sub

    ''' <summary>Lignes de l'image qui ont un pixel blanc : le texte incrusté.</summary>
    Private Shared Function LignesBlanches(Image As Bitmap) As Integer()
        Return Enumerable.Range(0, Image.Height).Where(
            Function(y) Enumerable.Range(0, Image.Width).Any(Function(x) Image.GetPixel(x, y).GetBrightness() > 0.9F)).ToArray()
    End Function

End Class
