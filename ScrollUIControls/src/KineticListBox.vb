''' <summary>
''' Owner-drawn list: its rows are stacked top to bottom, scroll with the finger and are painted
''' on an off-screen buffer, visible rows only.
''' </summary>
Public Class KineticListBox
    Inherits Scrollable

    Private Items As New List(Of ListItem)
    Private Position As Integer
    Private TotalHeight As Integer
    Private Buffer As Bitmap
    Private PressedItem As ListItem

    Public Sub New()
        MyBase.New()
        ' Scrollable's constructor made the window to read the DPI, before the list has a parent;
        ' under Mono such a window stays with its hidden foster parent when the list starts hidden.
        DestroyHandle()
        AddHandler MouseDown, MouseDownHandler
        AddHandler MouseUp, MouseUpHandler
        AddHandler MouseMove, MouseMoveHandler
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        If disposing AndAlso Buffer IsNot Nothing Then Buffer.Dispose()
    End Sub

    Public Sub AddItem(ByVal item As ListItem)
        item.Parent = Me
        item.Index = Items.Count
        item.Init(RM)
        AddHandler item.ContentChanged, AddressOf Item_ContentChanged
        Items.Add(item)
        PlaceItems()
    End Sub

    Public Sub Clear()
        For Each item In Items
            RemoveHandler item.ContentChanged, AddressOf Item_ContentChanged
        Next
        Items.Clear()
        PressedItem = Nothing
        Position = 0
        PlaceItems()
    End Sub

    Private Sub Item_ContentChanged(ByVal sender As IListItem, ByVal c As Object)
        sender.Update(RM)
        PlaceItems()
    End Sub

    ''' <summary>
    ''' Stacks the rows from Position down and repaints.
    ''' </summary>
    Private Sub PlaceItems()
        Dim y As Integer = Position
        For Each item In Items
            item.Location = y
            item.Width = Width
            item.ParentHeight = Height
            y += item.Height
        Next
        TotalHeight = y - Position
        Invalidate()
    End Sub

    Protected Overrides Function GetPosition() As Integer
        Return Position
    End Function

    Protected Overrides Function GetTotalHeight() As Integer
        Return TotalHeight
    End Function

    Protected Overrides Sub ScrollItems(ByVal offset As Integer)
        Position += offset
        PlaceItems()
    End Sub

    Private Function ItemAt(ByVal y As Integer) As ListItem
        For Each item In Items
            If y >= item.Location AndAlso y < item.Location + item.Height Then Return item
        Next
        Return Nothing
    End Function

    ' The rows get coordinates relative to their own top left corner.
    Private Sub KineticListBox_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
        PressedItem = ItemAt(e.Y)
        If PressedItem IsNot Nothing Then PressedItem.MouseDown(e.X, e.Y - PressedItem.Location)
    End Sub

    Private Sub KineticListBox_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
        If PressedItem IsNot Nothing Then PressedItem.MouseMove(e.X, e.Y - PressedItem.Location)
    End Sub

    Private Sub KineticListBox_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp
        If PressedItem IsNot Nothing Then PressedItem.MouseUp()
        PressedItem = Nothing
    End Sub

    Private Sub KineticListBox_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        If Buffer IsNot Nothing Then Buffer.Dispose()
        Buffer = Nothing
        PlaceItems()
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        ' The whole surface comes from the buffer.
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If Width <= 0 OrElse Height <= 0 Then Return
        If Buffer Is Nothing Then Buffer = New Bitmap(Width, Height)
        Using g As Graphics = Graphics.FromImage(Buffer), back As New SolidBrush(BackColor)
            g.FillRectangle(back, 0, 0, Width, Height)
            For Each item In Items
                If item.Visible Then item.Paint(g, RM)
            Next
        End Using
        e.Graphics.DrawImage(Buffer, 0, 0)
    End Sub
End Class
