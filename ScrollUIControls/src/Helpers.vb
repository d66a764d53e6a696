Public Class Helpers
    ''' <summary>
    ''' Returns p, given in sender's client coordinates, in relativeTo's client coordinates.
    ''' </summary>
    Public Shared Function GetAbsolute(ByVal p As Point, ByVal sender As Control, ByVal relativeTo As Control) As Point
        ' Walking up the parents needs no window handles; a control outside relativeTo goes
        ' through the screen.
        Dim c As Control = sender
        Dim q As Point = p
        While c IsNot relativeTo
            If c Is Nothing Then Return relativeTo.PointToClient(sender.PointToScreen(p))
            q.Offset(c.Left, c.Top)
            c = c.Parent
        End While
        Return q
    End Function
End Class
