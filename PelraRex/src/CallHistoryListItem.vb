' Renders one call history entry (data session, MMS, SMS or voice call) as a row of a scrolling
' list. The constructor resolves the other party's number to a display name once. Init sizes the
' row from the shared resource manager's fonts and margins, and Paint then draws it at the row's
' vertical offset Location using labels from the localized string table.
Imports ScrollUI.Controls
Imports ResourceControl.Management
Imports System.Drawing

Public Class CallHistoryListItem
    Inherits ListItem

    Private _item As CallHistoryItem
    ''' <summary>
    ''' Localized label lookup by key, from the PelraRex.Strings table in the assembly that holds
    ''' About.
    ''' </summary>
    Private lang As New System.Resources.ResourceManager("PelraRex.Strings", GetType(About).Assembly)
    ''' <summary>
    ''' Display name for FromOrTo, computed only in the constructor, so contact edits made after the
    ''' row is built are not shown.
    ''' </summary>
    Private fot As String
    Public Sub New(ByVal item As CallHistoryItem)
        Me._item = item
        fot = GetContactName(item.FromOrTo)
    End Sub

    ''' <summary>
    ''' Height is the larger of two values: the icon plus top and bottom margins, or the text stack
    ''' of bold title, italic date line and detail rows. Data and voice rows carry two detail rows,
    ''' every other type one. With m 4, xbfh 16, xfh 12, xifh 10 and a 32 pixel icon, a voice row is
    ''' max(40, 12+16+24+10) = 62.
    ''' </summary>
    Public Overrides Sub Init(ByVal r As ResourceControl.Management.ResourceManager)
        If _item.Type = CallHistoryItem.Types.Data Or _item.Type = CallHistoryItem.Types.Voice Then
            Height = Math.Max(r.imgTopUp.Height + 2 * r.m, 3 * r.m + r.xbfh + 2 * r.xfh + r.xifh)
        Else
            Height = Math.Max(r.imgTopUp.Height + 2 * r.m, 3 * r.m + r.xbfh + r.xfh + r.xifh)
        End If
    End Sub

    ''' <summary>
    ''' Fills the row and draws the grey bottom separator first, then the type-specific icon and
    ''' text on top, all offset by Location.
    ''' </summary>
    Public Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal r As ResourceControl.Management.ResourceManager)
        r.SetBrushColor(Color.White)
        g.FillRectangle(r.b, 0, Location, Width - 1, Height - 1)
        r.SetPenColor(Color.FromArgb(192, 192, 192))
        g.DrawLine(r.p, 0, Location + Height - 1, Width, Location + Height - 1)

        r.SetBrushColor(Color.Black)
        ' A type outside these four cases draws no icon, title or detail rows, only the date and
        ' price below.
        Select Case _item.Type
            Case CallHistoryItem.Types.Data
                g.DrawImage(r.imgData, r.m, r.m + Location)
                g.DrawString(lang.GetString("data"), r.xbf, r.b, r.imgw + 2 * r.m, Location + r.m)
                ' Bytes are shown in mebibytes with three decimals, so 1572864 bytes gives 1.500
                ' MB. The line sits under the title and date at 2m + xbfh + xifh.
                g.DrawString(lang.GetString("amount") + ": " + (_item.Bytes / (1024.0 * 1024.0)).ToString("0.000") + " MB", r.xf, r.b, r.imgw + 2 * r.m, Location + 2 * r.m + r.xbfh + r.xifh)
                g.DrawString(lang.GetString("endtime") + ": " + _item.EndTime.ToString(Constants.TIMEFORMAT), r.xf, r.b, r.imgw + 2 * r.m, Location + 2 * r.m + r.xbfh + r.xifh + r.xfh)

            Case CallHistoryItem.Types.MMS
                If _item.Incoming Then
                    g.DrawImage(r.imgMmsIn, r.m, r.m + Location)
                    g.DrawString(lang.GetString("incomingMMS"), r.xbf, r.b, r.imgw + 2 * r.m, Location + r.m)
                    g.DrawString(lang.GetString("from") + " " + fot, r.xf, r.b, r.imgw + 2 * r.m, Location + 2 * r.m + r.xbfh + r.xifh)
                Else
                    g.DrawImage(r.imgMmsOut, r.m, r.m + Location)
                    g.DrawString(lang.GetString("outgoingMMS"), r.xbf, r.b, r.imgw + 2 * r.m, Location + r.m)
                    g.DrawString(lang.GetString("to_") + " " + fot, r.xf, r.b, r.imgw + 2 * r.m, Location + 2 * r.m + r.xbfh + r.xifh)
                End If

            Case CallHistoryItem.Types.SMS
                If _item.Incoming Then
                    g.DrawImage(r.imgSmsIn, r.m, r.m + Location)
                    g.DrawString(lang.GetString("incomingSMS"), r.xbf, r.b, r.imgw + 2 * r.m, Location + r.m)
                    g.DrawString(lang.GetString("from") + " " + fot, r.xf, r.b, r.imgw + 2 * r.m, Location + 2 * r.m + r.xbfh + r.xifh)
                Else
                    g.DrawImage(r.imgSmsOut, r.m, r.m + Location)
                    g.DrawString(lang.GetString("outgoingSMS"), r.xbf, r.b, r.imgw + 2 * r.m, Location + r.m)
                    g.DrawString(lang.GetString("to_") + " " + fot, r.xf, r.b, r.imgw + 2 * r.m, Location + 2 * r.m + r.xbfh + r.xifh)
                End If

            Case CallHistoryItem.Types.Voice
                If _item.Incoming Then
                    g.DrawImage(r.imgCallIn, r.m, r.m + Location)
                    g.DrawString(lang.GetString("incomingcall"), r.xbf, r.b, r.imgw + 2 * r.m, Location + r.m)
                    g.DrawString(lang.GetString("from") + " " + fot, r.xf, r.b, r.imgw + 2 * r.m, Location + 2 * r.m + r.xbfh + r.xifh)
                Else
                    g.DrawImage(r.imgCallOut, r.m, r.m + Location)
                    g.DrawString(lang.GetString("outgoingcall"), r.xbf, r.b, r.imgw + 2 * r.m, Location + r.m)
                    g.DrawString(lang.GetString("to_") + " " + fot, r.xf, r.b, r.imgw + 2 * r.m, Location + 2 * r.m + r.xbfh + r.xifh)
                End If
                g.DrawString(lang.GetString("duration") + ": " + Helpers.GetDurationString(_item.Duration), r.xf, r.b, r.imgw + 2 * r.m, Location + 2 * r.m + r.xbfh + r.xifh + r.xfh)
        End Select

        ' The start date goes directly under the bold title, in the italic font whose height xifh
        ' the detail rows skip over.
        g.DrawString(_item.StartTime.ToString(Constants.DATETIMEFORMAT), r.xif, r.b, r.imgTopUp.Width + 2 * r.m, Location + r.m + r.xbfh)

        r.SetBrushColor(Color.DarkGoldenrod)
        ' The price is right-aligned: its measured width x places it to end one margin from the
        ' right edge, so Width 240, x 50 and m 4 draw it at 186.
        Dim s As String = "€ " + _item.Price.ToString("0.00")
        Dim x As Integer = CInt(g.MeasureString(s, r.xbf).Width)
        g.DrawString(s, r.xbf, r.b, Width - x - r.m, Location + r.m)

    End Sub

    ''' <summary>
    ''' Returns the localized voicemail label for the voicemail constant. Otherwise it returns the
    ''' name of the first stored contact whose number NumberComparator.Equals matches, or, failing
    ''' that, the number itself.
    ''' </summary>
    Private Function GetContactName(ByVal no As String) As String
        If no = Constants.VOICEMAIL Then
            Return lang.GetString("voicemail")
        Else
            Dim nCompare As New NumberComparator
            For Each cont As SimpleContactStore.SimpleContact In SimpleContactStore.SimpleContacts
                If nCompare.Equals(cont.number, no) Then
                    'get name for phone number
                    Return cont.name
                End If
            Next
            Return no
        End If
    End Function
    ''' <summary>
    ''' The row reacts to no input: these mouse overrides and Update leave the item unchanged.
    ''' </summary>
    Public Overrides Sub MouseDown(ByVal x As Integer, ByVal y As Integer)

    End Sub

    Public Overrides Sub MouseMove(ByVal x As Integer, ByVal y As Integer)

    End Sub

    Public Overrides Sub MouseUp()

    End Sub

    Public Overrides Sub Update(ByVal r As ResourceControl.Management.ResourceManager)

    End Sub
End Class
