' Draws a movable, resizable red detection rectangle over the picture and briefly fills it when
' motion is reported. The rectangle is stored in image coordinates, unscaled by zoom. OnPaint
' refreshes the zoom factor and the content offset, then draws the overlay. The mouse handlers
' reuse those two values to convert between client pixels and image coordinates. Hovering an edge
' sets the resize cursor and the edge being moved; pressing starts a drag, moving reshapes the
' rectangle through CalculerRectangleDetectionMouvements, and releasing raises
' RectangleDetectionMouvementsChange.
Imports System.ComponentModel

Public Class CameraPictureBox
    Inherits Syvivex.Controles.PictureBox

    ''' <summary>
    ''' Carries the Graphics of the current paint, so Dessiner handlers draw on the same surface
    ''' after the class's own overlay.
    ''' </summary>
    Public Class DessinerEventArgs
        Inherits EventArgs

        Public Graphics As Graphics
        Public Sub New(g As Graphics)
            Graphics = g
        End Sub
    End Class
    Public Delegate Sub DessinerEventHandler(ByVal sender As Object, ByVal e As DessinerEventArgs)
    ''' <summary>
    ''' Raised at the end of every OnPaint, after the rectangle and the red fill, so anything a
    ''' handler draws appears on top of them.
    ''' </summary>
    Public Event Dessiner As DessinerEventHandler

    Public Delegate Sub RectangleDetectionMouvementsChangeEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised from OnMouseUp when the button is released while the cursor shows a resize arrow.
    ''' </summary>
    Public Event RectangleDetectionMouvementsChange As RectangleDetectionMouvementsChangeEventHandler

    ''' <summary>
    ''' The edge being hovered or dragged. With Aucun, CalculerRectangleDetectionMouvements only
    ''' clamps the rectangle and applies no minimum size.
    ''' </summary>
    Public Enum EnumSegment
        Aucun
        Gauche
        Droite
        Haut
        Bas
    End Enum

    ''' <summary>
    ''' Base Zoom divided by 100; a Zoom of 150 gives 1.5. It is refreshed in the constructor and on
    ''' every paint.
    ''' </summary>
    Private _Zoom As Single
    ''' <summary>
    ''' Client-pixel offset of the content origin. It is only recomputed in OnPaint, so mouse
    ''' conversions use the value from the last paint.
    ''' </summary>
    Private _Translation As Point

    Private _Logo As Bitmap

    Private _DateHeure As Date
    Private _TempsEcoule As TimeSpan

    ''' <summary>
    ''' Half-width, in client pixels, of the band around each edge that counts as grabbing it; 3
    ''' gives a 7-pixel band.
    ''' </summary>
    Const TAILLE_REDIMENSIONNEMENT As Integer = 3
    Const MARGE_REDIMENSIONNEMENT As Integer = 0
    ''' <summary>
    ''' Smallest width or height, in image units, that dragging an edge can leave.
    ''' </summary>
    Const TAILLE_MINIMUM_RECTANGLE As Integer = 100
    ''' <summary>
    ''' How long the red fill lasts after the last DetectionMouvements call. This is checked only
    ''' when painting.
    ''' </summary>
    Const DUREE_DETECTION_MOUVEMENTS As Integer = 500 '(ms)

    ''' <summary>
    ''' Getter and setter work in image coordinates. The setter clamps the value to the image
    ''' through CalculerRectangleDetectionMouvements, using whatever edge is currently being
    ''' dragged, then repaints.
    ''' </summary>
    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Property RectangleDetectionMouvements As Rectangle
        Get
            Return _RectangleDetectionMouvements
        End Get
        Set(value As Rectangle)
            CalculerRectangleDetectionMouvements(value)
            Invalidate()
        End Set
    End Property
    Private _RectangleDetectionMouvements As Rectangle = Rectangle.Empty
    Private _DetectionMouvements As Boolean = False
    Private _DateHeureDetectionMouvements As Date
    ''' <summary>
    ''' Non-Nothing means a drag is in progress. OnMouseDown sets it over an edge and OnMouseUp
    ''' clears it. Only its presence is tested, not the point.
    ''' </summary>
    Private _PositionClicGauche As Nullable(Of Point) = Nothing
    Private _PositionDeplacement As Point = Point.Empty
    Private _DeplacementSegment As EnumSegment = EnumSegment.Aucun

    ''' <summary>
    ''' When False, no overlay is drawn, any pending red fill is cleared, and DetectionMouvements
    ''' does nothing.
    ''' </summary>
    Public Property Direct As Boolean
        Get
            Return _Direct
        End Get
        Set(value As Boolean)
            _Direct = value
            Invalidate()
        End Set
    End Property
    Private _Direct As Boolean = False

    Public Overrides Property Image As Bitmap
        Get
            Return MyBase.Image
        End Get
        Set(value As Bitmap)
            MyBase.Image = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        MyBase.Image = Nothing
        ' Set here so the mouse handlers have a zoom factor before the first paint.
        _Zoom = Zoom / 100
    End Sub

    ''' <summary>
    ''' Clamps the proposed rectangle inside the image, then enforces the minimum size on the
    ''' dragged edge only. With no image, the rectangle becomes Empty.
    ''' </summary>
    Private Sub CalculerRectangleDetectionMouvements(Rectangle As Rectangle)
        If Image IsNot Nothing Then
            Dim l As Integer = Math.Max(Rectangle.Left, 0)
            Dim t As Integer = Math.Max(Rectangle.Top, 0)
            ' The content size divided by zoom gives the image extent; an AutoScrollMinSize width
            ' of 1280 at _Zoom 2 limits Right to 640. Math.Min yields a Double, which is rounded
            ' when stored.
            Dim r As Integer = Math.Min(Rectangle.Right, AutoScrollMinSize.Width / _Zoom - MARGE_REDIMENSIONNEMENT)
            Dim b As Integer = Math.Min(Rectangle.Bottom, AutoScrollMinSize.Height / _Zoom - MARGE_REDIMENSIONNEMENT)

            ' Pushes back the edge being dragged rather than the fixed edge. Dragging the left
            ' edge to 250 with Right at 300 gives 350 >= 300, so Left becomes 200.
            Select Case _DeplacementSegment
                Case EnumSegment.Gauche
                    If l + TAILLE_MINIMUM_RECTANGLE >= r Then
                        l = r - TAILLE_MINIMUM_RECTANGLE
                    End If
                Case EnumSegment.Droite
                    If r - TAILLE_MINIMUM_RECTANGLE <= l Then
                        r = l + TAILLE_MINIMUM_RECTANGLE
                    End If
                Case EnumSegment.Haut
                    If t + TAILLE_MINIMUM_RECTANGLE >= b Then
                        t = b - TAILLE_MINIMUM_RECTANGLE
                    End If
                Case EnumSegment.Bas
                    If b - TAILLE_MINIMUM_RECTANGLE <= t Then
                        b = t + TAILLE_MINIMUM_RECTANGLE
                    End If
            End Select

            _RectangleDetectionMouvements = Rectangle.FromLTRB(l, t, r, b)
        Else
            ' Empty also switches off drawing and all mouse handling of the rectangle, since both
            ' test against Rectangle.Empty.
            _RectangleDetectionMouvements = Rectangle.Empty
        End If
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim pen As Pen = Nothing
        Dim brush As SolidBrush = Nothing

        _Zoom = Zoom / 100

        ' Content narrower than the client is centred: a client width of 800 with content 600
        ' gives X = 100. Otherwise the scroll position is used, which is zero or negative.
        If AutoScrollMinSize.Width < ClientSize.Width Then
            _Translation.X = (ClientSize.Width - AutoScrollMinSize.Width) \ 2
        Else
            _Translation.X = AutoScrollPosition.X
        End If

        If AutoScrollMinSize.Height < ClientSize.Height Then
            _Translation.Y = (ClientSize.Height - AutoScrollMinSize.Height) \ 2
        Else
            _Translation.Y = AutoScrollPosition.Y
        End If

        If _Direct Then
            If _RectangleDetectionMouvements <> Rectangle.Empty Then
                ' The pen width is divided by zoom; at _Zoom 2 it is 1 unit wide.
                pen = New Pen(Color.Red, 2 / _Zoom)
                e.Graphics.DrawRectangle(pen, _RectangleDetectionMouvements)

                If _DetectionMouvements Then
                    ' Alpha 100 out of 255 lets the picture show through the fill.
                    brush = New SolidBrush(Color.FromArgb(100, Color.Red))
                    e.Graphics.FillRectangle(brush, _RectangleDetectionMouvements)

                    Dim dt As TimeSpan = Date.Now.Subtract(_DateHeureDetectionMouvements)

                    ' The paint that clears the flag still draws the fill above, so the fill
                    ' disappears on the next paint after 500 ms.
                    If dt.TotalMilliseconds >= DUREE_DETECTION_MOUVEMENTS Then
                        _DetectionMouvements = False
                    End If

                End If
            End If
        Else
            _DetectionMouvements = False
        End If
        If brush IsNot Nothing Then brush.Dispose()
        If pen IsNot Nothing Then pen.Dispose()

        RaiseEvent Dessiner(Me, New DessinerEventArgs(e.Graphics))
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)

        If _RectangleDetectionMouvements <> Rectangle.Empty Then
            Dim r As Rectangle
            Dim l As Integer = _RectangleDetectionMouvements.Left
            Dim t As Integer = _RectangleDetectionMouvements.Top
            Dim ri As Integer = _RectangleDetectionMouvements.Right
            Dim b As Integer = _RectangleDetectionMouvements.Bottom

            ' No button held: hit-test the edges and choose the cursor.
            If _PositionClicGauche Is Nothing Then
                ' Scales the image-coordinate rectangle to client pixels so it can be compared
                ' with the mouse position minus the content offset.
                r = Rectangle.FromLTRB(l * _Zoom, t * _Zoom, ri * _Zoom, b * _Zoom)

                Dim p As Point
                p.X = e.Location.X - _Translation.X
                p.Y = e.Location.Y - _Translation.Y


                ' Left and right are tested before top and bottom, so at a corner a horizontal
                ' resize is chosen. Each band only spans the length of its edge.
                If p.X >= r.Left - TAILLE_REDIMENSIONNEMENT AndAlso p.X <= r.Left + TAILLE_REDIMENSIONNEMENT AndAlso p.Y >= r.Top AndAlso p.Y <= r.Bottom Then
                    Cursor = Cursors.SizeWE
                    _DeplacementSegment = EnumSegment.Gauche
                ElseIf p.X >= r.Right - TAILLE_REDIMENSIONNEMENT AndAlso p.X <= r.Right + TAILLE_REDIMENSIONNEMENT AndAlso p.Y >= r.Top AndAlso p.Y <= r.Bottom Then
                    Cursor = Cursors.SizeWE
                    _DeplacementSegment = EnumSegment.Droite
                ElseIf p.Y >= r.Top - TAILLE_REDIMENSIONNEMENT AndAlso p.Y <= r.Top + TAILLE_REDIMENSIONNEMENT AndAlso p.X >= r.Left AndAlso p.X <= r.Right Then
                    Cursor = Cursors.SizeNS
                    _DeplacementSegment = EnumSegment.Haut
                ElseIf p.Y >= r.Bottom - TAILLE_REDIMENSIONNEMENT AndAlso p.Y <= r.Bottom + TAILLE_REDIMENSIONNEMENT AndAlso p.X >= r.Left AndAlso p.X <= r.Right Then
                    Cursor = Cursors.SizeNS
                    _DeplacementSegment = EnumSegment.Bas
                Else
                    ' The edge left in _DeplacementSegment is kept, but a default cursor blocks
                    ' both the drag start in OnMouseDown and the move below.
                    Cursor = Cursors.Default
                End If
            Else
                ' The cursor stays as it was at hover, because hover testing is skipped while a
                ' button is held.
                If Cursor <> Cursors.Default Then
                    Select Case _DeplacementSegment
                        Case EnumSegment.Gauche
                            ' Converts back to image units: mouse X 410, offset 10 and _Zoom 2
                            ' give Left = 200.
                            l = (e.Location.X - _Translation.X) / _Zoom
                        Case EnumSegment.Droite
                            ri = (e.Location.X - _Translation.X) / _Zoom
                        Case EnumSegment.Haut
                            t = (e.Location.Y - _Translation.Y) / _Zoom
                        Case EnumSegment.Bas
                            b = (e.Location.Y - _Translation.Y) / _Zoom
                    End Select

                    ' Only the dragged edge has changed. The helper clamps it and applies the
                    ' minimum size.
                    CalculerRectangleDetectionMouvements(Rectangle.FromLTRB(l, t, ri, b))
                End If
            End If
        End If
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Any mouse button starts a drag, provided an edge was under the pointer.
        If Cursor <> Cursors.Default Then
            _PositionClicGauche = e.Location
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        _PositionClicGauche = Nothing
        _DeplacementSegment = EnumSegment.Aucun

        ' Resets the cursor and raises the change event only if the release happens over an edge,
        ' whether or not the rectangle moved.
        If Cursor <> Cursors.Default Then
            Cursor = Cursors.Default

            RaiseEvent RectangleDetectionMouvementsChange(Me, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Starts or restarts the fill period from now, so repeated calls extend it. The fill itself
    ''' appears and ends only as repaints occur.
    ''' </summary>
    Public Sub DetectionMouvements()
        If _Direct Then
            _DetectionMouvements = True
            _DateHeureDetectionMouvements = Date.Now
        End If
    End Sub
End Class
