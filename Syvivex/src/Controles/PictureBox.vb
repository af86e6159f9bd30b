Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace Controles
''' <summary>
''' Zone défilante qui affiche une image à un zoom en pourcentage. Après MyBase.OnPaint, le
''' Graphics est déplacé (image centrée quand elle est plus petite que la zone, sinon suivant le
''' défilement) et mis à l'échelle du zoom : une classe dérivée dessine donc en pixels de l'image.
''' </summary>
Public Class PictureBox
    Inherits Panel

    ''' <summary>
    ''' Bornes du zoom : les classes dérivées divisent par le zoom, il ne doit jamais valoir 0.
    ''' </summary>
    Public Const ZOOM_MINIMUM As Integer = 1
    Public Const ZOOM_MAXIMUM As Integer = 1000

    ''' <summary>Paliers de ZoomAvant et ZoomArriere (%).</summary>
    Private Shared ReadOnly PALIERS_ZOOM As Integer() = {10, 25, 50, 75, 100, 150, 200, 300, 400, 600, 800, 1000}

    Private _Image As Bitmap = Nothing
    Private _Zoom As Integer = 100

    ''' <summary>
    ''' Se produit à chaque affectation du zoom, même ramené dans ses bornes, pour que l'appelant
    ''' affiche la valeur retenue.
    ''' </summary>
    Public Event ZoomChange(ByVal sender As Object)

    ''' <summary>Avec True, Ctrl + molette fait ZoomAvant ou ZoomArriere.</summary>
    Public Property AutoriserActionsSouris As Boolean

    ''' <summary>Qualité de l'agrandissement ou de la réduction de l'image.</summary>
    Public Property InterpolationMode As InterpolationMode = InterpolationMode.Default

    Public Sub New()
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw, True)
    End Sub

    ''' <summary>Image affichée (non copiée : l'appelant la garde et la libère).</summary>
    Public Overridable Property Image As Bitmap
        Get
            Return _Image
        End Get
        Set(value As Bitmap)
            _Image = value
            CalculerTailleDefilement()
        End Set
    End Property

    ''' <summary>
    ''' Zoom en pourcentage (100 = taille réelle), ramené entre ZOOM_MINIMUM et ZOOM_MAXIMUM.
    ''' </summary>
    Public Property Zoom As Integer
        Get
            Return _Zoom
        End Get
        Set(value As Integer)
            _Zoom = Math.Max(ZOOM_MINIMUM, Math.Min(ZOOM_MAXIMUM, value))
            CalculerTailleDefilement()
            RaiseEvent ZoomChange(Me)
        End Set
    End Property

    ''' <summary>Passe au palier de zoom suivant (sans effet au-delà du dernier).</summary>
    Public Sub ZoomAvant()
        Dim Palier As Integer = PALIERS_ZOOM.FirstOrDefault(Function(p) p > _Zoom)
        If Palier <> 0 Then Zoom = Palier
    End Sub

    ''' <summary>Passe au palier de zoom précédent (sans effet en deçà du premier).</summary>
    Public Sub ZoomArriere()
        Dim Palier As Integer = PALIERS_ZOOM.LastOrDefault(Function(p) p < _Zoom)
        If Palier <> 0 Then Zoom = Palier
    End Sub

    ''' <summary>
    ''' La surface à faire défiler est l'image multipliée par le zoom, ex. 640 x 480 à 150 % donne
    ''' 960 x 720 ; sans image elle est vide.
    ''' </summary>
    Private Sub CalculerTailleDefilement()
        If _Image Is Nothing Then
            AutoScrollMinSize = Size.Empty
        Else
            AutoScrollMinSize = New Size(_Image.Width * _Zoom \ 100, _Image.Height * _Zoom \ 100)
        End If
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)

        ' Même calcul que CameraPictureBox pour ses coordonnées souris : centré si le contenu est
        ' plus petit que la zone, sinon décalé du défilement (AutoScrollPosition est négatif).
        Dim Translation As Point = AutoScrollPosition
        If AutoScrollMinSize.Width < ClientSize.Width Then Translation.X = (ClientSize.Width - AutoScrollMinSize.Width) \ 2
        If AutoScrollMinSize.Height < ClientSize.Height Then Translation.Y = (ClientSize.Height - AutoScrollMinSize.Height) \ 2

        e.Graphics.TranslateTransform(Translation.X, Translation.Y)
        e.Graphics.ScaleTransform(_Zoom / 100.0F, _Zoom / 100.0F)

        If _Image IsNot Nothing Then
            e.Graphics.InterpolationMode = InterpolationMode
            e.Graphics.DrawImage(_Image, 0, 0, _Image.Width, _Image.Height)
        End If
    End Sub

    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        If AutoriserActionsSouris AndAlso ModifierKeys = Keys.Control Then
            If e.Delta > 0 Then ZoomAvant() Else ZoomArriere()
        Else
            MyBase.OnMouseWheel(e)
        End If
    End Sub

End Class
End Namespace
