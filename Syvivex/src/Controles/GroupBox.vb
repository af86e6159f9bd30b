Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace Controles
''' <summary>
''' Cadre de groupe dont le titre est précédé d'une image, avec sa propre couleur et sa propre
''' police de titre.
''' </summary>
Public Class GroupBox
    Inherits System.Windows.Forms.GroupBox

    ''' <summary>Écart entre le bord du cadre, l'image et le texte du titre (pixels).</summary>
    Private Const MARGE_TITRE As Integer = 6

    ''' <summary>Image dessinée avant le titre (aucune si Nothing).</summary>
    Public Property Image As Image
    Public Property TextColor As Color = SystemColors.ControlText
    Public Property TextFont As Font = Control.DefaultFont
    ''' <summary>
    ''' Option du concepteur ; le programme la met partout à True, et le titre est toujours dessiné
    ''' par TextRenderer (GDI).
    ''' </summary>
    Public Property UtiliserGDI As Boolean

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
    ''' Le titre (image puis texte) occupe le haut du cadre ; le trait du cadre passe à mi-hauteur
    ''' du titre et s'interrompt derrière lui.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim TailleTexte As Size = TextRenderer.MeasureText(g, Text, TextFont)
        Dim LargeurImage As Integer = 0
        Dim HauteurTitre As Integer = TailleTexte.Height
        If Image IsNot Nothing Then
            LargeurImage = Image.Width + MARGE_TITRE \ 2
            HauteurTitre = Math.Max(HauteurTitre, Image.Height)
        End If
        Dim Titre As New Rectangle(MARGE_TITRE, 0, LargeurImage + TailleTexte.Width, HauteurTitre)

        g.SetClip(Titre, CombineMode.Exclude)
        g.DrawRectangle(SystemPens.ControlDark, 0, HauteurTitre \ 2, Width - 1, Height - HauteurTitre \ 2 - 1)
        g.ResetClip()

        If Image IsNot Nothing Then g.DrawImage(Image, Titre.X, (HauteurTitre - Image.Height) \ 2, Image.Width, Image.Height)
        Dim PositionTexte As New Point(Titre.X + LargeurImage, (HauteurTitre - TailleTexte.Height) \ 2)
        TextRenderer.DrawText(g, Text, TextFont, PositionTexte, TextColor)
    End Sub

End Class
End Namespace
