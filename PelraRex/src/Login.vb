''' <summary>
''' A login form that either opens the Credit window at once from stored credentials or waits for a
''' user name and password. On screens whose shorter side is 240 pixels or less, it switches its
''' controls and logo to half size. OK copies the entered values into MyCredentials and saves them
''' only if the checkbox is ticked, then opens Credit. When Credit closes with Abort, the login form
''' comes back with empty fields. Any other result ends the application.
''' </summary>
Public Class Login
    Private buffer As Bitmap
    Private h As Boolean

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The background is built in an off-screen bitmap each time and then copied in one draw.
        buffer = New Bitmap(Width, Height)
        Dim g As Graphics = Graphics.FromImage(buffer)
        Dim bm As Image = My.Resources.logo
        If h Then bm = My.Resources.logo_h

        Dim br As New SolidBrush(Color.FromArgb(236, 236, 236))
        g.FillRectangle(br, 0, 0, Width, Height)
        br.Dispose()

        ' Centres the logo across the form and puts it at 90% of the free height: with a form 320
        ' high and a logo 100 high, its top is at 198.
        g.DrawImage(bm, CInt((Width - bm.Width) / 2), CInt(0.9 * (Height - bm.Height)))
        bm.Dispose()
        g.Dispose()

        e.Graphics.DrawImage(buffer, 0, 0)
        buffer.Dispose()
    End Sub

    Private Sub Login_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cred As Boolean = False
        If MyCredentials.HasCredentials Then
            ' If loading fails, cred stays False and the normal login fields are shown.
            Try
                MyCredentials.LoadCredentials()
                cred = True
            Catch ex As Exception

            End Try
            ' ShowDialog blocks, so the rest of Load runs only after the Credit window has closed.
            If cred Then ShowCreditWindow()
        End If

        ' For example, a 240x320 screen has a minimum of 240, which selects half size.
        If Math.Min(Width, Height) <= 240 Then
            h = True
            navigation.Halfsize = True
            txtPassword.Halfsize = True
            txtUserName.Halfsize = True
            btnOk.Halfsize = True
        End If

        Dim rm As Resources.ResourceManager = New Resources.ResourceManager("PelraRex.Strings", GetType(About).Assembly)

        navigation.Text = rm.GetString("login")
        navigation.BackButtonText = rm.GetString("exit_")
        txtUserName.Info = rm.GetString("login_username")
        txtUserName.LongestText = rm.GetString("login_longest")
        txtPassword.Info = rm.GetString("login_password")
        txtPassword.LongestText = rm.GetString("login_longest")

        txtUserName.Focus()
    End Sub

    Private Sub ShowCreditWindow()
        Hide()
        Dim c As New Credit
        Dim r = c.ShowDialog
        ' Abort means go back to the login form with cleared fields. Any other dialog result exits
        ' the application.
        If r = DialogResult.Abort Then
            txtUserName.Text = ""
            txtPassword.Text = ""
            Show()
        Else
            Application.Exit()
        End If

    End Sub

    Private Sub navigation_Back() Handles navigation.Back
        Application.Exit()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Application.Exit()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim af As New About
        af.ShowDialog()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        MyCredentials.UserName = txtUserName.Text
        MyCredentials.Password = txtPassword.Text
        ' Unsaved credentials are still used for this session.
        If CheckBox1.Checked Then MyCredentials.Save()
        ShowCreditWindow()
    End Sub

    Private Sub pnlSave_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlSave.Paint
        Dim g As Graphics = pnlSave.CreateGraphics()
        Dim c As Color = Color.FromArgb(65, 65, 65)
        Dim pen As New Pen(c)
        ' Width and height minus one keep the right and bottom edges of the 1-pixel border inside
        ' the panel.
        g.DrawRectangle(pen, 0, 0, pnlSave.Width - 1, pnlSave.Height - 1)
        pen.Dispose()
        g.Dispose()
    End Sub
End Class
