''' <summary>
''' Professional-style renderer whose colours come from the given CouleurTable. Every override calls
''' the base drawing, and only split buttons also get a translucent red fill over their whole
''' bounds, painted after the base background.
''' </summary>
Public Class ToolStripRenderer
    Inherits ToolStripProfessionalRenderer

    Sub New(ByVal CouleurTable As CouleurTable)
        MyBase.New(CouleurTable)

    End Sub

    Protected Overrides Sub OnRenderButtonBackground(ByVal e As ToolStripItemRenderEventArgs)
        MyBase.OnRenderButtonBackground(e)
    End Sub

    Protected Overrides Sub OnRenderItemCheck(ByVal e As ToolStripItemImageRenderEventArgs)
        MyBase.OnRenderItemCheck(e)
    End Sub

    Protected Overrides Sub OnRenderToolStripPanelBackground(ByVal e As ToolStripPanelRenderEventArgs)
        MyBase.OnRenderToolStripPanelBackground(e)
    End Sub

    Protected Overrides Sub OnRenderSplitButtonBackground(ByVal e As ToolStripItemRenderEventArgs)
        MyBase.OnRenderSplitButtonBackground(e)
        ' Alpha 100 out of 255 lets the base rendering show through the red tint, so the fill must
        ' come after the base call.
        Dim MonPinceau = New SolidBrush(Color.FromArgb(100, Color.Red))
        ' The item's graphics start at its own top-left corner.
        e.Graphics.FillRectangle(MonPinceau, New Rectangle(Point.Empty, e.Item.Size))
        ' A new brush is made on every paint, so it is released here each time.
        MonPinceau.Dispose()
    End Sub

    Protected Overrides Sub OnRenderItemBackground(e As ToolStripItemRenderEventArgs)
        MyBase.OnRenderItemBackground(e)

    End Sub

End Class
