Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports Syvivex.Fonctions

Namespace Controles
''' <summary>
''' Grille dont les colonnes viennent d'un modèle (Colonne), enregistré en XML avec les largeurs
''' choisies par l'utilisateur, et qui colore les lignes paires et impaires.
''' </summary>
Public Class DataGridView
    Inherits System.Windows.Forms.DataGridView

    Private Shared ReadOnly IMAGE_VIDE As New Bitmap(1, 1)

    Public Enum EnumTypeColonne
        Texte
        Image
    End Enum

    ''' <summary>
    ''' Modèle d'une colonne. Le fichier garde le nom, le type, l'alignement et la largeur ; le
    ''' texte d'en-tête, qui dépend de la langue, n'y est pas écrit.
    ''' </summary>
    Public Class Colonne
        Public Nom As String
        <XmlIgnore> Public Texte As String
        Public TypeColonne As EnumTypeColonne = EnumTypeColonne.Texte
        Public Alignement As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet
        ''' <summary>Largeur en pixels ; 0 garde la largeur par défaut de la grille.</summary>
        Public Largeur As Integer = 0

        ''' <summary>Utilisé par la désérialisation XML.</summary>
        Public Sub New()
        End Sub

        Public Sub New(Nom As String)
            Me.Nom = Nom
            Texte = Nom
        End Sub
    End Class

    ''' <summary>Avec True, seuls des traits verticaux séparent les cellules ; sinon aucun trait.</summary>
    Public Property ColonnesVerticales As Boolean
        Get
            Return CellBorderStyle = DataGridViewCellBorderStyle.SingleVertical
        End Get
        Set(value As Boolean)
            CellBorderStyle = If(value, DataGridViewCellBorderStyle.SingleVertical, DataGridViewCellBorderStyle.None)
        End Set
    End Property

    ''' <summary>Fond des lignes 0, 2, 4...</summary>
    Public Property CouleurLignesPaires As Color
        Get
            Return RowsDefaultCellStyle.BackColor
        End Get
        Set(value As Color)
            RowsDefaultCellStyle.BackColor = value
        End Set
    End Property

    ''' <summary>Fond des lignes 1, 3, 5...</summary>
    Public Property CouleurLignesImpaires As Color
        Get
            Return AlternatingRowsDefaultCellStyle.BackColor
        End Get
        Set(value As Color)
            AlternatingRowsDefaultCellStyle.BackColor = value
        End Set
    End Property

    ''' <summary>Rend réglable depuis le concepteur le double tampon de Control (Protected).</summary>
    Public Shadows Property DoubleBuffered As Boolean
        Get
            Return MyBase.DoubleBuffered
        End Get
        Set(value As Boolean)
            MyBase.DoubleBuffered = value
        End Set
    End Property

    ''' <summary>
    ''' Options du concepteur ; le programme les laisse à False, valeur sans effet sur la grille.
    ''' </summary>
    Public Property EmpecherSelectionCellule As Boolean
    Public Property EmpecherSelectionLignesSansTag As Boolean
    Public Property ForcerRafraichissement As Boolean

    ''' <summary>Lit un modèle de colonnes ; Nothing si le fichier n'existe pas ou ne se lit pas.</summary>
    Public Function LireColonnes(Fichier As String) As Colonne()
        Return CType(SerialiserXml.Lire(Fichier, GetType(Colonne())), Colonne())
    End Function

    ''' <summary>Écrit les colonnes actuelles, dans l'ordre d'affichage, avec leur largeur.</summary>
    Public Sub EcrireColonnes(Fichier As String)
        Dim Colonnes As New List(Of Colonne)
        For Each ColonneGrille As DataGridViewColumn In Columns.Cast(Of DataGridViewColumn)().OrderBy(Function(c) c.DisplayIndex)
            Dim Modele As New Colonne(ColonneGrille.Name)
            If TypeOf ColonneGrille Is DataGridViewImageColumn Then Modele.TypeColonne = EnumTypeColonne.Image
            Modele.Alignement = ColonneGrille.DefaultCellStyle.Alignment
            Modele.Largeur = ColonneGrille.Width
            Colonnes.Add(Modele)
        Next
        SerialiserXml.Ecrire(Fichier, Colonnes.ToArray())
    End Sub

    ''' <summary>
    ''' Remplace les colonnes de la grille : une colonne texte ou image par modèle, nommée Nom (pour
    ''' Columns("Nom")), titrée Texte, triée par le programme (SortMode Programmatic).
    ''' </summary>
    Public Sub AjouterColonnes(Colonnes As Colonne())
        Columns.Clear()
        For Each Modele As Colonne In Colonnes
            Dim ColonneGrille As DataGridViewColumn
            If Modele.TypeColonne = EnumTypeColonne.Image Then
                ColonneGrille = New DataGridViewImageColumn()
            Else
                ColonneGrille = New DataGridViewTextBoxColumn()
            End If
            ColonneGrille.Name = Modele.Nom
            ColonneGrille.HeaderText = Modele.Texte
            ColonneGrille.DefaultCellStyle.Alignment = Modele.Alignement
            If Modele.Largeur > 0 Then ColonneGrille.Width = Modele.Largeur
            ColonneGrille.SortMode = DataGridViewColumnSortMode.Programmatic
            Columns.Add(ColonneGrille)
        Next
    End Sub

    ''' <summary>Index des lignes sélectionnées, en ordre croissant.</summary>
    Public Function ObtenirIndexLignesSelectionnees() As Integer()
        Return SelectedRows.Cast(Of DataGridViewRow)().Select(Function(l) l.Index).OrderBy(Function(i) i).ToArray()
    End Function

    ''' <summary>
    ''' Une cellule image sans valeur reste vide au lieu de montrer l'image "manquante" (Mono ne
    ''' tient pas compte de NullValue, d'où une image transparente).
    ''' </summary>
    Protected Overrides Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
        MyBase.OnCellFormatting(e)
        If e.Value Is Nothing AndAlso TypeOf Columns(e.ColumnIndex) Is DataGridViewImageColumn Then
            e.Value = IMAGE_VIDE
            e.FormattingApplied = True
        End If
    End Sub

End Class
End Namespace
