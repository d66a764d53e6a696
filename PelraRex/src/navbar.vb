' Draws a navigation bar into an offscreen bitmap. The bitmap holds a tiled background, a back
' button built from a left, a stretchable middle and a right piece sized to BackButtonText, and
' then the bar's own Text in bold. OnPaint copies the bitmap, and background painting is skipped
' because the bitmap covers the whole bar. load recreates the bitmap at the current size and
' redraws, while text changes only redraw. A press inside the button's width swaps in the pressed
' pieces, and a release over the button raises Back.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Collections.Generic

Public Class NavBar
    Inherits Panel

    Private h As Boolean
    ''' <summary>
    ''' Holds seven images in fixed slots: 0 is the background, 1 to 3 are the normal button's left,
    ''' middle and right pieces, and 4 to 6 are the pressed ones. DoTheDrawing reads them by these
    ''' indexes, so loadimages must keep this order.
    ''' </summary>
    Private img As New List(Of Image)
    Private buffer As Bitmap
    Private backbuttonpressed As Boolean
    Event Back()
    Private bbt As String
    ''' <summary>
    ''' The right edge of the back button from the last drawing. The mouse handlers use it as the
    ''' button's hit area.
    ''' </summary>
    Private bbw As Integer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        If disposing Then
            For Each im In img
                im.Dispose()
            Next
            buffer.Dispose()
        End If
    End Sub

    Public Property BackButtonText() As String
        Get
            Return bbt
        End Get
        Set(ByVal value As String)
            bbt = value
            DoTheDrawing()
        End Set
    End Property

    Public Property Halfsize() As Boolean
        Get
            Return h
        End Get
        Set(ByVal value As Boolean)
            If h <> value Then
                h = value
                ' The list is cleared before reloading so that the slots start again at index 0.
                img.Clear()
                loadimages()
                load()
            End If
        End Set
    End Property

    Private Sub loadimages()
        img.Add(Helpers.GetIcon("navbarbg", h))
        img.Add(Helpers.GetIcon("btn_back_l", h))
        img.Add(Helpers.GetIcon("btn_back_m", h))
        img.Add(Helpers.GetIcon("btn_back_r", h))
        img.Add(Helpers.GetIcon("btn_back_l_p", h))
        img.Add(Helpers.GetIcon("btn_back_m_p", h))
        img.Add(Helpers.GetIcon("btn_back_r_p", h))
    End Sub

    Public Sub New()
        ' Starts at full size with an empty title.
        MyClass.New(False, "")
    End Sub

    Public Sub New(ByVal halfsize As Boolean, ByVal txt As String)
        h = halfsize
        loadimages()
        load()
        ' Setting Text raises TextChanged, which redraws with the title now included.
        Me.Text = txt
    End Sub

    Private Sub load()
        If Not buffer Is Nothing Then
            buffer.Dispose()
        End If
        buffer = New Bitmap(Math.Max(1, Me.Width), Math.Max(1, Me.Height))

        DoTheDrawing()
    End Sub

    Private Sub NavBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If e.X < bbw Then
            backbuttonpressed = True
            DoTheDrawing()
            Me.Invalidate()
        End If
    End Sub

    Private Sub NavBar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If backbuttonpressed Then
            ' Back is raised only when the release is still left of the button edge and not below
            ' the bar. The pressed look is cleared either way.
            If e.X < bbw AndAlso e.Y <= Me.Height Then
                RaiseEvent Back()
            End If
            backbuttonpressed = False
            DoTheDrawing()
            Me.Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        e.Graphics.DrawImage(buffer, 0, 0)
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        'do nothing
    End Sub

    Private Sub DoTheDrawing()
        Dim gr = Graphics.FromImage(buffer)
        ' first, background
        Dim myBrush As Brush = New TextureBrush(img(0))
        gr.FillRectangle(myBrush, Me.ClientRectangle)
        myBrush.Dispose()

        ' backbutton (beginstuk)
        Dim idx As Integer = 1
        If backbuttonpressed Then
            idx = 4
        End If
        ' Starting at 1 or 4 and adding one per piece picks the left, middle and right pieces from
        ' the same set.
        gr.DrawImage(img(idx), 0, 0)
        Dim xTo = img(idx).Width
        idx += 1

        ' backbutton text
        Dim Tahoma10 = New Font("Tahoma", 10, FontStyle.Regular)
        Dim bbtsize = gr.MeasureString(bbt, Tahoma10)
        ' Example: a left piece 10 wide and text measuring 40 give a middle piece 44 wide starting
        ' at x 10, and the right piece at x 54. That makes bbw 64 and puts the title at x 74,
        ' leaving a gap as wide as the right piece.
        Dim bbtpixw = CInt(1.1 * bbtsize.Width)
        Dim y = (Me.Height - bbtsize.Height) / 2
        ' backbutton (middelstuk)
        myBrush = New TextureBrush(img(idx))
        ' The middle piece is tiled across the text width, not stretched.
        gr.FillRectangle(myBrush, xTo, 0, bbtpixw, img(idx).Height)
        myBrush.Dispose()
        ' backbutton tekst
        myBrush = New SolidBrush(Color.White)
        gr.DrawString(bbt, Tahoma10, myBrush, xTo, y)
        Tahoma10.Dispose()
        myBrush.Dispose()
        xTo = xTo + bbtpixw
        idx += 1

        ' backbutton (eindstuk)
        gr.DrawImage(img(idx), xTo, 0)
        bbw = xTo + img(idx).Width
        xTo = bbw + img(idx).Width

        ' Text
        Dim Tahoma11bold = New Font("Tahoma", 11, FontStyle.Bold)
        myBrush = New SolidBrush(Color.Black)
        y = (Me.Height - gr.MeasureString(Me.Text, Tahoma11bold).Height) / 2
        gr.DrawString(Me.Text, Tahoma11bold, myBrush, xTo, y)
        myBrush.Dispose()
        Tahoma11bold.Dispose()

        gr.Dispose()
    End Sub

    Private Sub NavBar_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        load()
    End Sub

    Private Sub NavBar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        DoTheDrawing()
        Me.Invalidate()
    End Sub
End Class
