Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Syvivex.Controles

''' <summary>
''' Tests of the custom controls: PictureBox zoom and drawing, DataGridView column models and
''' selection, and the date and time input boxes.
''' </summary>
Public Class ControlesTests

    ''' <summary>Comme CameraPictureBox : dessine une marque en pixels de l'image après le dessin de base.</summary>
    Private Class BoiteMarquee
        Inherits Controles.PictureBox
        ''' <summary>
        ''' Position in image pixels, not control pixels.
        ''' </summary>
        Public Marque As Point
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' Drawn after the base paint in 1 x 1 units; at 400 % it must cover 4 x 4 pixels, so
            ' the base paint leaves a scaled and shifted Graphics for derived drawing.
            e.Graphics.FillRectangle(Brushes.Red, Marque.X, Marque.Y, 1, 1)
        End Sub
    End Class

    ''' <summary>Frappe au clavier (OnKeyPress) puis Entrée (OnKeyDown), comme le ferait l'utilisateur.</summary>
    Private Shared Sub Taper(Zone As Control, Texte As String, Optional Entree As Boolean = True)
        ' GetMethod on TextBox finds the inherited protected handlers, and Invoke calls the
        ' override on Zone, so ZoneSaisie and its subclasses see each key as typed.
        Dim Type As Type = GetType(TextBox)
        For Each Caractere As Char In Texte
            Type.GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Zone, {New KeyPressEventArgs(Caractere)})
        Next
        ' Enter through OnKeyDown is what makes ZoneSaisie read the text into Value.
        If Entree Then Type.GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Zone, {New KeyEventArgs(Keys.Enter)})
    End Sub

    <Fact>
    Public Sub PictureBox_ZoomDonneLaTailleDefilableEtResteDansSesBornes()
        Using Boite As New Controles.PictureBox(), Image As New Bitmap(200, 100)
            Dim Changements As New List(Of Integer)
            AddHandler Boite.ZoomChange, Sub(s) Changements.Add(Boite.Zoom)
            Boite.Image = Image

            Boite.Zoom = 150
            ' A 200 x 100 image at 150 % gives a 300 x 150 scroll area.
            Assert.Equal(New Size(300, 150), Boite.AutoScrollMinSize)
            ' La zone de zoom laisse taper 0 : le zoom reste positif pour les divisions par le zoom.
            Boite.Zoom = 0
            Boite.Zoom = 5000
            ' 0 is raised to 1 and 5000 lowered to 1000, and each change raises ZoomChange once
            ' with the clamped value; 1000 % of 200 x 100 is 2000 x 1000.
            Assert.Equal({150, 1, 1000}, Changements)
            Assert.Equal(New Size(2000, 1000), Boite.AutoScrollMinSize)

            Boite.Zoom = 100
            Boite.ZoomAvant()
            Assert.Equal(150, Boite.Zoom)
            Boite.ZoomArriere()
            Boite.ZoomArriere()
            ' From 100, one step in reaches 150 and two steps out reach 75.
            Assert.Equal(75, Boite.Zoom)
        End Using
    End Sub

    <Fact>
    Public Sub PictureBox_LeDessinDeriveEstEnPixelsDeLImage()
        Using Fenetre As New Form(), Boite As New BoiteMarquee(), Image As New Bitmap(100, 100)
            Using g As Graphics = Graphics.FromImage(Image)
                g.Clear(Color.Blue)
            End Using
            Boite.BackColor = Color.White
            Boite.AutoScroll = True
            Boite.Size = New Size(300, 200)
            Boite.Image = Image
            Fenetre.ClientSize = New Size(400, 300)
            Fenetre.Controls.Add(Boite)
            Fenetre.Show()

            ' Image plus petite que la zone : centrée, ex. (300 - 100) \ 2 = 100 et (200 - 100) \ 2 = 50.
            Boite.Marque = New Point(10, 20)
            Using Rendu As New Bitmap(Boite.Width, Boite.Height)
                Boite.DrawToBitmap(Rendu, New Rectangle(Point.Empty, Rendu.Size))
                ' The mark (10, 20) lands at (110, 70); (150, 100) falls inside the image, and
                ' (50, 100) left of it, on the white background.
                Assert.Equal(Color.Red.ToArgb(), Rendu.GetPixel(110, 70).ToArgb())
                Assert.Equal(Color.Blue.ToArgb(), Rendu.GetPixel(150, 100).ToArgb())
                Assert.Equal(Color.White.ToArgb(), Rendu.GetPixel(50, 100).ToArgb())
            End Using

            ' Zoom 400 % (400 x 400, plus grand que la zone) défilé de (100, 60) : le point (40, 30)
            ' de l'image tombe en (160 - 100, 120 - 60) et couvre 4 x 4 pixels.
            Boite.Zoom = 400
            Boite.AutoScrollPosition = New Point(100, 60)
            Boite.Marque = New Point(40, 30)
            Using Rendu As New Bitmap(Boite.Width, Boite.Height)
                Boite.DrawToBitmap(Rendu, New Rectangle(Point.Empty, Rendu.Size))
                ' The mark spans x 60 to 63 and y 60 to 63, so (61, 62) is red and (66, 62), just
                ' past it, is blue.
                Assert.Equal(Color.Red.ToArgb(), Rendu.GetPixel(61, 62).ToArgb())
                Assert.Equal(Color.Blue.ToArgb(), Rendu.GetPixel(66, 62).ToArgb())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DataGridView_ModeleDeColonnesEcritReluEtApplique()
        Dim Fichier As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".xml")
        Try
            Using Grille As New Controles.DataGridView()
                ' A missing model file yields Nothing.
                Assert.Null(Grille.LireColonnes(Fichier))
                Dim Type As New Controles.DataGridView.Colonne("Type")
                Type.TypeColonne = Controles.DataGridView.EnumTypeColonne.Image
                Type.Alignement = DataGridViewContentAlignment.MiddleCenter
                Grille.AjouterColonnes({Type, New Controles.DataGridView.Colonne("DateHeure")})
                ' La largeur choisie par l'utilisateur est gardée par le modèle.
                Grille.Columns("DateHeure").Width = 170
                Grille.EcrireColonnes(Fichier)
            End Using

            Using Grille As New Controles.DataGridView()
                Grille.Columns.Add("Ancienne", "Ancienne")
                ' Applying the model removes the "Ancienne" column added first, so the grid ends
                ' with the saved columns only.
                Grille.AjouterColonnes(Grille.LireColonnes(Fichier))

                Assert.Equal({"Type", "DateHeure"}, Grille.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.Name))
                Assert.IsType(Of DataGridViewImageColumn)(Grille.Columns("Type"))
                Assert.IsType(Of DataGridViewTextBoxColumn)(Grille.Columns("DateHeure"))
                Assert.Equal(DataGridViewContentAlignment.MiddleCenter, Grille.Columns("Type").DefaultCellStyle.Alignment)
                Assert.Equal(170, Grille.Columns("DateHeure").Width)
                ' Every restored column must be sorted by program, not by the grid.
                Assert.All(Grille.Columns.Cast(Of DataGridViewColumn)(), Sub(c) Assert.Equal(DataGridViewColumnSortMode.Programmatic, c.SortMode))
            End Using
        Finally
            File.Delete(Fichier)
        End Try
    End Sub

    <Fact>
    Public Sub DataGridView_IndexDesLignesSelectionnees()
        Using Fenetre As New Form(), Grille As New Controles.DataGridView()
            Grille.VirtualMode = True
            Grille.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Grille.AjouterColonnes({New Controles.DataGridView.Colonne("Numero")})
            Fenetre.Controls.Add(Grille)
            Fenetre.Show()
            ' In virtual mode the rows exist only through RowCount.
            Grille.RowCount = 5
            Grille.ClearSelection()

            Grille.Rows(1).Selected = True
            Grille.Rows(3).Selected = True
            ' The indexes come back in ascending row order.
            Assert.Equal({1, 3}, Grille.ObtenirIndexLignesSelectionnees())
        End Using
    End Sub

    <Fact>
    Public Sub DateTimeControl_SaisieLueSurEntreeEtSaisieErroneeRefusee()
        Using Zone As New DateTimeControl()
            Zone.Format = "dd / MM / yyyy    HH : mm : ss . fff"
            Zone.Value = Nothing
            ' A Date left as Nothing is Date.MinValue and shows as year 0001.
            Assert.Equal("01 / 01 / 0001    00 : 00 : 00 . 000", Zone.Text)
            Zone.Value = New Date(2024, 3, 5, 14, 7, 9, 250)
            Assert.Equal("05 / 03 / 2024    14 : 07 : 09 . 250", Zone.Text)

            ' Le gestionnaire KeyDown du formulaire lit déjà la valeur tapée.
            Dim ValeurLueSurEntree As Date
            ' ZoneSaisie reads the text before raising KeyDown, so this handler already sees the
            ' typed date.
            AddHandler Zone.KeyDown, Sub(s, e) ValeurLueSurEntree = Zone.Value
            Zone.SelectionStart = 0
            ' From position 0, each digit overwrites the next digit, skipping separators:
            ' "29022024" fills day, month and year and leaves the time as it was.
            Taper(Zone, "29022024")
            Assert.Equal(New Date(2024, 2, 29, 14, 7, 9, 250), ValeurLueSurEntree)

            ' 30 février, puis 75 minutes : la valeur précédente reste et est réaffichée.
            Zone.SelectionStart = 0
            ' The day becomes 30/02, which Enter refuses, and the text goes back to 29.
            Taper(Zone, "30")
            ' Position 21 is the ":" after the hour; digits skip to position 23, so "75" replaces
            ' the minutes and is refused.
            Zone.SelectionStart = 21
            Taper(Zone, "75")
            Assert.Equal(New Date(2024, 2, 29, 14, 7, 9, 250), Zone.Value)
            Assert.Equal("29 / 02 / 2024    14 : 07 : 09 . 250", Zone.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TimeSpanControl_SigneSaisieEtSaisieErronee()
        Using Zone As New TimeSpanControl()
            Zone.AutoriserValeurNegatif = True
            Zone.Format = " hhh : mm : ss . fff"
            ' The first blank is the sign slot, the second comes from the format's own leading
            ' space.
            Assert.Equal("  000 : 00 : 00 . 000", Zone.Text)
            ' Temps avant le point de synchronisation.
            Zone.Value = New TimeSpan(0, 1, 2, 3, 500).Negate()
            ' The sign slot shows "-" while the hours, minutes, seconds and fraction show the
            ' absolute value.
            Assert.Equal("- 001 : 02 : 03 . 500", Zone.Text)

            Zone.SelectionStart = 0
            ' "+" clears the sign slot, then digits fill hours 026, minutes 30 and seconds 12; the
            ' fraction stays 500, so the value is 26 h 30 min 12.5 s, that is 1 day 2 h.
            Taper(Zone, "+0263012")
            Assert.Equal(New TimeSpan(1, 2, 30, 12, 500), Zone.Value)
            Zone.SelectionStart = 0
            ' "-" sets only the sign slot; Enter then reads the same digits as a negative time.
            Taper(Zone, "-")
            Assert.Equal(New TimeSpan(1, 2, 30, 12, 500).Negate(), Zone.Value)

            ' 75 minutes : la valeur précédente reste.
            Zone.SelectionStart = 7
            Taper(Zone, "75")
            Assert.Equal("- 026 : 30 : 12 . 500", Zone.Text)
        End Using

        Using Zone As New TimeSpanControl()
            Zone.AutoriserValeurNegatif = False
            Zone.Format = "hh : mm : ss . fff"
            Assert.Equal("00 : 00 : 00 . 000", Zone.Text)
            ' Without negative values "-" is a non-digit and ignored; "0102" fills hours 01 and
            ' minutes 02.
            Taper(Zone, "-0102")
            Assert.Equal(New TimeSpan(1, 2, 0), Zone.Value)
        End Using
    End Sub

End Class
