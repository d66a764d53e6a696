' Wraps a borderless TextBox in a panel that paints its own frame and a label. The panel draws a
' one-pixel dark-gray border and the Info text into an offscreen bitmap, and Paint shows that
' bitmap. The inner box is placed to the right of where LongestText would end. load rebuilds the
' bitmap and the layout, and runs at construction, on every resize and on each BackColor change.
' Clicks and focus on the panel are passed to the inner box.
Imports System.Windows.Forms
Imports System.Drawing

Public Class NiceTextbox
    Inherits Panel



    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        If disposing Then
            buffer.Dispose()
            txt.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Text reads and writes the inner box, not the panel's own Text, so callers see exactly what
    ''' the user typed.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return txt.Text
        End Get
        Set(ByVal value As String)
            txt.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Setting LongestText or Info only stores the value. The drawing and the box position change
    ''' on the next resize or BackColor change, since only those call load.
    ''' </summary>
    Public Property LongestText() As String
        Get
            Return longtext
        End Get
        Set(ByVal value As String)
            longtext = value
        End Set
    End Property

    Public Property Info() As String
        Get
            Return _info
        End Get
        Set(ByVal value As String)
            _info = value
        End Set
    End Property


    Public Property Halfsize() As Boolean
        Get
            Return h
        End Get
        Set(ByVal value As Boolean)
            h = value
        End Set
    End Property

    ''' <summary>
    ''' A zero character clears the mask. Any mask other than an asterisk reads back as False.
    ''' </summary>
    Public Property IsPwd() As Boolean
        Get
            Return txt.PasswordChar = "*"
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                txt.PasswordChar = "*"c
            Else
                txt.PasswordChar = ChrW(0)
            End If

        End Set
    End Property

    Private WithEvents txt As New TextBox

    Private buffer As Bitmap

    Event MyGotFocus()

    Dim _info As String
    Dim longtext As String

    Private h As Boolean

    ''' <summary>
    ''' The box has no border of its own, so only the frame painted by load shows around it.
    ''' </summary>
    Public Sub New()
        txt.BorderStyle = BorderStyle.None
        Me.Controls.Add(txt)
        load()
    End Sub

    Private Sub NiceTextbox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        txt.Focus()
    End Sub

    Private Sub NiceTextbox_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        load()
    End Sub


    Public Overrides Property BackColor() As System.Drawing.Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            ' Both colours are set so the inner box blends into the panel. load then repaints the
            ' bitmap background in the new colour.
            MyBase.BackColor = value
            txt.BackColor = value
            load()
        End Set
    End Property

    Private Sub load()
        txt.BackColor = BackColor
        If Not buffer Is Nothing Then
            buffer.Dispose()
        End If
        ' Math.Max keeps the bitmap at least one pixel each way, because a Bitmap can't be created
        ' with a zero size.
        buffer = New Bitmap(Math.Max(1, Me.Width), Math.Max(1, Me.Height))

        Dim gr = Graphics.FromImage(buffer)
        Dim font As Font = New Font("Tahoma", 9, FontStyle.Regular)
        Dim clr As Color = Color.FromArgb(65, 65, 65)
        Dim myBrush As Brush
        Dim xbegin As Single
        ' The label column width comes from LongestText, not Info, so boxes given the same
        ' LongestText line up their inputs. If LongestText measures 80 pixels, xbegin is 92.
        Dim sz1 = gr.MeasureString(longtext, font)
        xbegin = 1.15 * sz1.Width
        Dim y = (Me.Height - sz1.Height) / 2
        ' grijs vierkantje
        myBrush = New SolidBrush(Me.BackColor)
        gr.FillRectangle(myBrush, Me.ClientRectangle)
        myBrush.Dispose()
        Dim zwartepen As New Pen(clr)
        gr.DrawRectangle(zwartepen, 0, 0, (Me.Width - 1), (Me.Height - 1))
        zwartepen.Dispose()
        ' tekst
        myBrush = New SolidBrush(clr)
        gr.DrawString(_info, font, myBrush, 5, y)
        myBrush.Dispose()
        gr.Dispose()
        font.Dispose()
        ' total length: due to smaller fontsize, x is smaller, so extend textbox!
        txt.Location = New Point(CInt(xbegin), CInt((Me.Height - txt.Height) / 2))
        txt.Width = CInt(Me.Width - 1 - xbegin)
    End Sub


    ''' <summary>
    ''' Only the cached bitmap is drawn here; all drawing work happens in load.
    ''' </summary>
    Private Sub NiceTextbox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        e.Graphics.DrawImage(buffer, 0, 0)
    End Sub

    ''' <summary>
    ''' Focus given to the panel is handed on to the inner box. MyGotFocus is raised here and also
    ''' from txt_GotFocus, so listeners hear about focus arriving by either route.
    ''' </summary>
    Private Sub NiceTextbox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        Try
            txt.Focus()
        Catch ex As Exception

        End Try
        RaiseEvent MyGotFocus()

    End Sub

    Private Sub txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt.GotFocus
        RaiseEvent MyGotFocus()
    End Sub
End Class
