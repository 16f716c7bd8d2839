''' <summary>
''' The graph's panel. PicRedraw paints it from its own thread, so the panel does not erase its
''' background over that picture.
''' </summary>
Public Class MyPanel
    Inherits Panel

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
    End Sub
End Class
