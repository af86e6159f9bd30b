#Region " Imports "

Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

#End Region

Namespace Fonctions
''' <summary>
''' Serializable. Bitmap is excluded from XML and is carried through BitmapBase64 as PNG instead.
''' </summary>
<Serializable()> Public Class Image

#Region " Variables "

    Private _Bitmap As Bitmap
    Public Coordonnees As PointF
    Public Taille As Size
    Public Resolution As Integer
    Public ModeImage As Integer
    Public Chemin As String

#End Region

#Region " Propriétés "

    ''' <summary>
    ''' Setting this updates Taille and Resolution; setting Nothing also clears Chemin.
    ''' </summary>
    <Xml.Serialization.XmlIgnore> Public Property Bitmap() As Bitmap
        Get
            Return _Bitmap
        End Get
        Set(ByVal Valeur As Bitmap)
            _Bitmap = Valeur

            MemoriserInfoBitmap()
        End Set
    End Property

    ''' <summary>
    ''' Sauvegarde/Obtien l'image au format Base 64 d'une image.
    ''' </summary>
    Public Property BitmapBase64() As String
        Get
            Try
                ' Always encoded as PNG, whatever the extension of Chemin. Without a bitmap,
                ' ToBase64String(Nothing) throws and Nothing is returned.
                Return Convert.ToBase64String(ConvertirByte(Bitmap, ImageFormat.Png))
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
        Set(ByVal Valeur As String)
            Dim Image As Bitmap = Nothing

            Try
                Image = ConvertirBitmap(Convert.FromBase64String(Valeur))

                If Image IsNot Nothing Then
                    ' Stores a copy, because the decoded image is disposed in the Finally block.
                    Bitmap = New Bitmap(Image)
                Else
                    Bitmap = Nothing
                End If
            Catch ex As Exception
                Bitmap = Nothing
            Finally
                If Image IsNot Nothing Then
                    Image.Dispose()
                End If
            End Try
        End Set
    End Property

#End Region

#Region " Constructeurs "

    Public Sub New()
        ' Assigned through the property, so Taille becomes Empty and Resolution becomes 96.
        Bitmap = Nothing
        Chemin = ""
        ModeImage = 4
        Coordonnees = PointF.Empty
    End Sub

    Public Sub New(ByVal Fichier As String)
        Me.New()

        Bitmap = Lire(Fichier)
        ' Chemin is kept only when the file actually loaded.
        If Bitmap IsNot Nothing Then Chemin = Fichier
    End Sub

#End Region

#Region " Fonctions "

    ''' <summary>
    ''' Libère la mémoire occuper par l'image.
    ''' </summary>
    Public Sub LibererRessource()
        ' Libère la mémoire occuper par l'image
        If Bitmap IsNot Nothing Then
            Bitmap.Dispose()
            ' Assigning through the property also resets Taille, Resolution and Chemin.
            Bitmap = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Mémorise les informations relative à l'image temporaire, pour qu'ils soit accessible.
    ''' </summary>
    Private Sub MemoriserInfoBitmap()
        If Bitmap IsNot Nothing Then
            Taille = Bitmap.Size
            Resolution = CInt(Bitmap.HorizontalResolution)
        Else
            Taille = Size.Empty
            Resolution = 96
            Chemin = ""
        End If
    End Sub

    ''' <summary>
    ''' Clone et retourne l'image actuelle.
    ''' </summary>
    Public Function Clone() As Image
        ' MemberwiseClone shares the Bitmap, so it is replaced by a clone; disposing one copy then
        ' leaves the other intact. A Nothing Bitmap throws here.
        Dim NouvelleImage As Image = CType(MemberwiseClone(), Image)
        NouvelleImage.Bitmap = CType(Bitmap.Clone(), Bitmap)
        Return NouvelleImage
    End Function

    ''' <summary>
    ''' Obtient le format d'une image selon son extension.
    ''' </summary>
    ''' <param name="Fichier">Nom du fichier image ou l'extension de l'image.</param>
    Private Function ObtenirFormatImage(ByVal Fichier As String) As ImageFormat
        ' A missing or unknown extension maps to PNG.
        Dim Extension As String = Path.GetExtension(Fichier).ToLowerInvariant()

        Select Case Extension
            Case ".jpg", ".jpeg"
                Return Imaging.ImageFormat.Jpeg
            Case ".bmp"
                Return Imaging.ImageFormat.Bmp
            Case ".gif"
                Return Imaging.ImageFormat.Gif
            Case Else
                Return Imaging.ImageFormat.Png
        End Select
    End Function

    ''' <summary>
    ''' Converti une image en contenu binaire selon le format spécifié.
    ''' </summary>
    ''' <param name="Image">Image à convertir.</param>
    ''' <param name="FormatImage">Format de l'image.</param>
    Public Shared Function ConvertirByte(ByVal Image As Bitmap, ByVal FormatImage As ImageFormat) As Byte()
        If Image IsNot Nothing Then
            Using Flux As New MemoryStream()
                Image.Save(Flux, FormatImage)
                Return Flux.ToArray()
            End Using
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Converti un contenu binaire en objet Bitmap.
    ''' </summary>
    ''' <param name="Octets">Contenu de l'image à convertir.</param>
    Public Shared Function ConvertirBitmap(ByVal Octets As Byte()) As Bitmap
        Dim ImageOriginale As Bitmap
        Dim ImageNouvelle As Bitmap = Nothing

        Try
            ' An empty array returns Nothing. A Nothing array throws, the exception is caught, and
            ' Nothing is returned.
            If Octets.Length Then
                Using Flux As New MemoryStream(Octets)
                    ' Créer une image sans modifier le flux de données
                    ImageOriginale = New Bitmap(Flux)
                    ' A Bitmap read from a stream needs that stream for its lifetime. This copy is
                    ' independent of the stream, which is disposed at End Using.
                    ImageNouvelle = New Bitmap(ImageOriginale)
                    ' The copy keeps the image's resolution, where the image gives one.
                    If ImageOriginale.HorizontalResolution > 0 Then ImageNouvelle.SetResolution(ImageOriginale.HorizontalResolution, ImageOriginale.VerticalResolution)

                    ImageOriginale.Dispose()
                End Using
            End If
        Catch ex As Exception
        End Try

        Return ImageNouvelle
    End Function

    ''' <summary>
    ''' Converti un contenu binaire en objet Bitmap en spécifiant le rectangle à couper de l'image (immense mémoire).
    ''' </summary>
    ''' <param name="Octets">Contenu de l'image à convertir.</param>
    ''' <param name="RectangleImage">Rectangle de l'image à coupé.</param>
    Public Shared Function ConvertirBitmapClone(ByVal Octets As Byte(), Optional ByVal RectangleImage As Rectangle = Nothing) As Bitmap
        Dim ImageOriginale As Bitmap
        Dim ImageCopier As Bitmap = Nothing

        Try
            If Octets.Length Then
                Using Flux As New MemoryStream(Octets)
                    ' Créer une image sans modifier le flux de données
                    ImageOriginale = New Bitmap(Flux)

                    ' Vérifie la dimension de l'image à copier
                    If RectangleImage = Nothing OrElse RectangleImage.Width = 0 OrElse RectangleImage.Height = 0 Then
                        RectangleImage = New Rectangle(0, 0, ImageOriginale.Width, ImageOriginale.Height)
                    End If

                    ' Copier l'image en mémoire
                    ImageCopier = ImageOriginale.Clone(RectangleImage, ImageOriginale.PixelFormat)

                    ImageOriginale.Dispose()
                End Using
            End If
        Catch ex As Exception
        End Try

        Return ImageCopier
    End Function

    ''' <summary>
    ''' Sauvegarde l'image actuelle à un fichier physique.
    ''' </summary>
    ''' <param name="Fichier">Nom du fichier où écrire l'image.</param>
    Public Shared Sub Ecrire(ByVal Fichier As String, ByVal Image As Bitmap, ByVal FormatImage As ImageFormat)
        If Image IsNot Nothing Then Image.Save(Fichier, FormatImage)
    End Sub

    ''' <summary>
    ''' Lis le fichier et spécifie le chemin physique pour ouvrir le fichier. 
    ''' Toute fois, le terme ouvrir n'est pas verrouillé.
    ''' </summary>
    ''' <param name="Fichier">Nom du fichier image.</param>
    Public Shared Function Lire(ByVal Fichier As String) As Bitmap
        Dim ImageOriginale As Bitmap = Nothing
        Dim ImageNouvelle As Bitmap = Nothing

        Try
            ' A missing file returns Nothing without a trace; only load errors are traced.
            If System.IO.File.Exists(Fichier) Then
                ImageOriginale = New Bitmap(Fichier)
                ' Copying and then disposing the original releases the file lock, so the file can
                ' be overwritten while the image is in use.
                ImageNouvelle = New Bitmap(ImageOriginale)
                ' The copy keeps the file's resolution, where the file gives one.
                If ImageOriginale.HorizontalResolution > 0 Then ImageNouvelle.SetResolution(ImageOriginale.HorizontalResolution, ImageOriginale.VerticalResolution)
            End If
        Catch ex As Exception
            TraceApp.Ecrire(ex)
        Finally
            If ImageOriginale IsNot Nothing Then ImageOriginale.Dispose()
        End Try

        Return ImageNouvelle
    End Function

    ''' <summary>
    ''' Retourne la taille en pixel d'une feuillet selon la taille d'impression en centimètre.
    ''' </summary>
    ''' <param name="Resolution">Résolution du feuillet en DPI.</param>
    ''' <param name="TailleImpression">Taille du feuillet à imprimer.</param>
    ''' <param name="UniteCm">Retourne une valeur indiquant si la taille du feuillet est en cm (sinon convertie en pouce).</param>
    Public Shared Function ObtenirTaillePixel(ByVal Resolution As Integer, ByVal TailleImpression As SizeF, ByVal UniteCm As Boolean) As Size
        Dim Echelle As Single

        If UniteCm Then
            ' There are 2.54 cm per inch. At 300 DPI, 10 cm gives 300 × 10 / 2.54 = 1181.1, which
            ' rounds to 1181 px.
            Echelle = 2.54
        Else
            Echelle = 1
        End If

        Return New Size(
            CInt(Resolution * (TailleImpression.Width / Echelle)),
            CInt(Resolution * (TailleImpression.Height / Echelle)))
    End Function

    ''' <summary>
    ''' Retourne la taille en centimètre d'une feuillet selon la taille d'une feuillet en pixel.
    ''' </summary>
    ''' <param name="Resolution">Résolution du feuillet en DPI.</param>
    ''' <param name="TaillePixel">Taille du feuillet en pixel.</param>
    ''' <param name="UniteCm">Retourne une valeur indiquant si la taille du feuillet est en cm (sinon convertie en pouce).</param>
    Public Shared Function ObtenirTailleImpression(ByVal Resolution As Integer, ByVal TaillePixel As Size, ByVal UniteCm As Boolean) As SizeF
        Dim Echelle As Single

        If UniteCm Then
            Echelle = 2.54
        Else
            Echelle = 1
        End If

        ' The inverse of ObtenirTaillePixel: 1181 px at 300 DPI gives 3.937 in, which is about
        ' 10.0 cm.
        Return New SizeF(
            CSng(TaillePixel.Width / Resolution * Echelle),
            CSng(TaillePixel.Height / Resolution * Echelle))
    End Function

    ''' <summary>
    ''' Retourne la taille (la hauteur ne peut varier à cause de la résolution qui est identique pour chacun des axes).
    ''' </summary>
    ''' <param name="TaillePixel">Taille en pixel du feuillet.</param>
    ''' <param name="TailleImpression">Taille d'impression en centimètre du feuillet.</param>
    ''' <param name="UniteCm">Retourne une valeur indiquant si la taille du feuillet est en cm (sinon convertie en pouce).</param>
    Public Shared Function ObtenirResolution(ByVal TaillePixel As Size, ByVal TailleImpression As SizeF, ByVal UniteCm As Boolean) As Integer
        Dim Echelle As Single

        If UniteCm Then
            Echelle = 2.54
        Else
            Echelle = 1
        End If
        ' Only the width is used. A zero print width makes the division infinite, and CInt throws
        ' OverflowException.
        Return CInt(TaillePixel.Width / (TailleImpression.Width / Echelle))
    End Function

    ''' <summary>
    ''' Redimensionne une image tout en conservant les proportions.
    ''' </summary>
    ''' <param name="Bitmap">Image à redimensionner.</param>
    ''' <param name="Dimension">Dimension de toutes les images.</param>
    ''' <param name="ConserverProportions">Redimensionnement proportionnel à l'image.</param>
    ''' <param name="Interpolation">Méthode d'interpolation.</param>
    Public Shared Function Redimensionner(ByVal Bitmap As Bitmap, ByVal Dimension As Size, Optional ByVal ConserverProportions As Boolean = True, Optional ByVal Interpolation As InterpolationMode = InterpolationMode.Default) As Bitmap
        Dim RatioW As Single
        Dim RatioH As Single
        Dim ImageCopie As Bitmap
        Dim Crayon As Graphics

        ' Vérifie si les proportions doivent être conserver
        If ConserverProportions Then

            ' Récupère la proportion
            RatioW = CSng(Bitmap.Width / Dimension.Width)
            ' A ratio above 1 means the source is larger than the target on that axis. For
            ' 4000x3000 into 800x800, RatioW = 5 and RatioH = 3.75. Dividing by the larger ratio,
            ' 5, gives 800x600, so both sides fit. Images that already fit keep their size and are
            ' never enlarged.
            RatioH = CSng(Bitmap.Height / Dimension.Height)

            If (RatioW > 1 OrElse RatioH > 1) Then
                ' Si les ratios sont plus grand que 1, changer les valeurs
                If RatioW >= RatioH Then
                    ' Ratio = plus petit ratio
                    Dimension.Width = CInt(Bitmap.Width / RatioW)
                    Dimension.Height = CInt(Bitmap.Height / RatioW)
                Else
                    ' Ratio = plus petit ratio
                    Dimension.Width = CInt(Bitmap.Width / RatioH)
                    Dimension.Height = CInt(Bitmap.Height / RatioH)
                End If
            Else
                ' Dimension de l'image
                Dimension = Bitmap.Size
            End If
        End If

        ' ImageCopie = Nouvelle image redimensionner
        ' Graphics.FromImage throws for indexed pixel formats, such as an 8-bit GIF, so such an
        ' image is copied in 32 bits.
        ImageCopie = New Bitmap(Dimension.Width, Dimension.Height, If((Bitmap.PixelFormat And PixelFormat.Indexed) <> 0, PixelFormat.Format32bppArgb, Bitmap.PixelFormat))
        ' Redimensionne l'image transparente
        If System.Drawing.Image.GetPixelFormatSize(Bitmap.PixelFormat) = 32 Then ImageCopie.MakeTransparent()
        Crayon = Graphics.FromImage(ImageCopie)
        ' Déclare le mode d'interpolation
        Crayon.InterpolationMode = Interpolation
        ' Redimensione l'image 
        Crayon.DrawImage(Bitmap, 0, 0, ImageCopie.Width, ImageCopie.Height)
        ' Libère la mémoire
        Crayon.Dispose()

        ' RETOUR : Retourne l'image redimensionnée 
        Return (ImageCopie)
    End Function

    ''' <summary>
    ''' Indique si la couleur spécifiée est assez sombre pour qu'elle ait une couleur de contraste blanc par-dessus.
    ''' </summary>
    ''' <param name="Couleur">Couleur pour laquelle calculer la couleur de contraste.</param>
    Public Shared Function CouleurContrasteEstBlanche(ByVal Couleur As Color) As Boolean
        ' Luma weights 0.3/0.59/0.11. Pure white gives 255, so black text; a grey of 128 gives
        ' 128, so white text.
        Return (Couleur.R * 0.3 + Couleur.G * 0.59 + Couleur.B * 0.11) <= 128
    End Function

    ''' <summary>
    ''' Retourne une image en niveau de gris.
    ''' </summary>
    ''' <param name="Image">Image à convertir.</param>
    Public Shared Function ConvertirNiveauGris(ByVal Image As System.Drawing.Image) As Bitmap
        Dim ImageResultat As Bitmap
        Dim Crayon As Graphics
        Dim Attributs As ImageAttributes
        Dim Matrice As ColorMatrix

        ' The output is 32bppArgb whatever the source format.
        ImageResultat = New Bitmap(Image.Width, Image.Height)
        Crayon = Graphics.FromImage(ImageResultat)
        ' Each row is an input component. R, G and B all receive 0.3R + 0.59G + 0.11B, the same
        ' weights as CouleurContrasteEstBlanche. Alpha is copied unchanged.
        Matrice = New ColorMatrix(New Single()() {New Single() {0.3F, 0.3F, 0.3F, 0, 0},
                                                   New Single() {0.59F, 0.59F, 0.59F, 0, 0},
                                                   New Single() {0.11F, 0.11F, 0.11F, 0, 0},
                                                   New Single() {0, 0, 0, 1, 0},
                                                   New Single() {0, 0, 0, 0, 1}})

        Attributs = New ImageAttributes()
        Attributs.SetColorMatrix(Matrice)
        Crayon.DrawImage(Image, New Rectangle(0, 0, Image.Width, Image.Height), 0, 0, Image.Width, Image.Height, GraphicsUnit.Pixel, Attributs)
        Attributs.Dispose()
        Crayon.Dispose()

        Return ImageResultat
    End Function

#End Region

End Class
End Namespace
