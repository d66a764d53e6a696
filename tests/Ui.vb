Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives controls as a user would: mouse events, paints and timer ticks.
''' </summary>
Module Ui
    Private Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        c.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, New Object() {e})
    End Sub

    Sub Down(ByVal c As Control, ByVal x As Integer, ByVal y As Integer)
        Raise(c, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    Sub Move(ByVal c As Control, ByVal x As Integer, ByVal y As Integer)
        Raise(c, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, x, y, 0))
    End Sub

    Sub Up(ByVal c As Control, ByVal x As Integer, ByVal y As Integer)
        Raise(c, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    ''' <summary>
    ''' A slow drag: held longer than a flick, so it leaves no speed behind.
    ''' </summary>
    Sub Drag(ByVal c As Control, ByVal x As Integer, ByVal y1 As Integer, ByVal y2 As Integer)
        Down(c, x, y1)
        Move(c, x, y2)
        Thread.Sleep(300)
        Up(c, x, y2)
    End Sub

    Sub PaintOn(ByVal c As Control, ByVal g As Graphics)
        Raise(c, "OnPaint", New PaintEventArgs(g, c.ClientRectangle))
    End Sub

    ''' <summary>
    ''' Lets the timers run until done is true or two seconds have passed.
    ''' </summary>
    Function Pump(ByVal done As Func(Of Boolean)) As Boolean
        Dim until As Date = Now.AddSeconds(2)
        While Not done() AndAlso Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Return done()
    End Function
End Module
