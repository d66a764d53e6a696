''' <summary>
''' Sets up the About form: at load, screens 240 pixels wide or narrower switch the navigation bar
''' and logo to half-size, and the bar's texts come from the string resources; painting draws a
''' light grey background and the logo off-screen and then copies it to the form, and Back closes
''' the form.
''' </summary>
Public Class About
    Private buffer As Bitmap  'displaybuffer
    Private h As Boolean

    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The bitmap is made again at the current size on every paint and disposed at the end.
        buffer = New Bitmap(Me.Width, Me.Height)

        Dim g As Graphics = Graphics.FromImage(buffer)

        Dim logo As Image = My.Resources.logo
        If h Then logo = My.Resources.logo_h

        Dim backcolor As New SolidBrush(Color.FromArgb(236, 236, 236))
        g.FillRectangle(backcolor, 0, 0, Me.Width, Me.Height)
        backcolor.Dispose()
        ' The logo is centred across and sits at 90% of the spare height, so a 320-high form with
        ' a 100-high logo draws it at y=198.
        g.DrawImage(logo, CInt((Me.Width - logo.Width) / 2), CInt(0.9 * (Me.Height - logo.Height)))
        logo.Dispose()
        g.Dispose()
        e.Graphics.DrawImage(buffer, 0, 0)
        buffer.Dispose()
    End Sub

    Private Sub navi_Back() Handles navi.Back
        Me.Close()
    End Sub

    Private Sub About_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.Width <= 240 Then
            navi.Halfsize = True
            h = True
        End If

        Dim resources As New System.Resources.ResourceManager("PelraRex.Strings", GetType(About).Assembly)

        navi.Text = resources.GetString("about")
        navi.BackButtonText = resources.GetString("back")
    End Sub

    Private Sub LinkLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel1.Click
        ' The label's own text is passed to Process.Start as the target to open.
        Process.Start(LinkLabel1.Text, "")
    End Sub

End Class
