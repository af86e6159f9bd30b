Imports System.Drawing.Imaging

''' <summary>
''' Conversions, découpe, redimensionnement, tailles d'impression et niveaux de gris de Fonctions.Image.
''' </summary>
Public Class ImageTests

    ''' <summary>Image de Largeur x Hauteur dont chaque pixel (X, Y) a sa propre couleur.</summary>
    Private Function Mire(Largeur As Integer, Hauteur As Integer) As Bitmap
        Dim Resultat As New Bitmap(Largeur, Hauteur, PixelFormat.Format32bppArgb)
        For X As Integer = 0 To Largeur - 1
            For Y As Integer = 0 To Hauteur - 1
                Resultat.SetPixel(X, Y, Color.FromArgb(255, X * 40 Mod 256, Y * 40 Mod 256, 100))
            Next
        Next
        Return Resultat
    End Function

    <Fact>
    Public Sub ConvertirByteEtBitmap_AllerRetourEtDecoupe()
        Dim Octets As Byte() = Fonctions.Image.ConvertirByte(Mire(5, 4), ImageFormat.Png)

        Dim Relue As Bitmap = Fonctions.Image.ConvertirBitmap(Octets)
        Assert.Equal(New Size(5, 4), Relue.Size)
        Assert.Equal(Color.FromArgb(255, 160, 120, 100), Relue.GetPixel(4, 3))

        ' Sans rectangle, l'image entière ; avec, la découpe commence à son coin.
        Assert.Equal(New Size(5, 4), Fonctions.Image.ConvertirBitmapClone(Octets, Nothing).Size)
        Dim Decoupe As Bitmap = Fonctions.Image.ConvertirBitmapClone(Octets, New Rectangle(2, 1, 3, 2))
        Assert.Equal(New Size(3, 2), Decoupe.Size)
        Assert.Equal(Color.FromArgb(255, 80, 40, 100), Decoupe.GetPixel(0, 0))
        Assert.Equal(Color.FromArgb(255, 160, 80, 100), Decoupe.GetPixel(2, 1))

        ' Aucune image, un contenu vide, illisible ou un rectangle hors de l'image : Nothing.
        Assert.Null(Fonctions.Image.ConvertirByte(Nothing, ImageFormat.Png))
        Assert.Null(Fonctions.Image.ConvertirBitmap(Nothing))
        Assert.Null(Fonctions.Image.ConvertirBitmap(New Byte() {}))
        Assert.Null(Fonctions.Image.ConvertirBitmap(New Byte() {1, 2, 3}))
        Assert.Null(Fonctions.Image.ConvertirBitmapClone(Octets, New Rectangle(4, 3, 5, 5)))

        ' Un JPEG à 300 DPI (densité de son en-tête JFIF) garde sa résolution, en octets comme par fichier.
        Dim Jpeg As Byte() = Fonctions.Image.ConvertirByte(Mire(5, 4), ImageFormat.Jpeg)
        Jpeg(13) = 1 : Jpeg(14) = 1 : Jpeg(15) = 44 : Jpeg(16) = 1 : Jpeg(17) = 44
        Assert.Equal(300.0F, Fonctions.Image.ConvertirBitmap(Jpeg).HorizontalResolution)
        Dim Fichier As String = IO.Path.GetTempFileName()
        IO.File.WriteAllBytes(Fichier, Jpeg)
        Assert.Equal(300.0F, Fonctions.Image.Lire(Fichier).HorizontalResolution)
        IO.File.Delete(Fichier)
    End Sub

    <Fact>
    Public Sub Redimensionner_AvecProportionsNAgranditJamais_SansProportionsPrendLaTailleDemandee()
        Assert.Equal(New Size(10, 5), Fonctions.Image.Redimensionner(Mire(40, 20), New Size(10, 10)).Size)
        Assert.Equal(New Size(5, 10), Fonctions.Image.Redimensionner(Mire(20, 40), New Size(10, 10)).Size)
        Assert.Equal(New Size(8, 6), Fonctions.Image.Redimensionner(Mire(8, 6), New Size(100, 100)).Size)
        Assert.Equal(New Size(100, 50), Fonctions.Image.Redimensionner(Mire(8, 6), New Size(100, 50), False).Size)
        ' Une image à palette (GIF 8 bits) aussi.
        Assert.Equal(New Size(10, 5), Fonctions.Image.Redimensionner(New Bitmap(40, 20, PixelFormat.Format8bppIndexed), New Size(10, 10)).Size)
    End Sub

    <Fact>
    Public Sub TaillesDImpression_EnCentimetresEtEnPouces()
        ' 10 cm à 300 DPI : 300 x 10 / 2,54 = 1181,1 pixels.
        Assert.Equal(New Size(1181, 600), Fonctions.Image.ObtenirTaillePixel(300, New SizeF(10, 5.08F), True))
        Assert.Equal(New Size(600, 450), Fonctions.Image.ObtenirTaillePixel(300, New SizeF(2, 1.5F), False))

        Dim Centimetres As SizeF = Fonctions.Image.ObtenirTailleImpression(300, New Size(1181, 600), True)
        Assert.Equal(10.0, Centimetres.Width, 2)
        Assert.Equal(5.08, Centimetres.Height, 2)
        Assert.Equal(New SizeF(2, 1.5F), Fonctions.Image.ObtenirTailleImpression(300, New Size(600, 450), False))

        ' Seule la largeur compte ; une largeur d'impression nulle déborde.
        Assert.Equal(300, Fonctions.Image.ObtenirResolution(New Size(1181, 1), New SizeF(10, 99), True))
        Assert.Equal(300, Fonctions.Image.ObtenirResolution(New Size(600, 1), New SizeF(2, 99), False))
        Assert.Throws(Of OverflowException)(Function() Fonctions.Image.ObtenirResolution(New Size(600, 1), New SizeF(0, 1), False))
    End Sub

    <Fact>
    Public Sub NiveauGrisEtContraste_PoidsDeLaLuminance()
        Dim Source As New Bitmap(2, 1, PixelFormat.Format32bppArgb)
        Source.SetPixel(0, 0, Color.FromArgb(255, 255, 0, 0))
        Source.SetPixel(1, 0, Color.FromArgb(128, 0, 255, 0))
        Dim Gris As Bitmap = Fonctions.Image.ConvertirNiveauGris(Source)

        ' Rouge : 0,3 x 255 = 76,5 ; vert : 0,59 x 255 = 150,5 ; l'alpha est gardé.
        For Each Cas In {(Pixel:=Gris.GetPixel(0, 0), Niveau:=76, Alpha:=255), (Pixel:=Gris.GetPixel(1, 0), Niveau:=150, Alpha:=128)}
            Assert.InRange(CInt(Cas.Pixel.R), Cas.Niveau - 1, Cas.Niveau + 1)
            Assert.Equal(Cas.Pixel.R, Cas.Pixel.G)
            Assert.Equal(Cas.Pixel.R, Cas.Pixel.B)
            Assert.InRange(CInt(Cas.Pixel.A), Cas.Alpha - 1, Cas.Alpha)
        Next

        ' Texte blanc sur une couleur de luminance 128 ou moins.
        Assert.True(Fonctions.Image.CouleurContrasteEstBlanche(Color.Black))
        Assert.True(Fonctions.Image.CouleurContrasteEstBlanche(Color.FromArgb(128, 128, 128)))
        Assert.False(Fonctions.Image.CouleurContrasteEstBlanche(Color.FromArgb(129, 129, 129)))
        Assert.False(Fonctions.Image.CouleurContrasteEstBlanche(Color.Yellow))
        Assert.True(Fonctions.Image.CouleurContrasteEstBlanche(Color.Blue))
    End Sub

End Class
