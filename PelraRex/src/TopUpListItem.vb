' Renders one top-up record as a list row with an icon, the date in bold, status and method lines,
' and the amount right-aligned and vertically centred. Paint relies on the Height that Init sets,
' and the mouse and update hooks do nothing.
Imports ScrollUI.Controls
Imports ResourceControl.Management
Imports System.Drawing

Public Class TopUpListItem
    Inherits ListItem


    Private _item As TopupItem
    Private lang As New System.Resources.ResourceManager("PelraRex.Strings", GetType(About).Assembly)
    Public Sub New(ByVal item As TopupItem)
        Me._item = item
    End Sub

    Public Overrides Sub Init(ByVal r As ResourceControl.Management.ResourceManager)
        ' Height is the larger of the icon plus margins, or three margins around the bold date and
        ' two regular rows.
        Height = Math.Max(r.imgTopUp.Height + 2 * r.m, 3 * r.m + r.xbfh + 2 * r.xfh)
    End Sub

    Public Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal r As ResourceControl.Management.ResourceManager)
        r.SetBrushColor(Color.White)
        g.FillRectangle(r.b, 0, Location, Width - 1, Height - 1)

        g.DrawImage(r.imgTopUp, r.m, r.m + Location)
        r.SetBrushColor(Color.Black)
        g.DrawString(_item.DateTime.ToString(Constants.DATETIMEFORMAT), r.xbf, r.b, r.imgTopUp.Width + 2 * r.m, Location + r.m)
        g.DrawString(lang.GetString("status") & ": " & _item.Status, r.xf, r.b, r.imgTopUp.Width + 2 * r.m, Location + 2 * r.m + r.xbfh)
        g.DrawString(lang.GetString("method") + ": " + _item.Method, r.xf, r.b, r.imgTopUp.Width + 2 * r.m, Location + 2 * r.m + r.xbfh + r.xfh)

        r.SetBrushColor(Color.Goldenrod)
        Dim s As String = "€ " + _item.Amount.ToString("0.00")
        Dim w As Integer = CInt(g.MeasureString(s, r.xbf).Width)
        ' The amount is centred vertically: with Height 60 and xbfh 16 its top is 22 below the row
        ' top, and it ends one margin from the right edge.
        g.DrawString(s, r.xbf, r.b, Width - w - r.m, Location + (Height - r.xbfh) / 2)

        r.SetPenColor(Color.FromArgb(192, 192, 192))
        ' The separator is drawn last, on the row's bottom pixel row, so nothing painted earlier
        ' covers it.
        g.DrawLine(r.p, 0, Location + Height - 1, Width, Location + Height - 1)

    End Sub

    Public Overrides Sub MouseDown(ByVal x As Integer, ByVal y As Integer)

    End Sub

    Public Overrides Sub MouseMove(ByVal x As Integer, ByVal y As Integer)

    End Sub

    Public Overrides Sub MouseUp()

    End Sub

    Public Overrides Sub Update(ByVal r As ResourceControl.Management.ResourceManager)

    End Sub
End Class
