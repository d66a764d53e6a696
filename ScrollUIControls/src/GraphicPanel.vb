''' <summary>
''' ScrollPanel's inner panel: paints its Buffer bitmap, which callers draw on through GetGraphics.
''' </summary>
Public Class GraphicPanel
    Inherits Panel

    Public Buffer As Bitmap

    Public Function GetGraphics() As Graphics
        Return Graphics.FromImage(Buffer)
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        If Buffer IsNot Nothing Then e.Graphics.DrawImage(Buffer, 0, 0)
    End Sub
End Class
