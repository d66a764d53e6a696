Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives controls as a user would: mouse events, paints and timer ticks.
''' </summary>
Module Ui
    Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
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

    ''' <summary>
    ''' A quick drag: released at once, so it leaves the content gliding.
    ''' </summary>
    Sub Flick(ByVal c As Control, ByVal x As Integer, ByVal y1 As Integer, ByVal y2 As Integer)
        Down(c, x, y1)
        Move(c, x, y2)
        Up(c, x, y2)
    End Sub

    Sub PaintOn(ByVal c As Control, ByVal g As Graphics)
        Raise(c, "OnPaint", New PaintEventArgs(g, c.ClientRectangle))
    End Sub

    ''' <summary>
    ''' Shows frm modally, as the program does, and runs act once it is on screen. False when frm
    ''' was still open after ten seconds and had to be closed.
    ''' </summary>
    Function Modal(ByVal frm As Form, ByVal act As Action) As Boolean
        Dim timedOut As Boolean
        Dim t As New System.Windows.Forms.Timer With {.Interval = 10000}
        AddHandler t.Tick, Sub()
                               timedOut = True
                               frm.Close()
                           End Sub
        AddHandler frm.Shown, Sub()
                                  t.Start()
                                  act()
                              End Sub
        frm.ShowDialog()
        t.Dispose()
        Return Not timedOut
    End Function

    ''' <summary>
    ''' Lets the timers run until done is true or ten seconds have passed.
    ''' </summary>
    Function Pump(ByVal done As Func(Of Boolean)) As Boolean
        Dim until As Date = Now.AddSeconds(10)
        While Not done() AndAlso Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Return done()
    End Function
End Module
