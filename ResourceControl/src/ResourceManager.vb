Imports System.Reflection

''' <summary>
''' Drawing resources shared by the list rows: one brush and one pen that callers recolour, the
''' margin, three fonts with their pixel heights and the row icons. Figures are given at 96 DPI
''' and scaled to the screen's DPI.
''' </summary>
Public Class ResourceManager
    Public ReadOnly b As New SolidBrush(Color.Black)
    Public ReadOnly p As New Pen(Color.Black)

    Public ReadOnly m As Integer
    Public ReadOnly xbfh, xfh, xifh As Integer
    Public ReadOnly xbf, xf, xif As Font

    Public ReadOnly imgTopUp, imgData, imgCallIn, imgCallOut, imgSmsIn, imgSmsOut, imgMmsIn, imgMmsOut As Image
    Public ReadOnly imgw As Integer

    Public Sub New()
        Dim scale As Single
        Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
            scale = g.DpiY / 96.0F
        End Using
        m = CInt(4 * scale)
        xbfh = CInt(16 * scale)
        xfh = CInt(14 * scale)
        xifh = CInt(12 * scale)
        ' The em size is three quarters of the line height, which leaves room for ascent and descent.
        xbf = New Font(FontFamily.GenericSansSerif, 0.75F * xbfh, FontStyle.Bold, GraphicsUnit.Pixel)
        xf = New Font(FontFamily.GenericSansSerif, 0.75F * xfh, FontStyle.Regular, GraphicsUnit.Pixel)
        xif = New Font(FontFamily.GenericSansSerif, 0.75F * xifh, FontStyle.Italic, GraphicsUnit.Pixel)

        imgTopUp = LoadIcon("imgTopUp")
        imgData = LoadIcon("imgData")
        imgCallIn = LoadIcon("imgCallIn")
        imgCallOut = LoadIcon("imgCallOut")
        imgSmsIn = LoadIcon("imgSmsIn")
        imgSmsOut = LoadIcon("imgSmsOut")
        imgMmsIn = LoadIcon("imgMmsIn")
        imgMmsOut = LoadIcon("imgMmsOut")
        imgw = imgTopUp.Width
    End Sub

    Private Shared Function LoadIcon(ByVal name As String) As Image
        ' The stream stays open: a bitmap reads from its stream for as long as it lives.
        Return New Bitmap(Assembly.GetExecutingAssembly().GetManifestResourceStream(name & ".png"))
    End Function

    Public Sub SetBrushColor(ByVal c As Color)
        b.Color = c
    End Sub

    Public Sub SetPenColor(ByVal c As Color)
        p.Color = c
    End Sub
End Class
