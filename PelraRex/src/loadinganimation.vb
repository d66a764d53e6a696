Imports System.Windows.Forms
Imports System.Drawing
Imports System.Collections.Generic

''' <summary>
''' Five boxes in a row, all gray, with one drawn black that moves on every 300 ms tick.
''' </summary>
Public Class LoadingAnimation
    Inherits Panel

    Private WithEvents tmr As New Timer

    Dim kotjes As New List(Of Rectangle)
    Dim cur As Integer = 0

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        If disposing Then
            tmr.Dispose()
        End If
    End Sub

    Public Sub StopAnim()
        tmr.Enabled = False
    End Sub

    Public Sub ResumeAnim()
        tmr.Enabled = True
    End Sub

    ''' <summary>
    ''' The animation runs from construction; StopAnim and ResumeAnim only toggle the timer.
    ''' </summary>
    Public Sub New()
        tmr.Interval = 300
        tmr.Enabled = True
        load()
    End Sub

    ''' <summary>
    ''' The boxes are built at construction and rebuilt on every resize. Each box starts at a fifth
    ''' of the width and fills 80% of that slot. For a width of 100, boxes 16 wide start at x 0,
    ''' 20, 40, 60 and 80, with full height.
    ''' </summary>
    Private Sub load()
        Dim fullheight As Integer = Me.Height
        Dim boxwidth As Integer
        Dim slotwidth As Integer = Me.Width \ 5
        boxwidth = CInt(0.8 * slotwidth)

        kotjes.Clear()
        For i = 0 To 4
            kotjes.Add(New Rectangle(i * slotwidth, 0, boxwidth, fullheight))
        Next

    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmr.Tick
        cur += 1
        ' cur cycles 0 to 4, one step per box.
        If cur = 5 Then
            cur = 0
        End If
        Refresh()
    End Sub


    ''' <summary>
    ''' A disabled control stops ticking and paints nothing.
    ''' </summary>
    Private Sub LoadingAnimation_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        tmr.Enabled = Me.Enabled
        Me.Invalidate()
    End Sub

    Private Sub LoadingAnimation_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim gr = e.Graphics
        If Me.Enabled Then
            Dim myBrush As SolidBrush

            ' teken het staartje donkerder grijs
            myBrush = New SolidBrush(Color.Gray)
            For Each kotje In kotjes
                gr.FillRectangle(myBrush, kotje)
            Next
            myBrush.Dispose()

            ' teken de kop zwart
            myBrush = New SolidBrush(Color.Black)
            gr.FillRectangle(myBrush, kotjes(cur))
            myBrush.Dispose()
        End If
    End Sub

    Private Sub LoadingAnimation_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        load()
    End Sub
End Class
