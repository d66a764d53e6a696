''' <summary>
''' Hosts child controls inside an inner GraphicPanel and scrolls them by moving that panel
''' vertically, with Scrollable supplying the drag and flick logic. AddControl grows the tracked
''' content height, resizes the inner panel and rebuilds its bitmap buffer. Mouse events from the
''' inner panel and from each added control are routed to the base class handlers, which change
''' Position through ScrollItems. A 10 fps timer then moves the inner panel to Position and raises
''' DoPaint so subscribers can draw.
''' </summary>
Public Class ScrollPanel
    Inherits Scrollable

    ''' <summary>
    ''' Content height: the lowest added control's bottom plus Margin, but no less than this
    ''' control's Height at the time of the last add; zero until the first add.
    ''' </summary>
    Private TotalHeight As Integer
    ''' <summary>
    ''' Vertical offset of the inner panel: zero at the top, positive when pulled past the top,
    ''' negative when scrolled down.
    ''' </summary>
    Private Position As Integer
    Private Margin As Integer
    ''' <summary>
    ''' Blank space kept below the lowest control, in inches; for example, at 96 DPI, 0.1 * 96 = 9.6
    ''' rounds to a Margin of 10 pixels.
    ''' </summary>
    Private MarginInInch As Single = 0.1

    Private WithEvents InnerPanel As GraphicPanel


    Public Sub New()
        MyBase.New()
        InnerPanel = New GraphicPanel()
        InnerPanel.Width = Me.Width
        InnerPanel.Height = 0
        InnerPanel.BackColor = Me.BackColor
        ' The inner panel keeps the original back colour, so gray shows only where the inner panel
        ' does not cover this control, such as while it is pulled past an edge.
        Me.BackColor = Color.Gray
        Me.Controls.Add(InnerPanel)
        ' Presses on the empty area of the inner panel also drive the base class drag logic.
        AddHandler InnerPanel.MouseDown, MouseDownHandler
        AddHandler InnerPanel.MouseUp, MouseUpHandler
        AddHandler InnerPanel.MouseMove, MouseMoveHandler

        LoadBuffer()

        VisualTimer = New Timer()
        VisualTimer.Interval = CInt(1000 / FRAMES_PER_SECOND)
        VisualTimer.Enabled = True

        Dim g As Graphics = Me.CreateGraphics()
        Dim DpiX As Integer = CInt(g.DpiX)
        g.Dispose()
        g = Nothing

        ' Margin is set after LoadBuffer has run, so it is zero for the constructor's buffer load;
        ' it only affects AddControl.
        Margin = MarginInInch * DpiX
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        If disposing Then
            VisualTimer.Dispose()
            VisualTimer = Nothing
            InnerPanel.Dispose()
            InnerPanel = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Builds a bitmap the size of this control, retrying once after a garbage collection and
    ''' exiting the application if memory still runs out, then raises DoPaint and refreshes the
    ''' inner panel.
    ''' </summary>
    Private Sub LoadBuffer()
        Try
            InnerPanel.Buffer = New Bitmap(Width, Height)
        Catch ex As OutOfMemoryException
            GC.Collect()
            Try
                InnerPanel.Buffer = New Bitmap(Width, Height)
            Catch ex2 As OutOfMemoryException
                MsgBox("Your device ran out of memory. Try rebooting your device. If this error continues to appear your device might not meet the requirements to run this application.", MsgBoxStyle.OkOnly, "Out of memory")
                Application.Exit()
            End Try
        End Try
        RaiseEvent DoPaint(InnerPanel.GetGraphics, RM)
        InnerPanel.Refresh()
    End Sub

    ''' <summary>
    ''' Controls added directly here get no drag wiring and do not update TotalHeight, unlike
    ''' AddControl.
    ''' </summary>
    Public ReadOnly Property PanelControls() As Control.ControlCollection
        Get
            Return InnerPanel.Controls
        End Get
    End Property

    Protected Overrides Function GetPosition() As Integer
        Return Position
    End Function

    Protected Overrides Function GetTotalHeight() As Integer
        Return TotalHeight
    End Function

    Protected Overrides Sub ScrollItems(ByVal offset As Integer)
        ' Content no taller than the panel moves only while it is off the top, so that it gets back.
        If TotalHeight > Height OrElse Position <> 0 Then
            Position += offset
        End If
    End Sub

    Public Sub AddControl(ByVal c As Control)
        AddControl(c, c.Location)
    End Sub

    Public Sub AddControl(ByVal c As Control, ByVal pos As Point)
        c.Location = pos
        InnerPanel.Controls.Add(c)
        AddHandler c.MouseDown, MouseDownHandler
        AddHandler c.MouseUp, MouseUpHandler
        AddHandler c.MouseMove, MouseMoveHandler

        ' Example: with Height 300, Margin 10, and a 50-pixel control at Y 400, TotalHeight =
        ' Max(Max(0, 460), 300) = 460.
        TotalHeight = Math.Max(Math.Max(TotalHeight, pos.Y + c.Height + Margin), Height)
        InnerPanel.Height = TotalHeight
        LoadBuffer()
    End Sub

    ''' <summary>
    ''' Only the width follows the control, because the inner panel's height tracks content.
    ''' </summary>
    Private Sub ScrollPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        InnerPanel.Width = Me.Width
        LoadBuffer()
    End Sub

    Private Sub VisualTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles VisualTimer.Tick
        ' This is the only place Position is applied, so drag and flick motion shows every 100 ms
        ' (CInt(1000 / 10)).
        InnerPanel.Location = New Point(0, Position)
        RaiseEvent DoPaint(InnerPanel.GetGraphics, RM)
    End Sub

    Public ReadOnly Property ScrollPosition() As Integer
        Get
            Return Position
        End Get
    End Property
    Public Event DoPaint(ByVal g As Graphics, ByVal r As ResourceControl.Management.ResourceManager)

    Public Event PanelMouseDown As MouseEventHandler
    ''' <summary>
    ''' Only presses on the inner panel itself are forwarded; presses on added controls are not.
    ''' </summary>
    Private Sub InnerPanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles InnerPanel.MouseDown
        RaiseEvent PanelMouseDown(sender, e)
    End Sub

    Private WithEvents VisualTimer As Timer
    Private Const FRAMES_PER_SECOND As Integer = 10
End Class
