' Draws a thin progress bar into an offscreen bitmap: the background, a black fill inset two
' pixels, and a light gray border. SetValue stores the fraction and redraws, while a resize
' recreates the bitmap first.
Imports System.Windows.Forms
Imports System.Drawing

Public Class ThinProgressBar
    Inherits Control

    Private buffer As Bitmap
    Private val As Single

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        e.Graphics.DrawImage(buffer, 0, 0)
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        'do nothing
    End Sub

    ''' <summary>
    ''' The bitmap exists only after the first Resize, and both DrawThings and OnPaint depend on it.
    ''' </summary>
    Private Sub Load()
        If Not buffer Is Nothing Then
            buffer.Dispose()
        End If
        buffer = New Bitmap(Math.Max(1, Me.Width), Math.Max(1, Me.Height))
    End Sub

    Private Sub ThinProgressBar_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Load()
        DrawThings()
        Me.Invalidate()
    End Sub

    Public Sub SetValue(ByVal val As Single)
        Me.val = val
        DrawThings()
        Me.Invalidate()
    End Sub

    Private Sub DrawThings()
        Dim gr = Graphics.FromImage(Me.buffer)
        ' first, background
        Dim myBrush = New SolidBrush(Me.BackColor)
        gr.FillRectangle(myBrush, 0, 0, Me.Width, Me.Height)
        myBrush.Dispose()
        myBrush = New SolidBrush(Color.Black)
        ' val is a fraction of the inner width, so a bar 104 wide at 0.5 fills 50 pixels from x 2.
        ' Values above 1 reach past the border.
        gr.FillRectangle(myBrush, 2, 2, CInt((Me.Width - 4) * val), Me.Height - 4)
        myBrush.Dispose()

        Dim myPen = New Pen(Color.FromArgb(192, 192, 192))
        gr.DrawRectangle(myPen, 0, 0, Me.Width - 1, Me.Height - 1)
        myPen.Dispose()
        gr.Dispose()
    End Sub
End Class
