''' <summary>
''' Abstract base that turns left-button mouse drags into vertical scrolling with flick momentum,
''' rubber-band edges and tap detection. Subclasses report position and content height and apply
''' offsets in ScrollItems. They also attach MouseDownHandler, MouseMoveHandler and MouseUpHandler
''' to their controls. A drag moves content directly, at half the distance past an edge. A release
''' within 250 ms of the press turns the dragged distance into a velocity, which a 50 ms timer
''' decays and then follows with a snap back into range. A release near the press point raises
''' OnPress unless that press stopped ongoing motion.
''' </summary>
Public MustInherit Class Scrollable
    Inherits UserControl

    Public Delegate Sub Pressed(ByVal sender As Control, ByVal e As MouseEventArgs)
    Public Event OnPress As Pressed

    ''' <summary>
    ''' Shared by every instance; subclasses pass it to painting.
    ''' </summary>
    Protected Shared ReadOnly RM As New ResourceControl.Management.ResourceManager

    'Animation properties
    '''''''''''''''''''''
    Private WithEvents AnimationTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Signed speed with the same sign as the drag that produced it; a flick clamps it to
    ''' ±MaxVelocity.
    ''' </summary>
    Private Velocity As Single = 0F
    Private Const SnapBackFactor As Single = 0.2
    Private Const MaxVelocity As Single = 1000
    Private Const DeaccelerationFactor As Single = 0.95
    Private Const RapidDeaccelerationFactor As Single = 0.5


    'Variables for detecting flick
    '''''''''''''''''''''''''''''''
    Private Const MilisecondsToCancelFlick As Integer = 250
    ''' <summary>
    ''' Press time in milliseconds, compared on release to tell a flick from a slow drag.
    ''' </summary>
    Private LastMouseDownMiliseconds As Long
    Private MouseDownPoint As Point = Point.Empty
    ' contains the position of the mouse when it is pressed down. 

    ' The tolerance used to detect clicks on the screen
    ''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Const FingerToleranceInInch As Single = 0.2
    ''' <summary>
    ''' Example: at 96 DPI, 0.2 * 96 = 19.2 rounds to 19 pixels.
    ''' </summary>
    Private ReadOnly FingerTolerance As Integer 'converted from FingerToleranceInInch via current DpiX

    'Variables for handling dragging
    ''''''''''''''''''''''''''''''''
    Private PreviousPoint As Point = Point.Empty
    Private MouseIsDown As Boolean = False
    ''' <summary>
    ''' Sum of the raw vertical moves since the press, before any halving at an edge.
    ''' </summary>
    Private DraggedDistance As Integer = 0
    Private ScrollLock As Boolean

    Private Const DragDistanceFactorPerDotPerInch As Single = 0.54347825F
    ''' <summary>
    ''' Example: at 96 DPI the factor is about 52.17, so a 10-pixel flick gives a velocity near 522
    ''' and a 20-pixel flick is clamped to 1000.
    ''' </summary>
    Private ReadOnly DragDistanceFactor As Single 'converted from DragDistanceFactorPerDotPerInch via current DpiX


    Public Sub New()

        'Initialize animation timer and variables
        '''''''''''''''''''''''''''''''''''''''''
        AnimationTimer = New Timer()
        ' Runs from construction onward, so DoAutomaticMotion is called every 50 ms even when
        ' idle.
        AnimationTimer.Enabled = True
        AnimationTimer.Interval = 50

        Dim g As Graphics = Me.CreateGraphics()
        Dim DpiX As Integer = CInt(g.DpiX)
        g.Dispose()
        g = Nothing

        FingerTolerance = FingerToleranceInInch * DpiX

        DragDistanceFactor = DragDistanceFactorPerDotPerInch * DpiX
    End Sub

    Public Sub StopScrolling()
        ' Only the mouse handlers check the lock; the timer keeps running, so content that is out
        ' of range still snaps back.
        ScrollLock = True
        Velocity = 0
    End Sub

    Public Sub ResumeScrolling()
        ScrollLock = False
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        If disposing Then
            AnimationTimer.Dispose()
        End If
    End Sub

    ' The following delegates handle dragging logic and animated snap back
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Protected MouseDownHandler As New MouseEventHandler(AddressOf DownHandler)
    Private Sub DownHandler(ByVal sender As Control, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Left AndAlso Not ScrollLock Then
            ' A press during motion stops it and marks the press so that its release raises no
            ' OnPress.
            If Not (Velocity = 0) Then
                Velocity = 0
                CancelClick = True
            End If
            MouseIsDown = True
            ' Press, move and release points all pass through Helpers.GetAbsolute with the sender
            ' and Me, so they are compared in the same frame whatever control received them.
            MouseDownPoint = Helpers.GetAbsolute(New Point(e.X, e.Y), sender, Me)
            PreviousPoint = MouseDownPoint
            LastMouseDownMiliseconds = Now.Ticks / TimeSpan.TicksPerMillisecond
        End If
    End Sub

    Protected MouseMoveHandler As New MouseEventHandler(AddressOf MoveHandler)
    Private Sub MoveHandler(ByVal sender As Control, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Left AndAlso Not ScrollLock Then
            Dim c As Point = Helpers.GetAbsolute(New Point(e.X, e.Y), sender, Me)
            ' Only the change since the last move is applied, so repeated moves do not compound.
            Dim dy As Integer = c.Y - PreviousPoint.Y
            DraggedDistance += dy

            If IsOutOfBounds() Then
                ' Past an edge, the content follows the finger at half the distance, while
                ' DraggedDistance still counts the full move.
                dy = dy / 2
            End If

            ScrollItems(dy)
            PreviousPoint = c
        End If
    End Sub

    ' UP handler checks if user is flicking to either cancel flick or to set velocity
    ' It also handles bringing items back into the visible range
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Protected MouseUpHandler As New MouseEventHandler(AddressOf UpHandler)
    Private CancelClick As Boolean
    Private Sub UpHandler(ByVal sender As Control, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Left AndAlso Not ScrollLock Then
            'Check if user was flicking
            If ((Now.Ticks / TimeSpan.TicksPerMillisecond) - LastMouseDownMiliseconds) <= MilisecondsToCancelFlick Then
                Velocity = Math.Min(Math.Max(DragDistanceFactor * (DraggedDistance), -MaxVelocity), MaxVelocity)
                DraggedDistance = 0
                ' Applies the first momentum step at once instead of waiting for the next tick.
                DoAutomaticMotion()
            Else
                Velocity = 0
                DraggedDistance = 0
            End If

            MouseIsDown = False

            ' A tap is a release inside the finger tolerance box around the press point; this can
            ' follow a short flick, and OnPress then zeroes its velocity.
            If P1inToleranceP2(Helpers.GetAbsolute(New Point(e.X, e.Y), sender, Me), MouseDownPoint) Then
                If Not CancelClick Then
                    RaiseEvent OnPress(Me, e)
                    Velocity = 0
                End If
            End If
            ' The press that stopped motion ends here, whether it was a tap or a drag.
            CancelClick = False
        End If
    End Sub

    Private Function P1inToleranceP2(ByVal p1 As Point, ByVal p2 As Point) As Boolean
        ' The box is inclusive on both axes; for example, with tolerance 19 and a press at
        ' (100,100), a release at (119,81) counts but one at (120,100) does not.
        Return (p1.X >= p2.X - FingerTolerance And p1.X <= p2.X + FingerTolerance And p1.Y >= p2.Y - FingerTolerance And p1.Y <= p2.Y + FingerTolerance)
    End Function

    Private Sub AnimationTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnimationTimer.Tick
        DoAutomaticMotion()
    End Sub

    ''' <summary>
    ''' True when content is pulled past the top or, only when content is taller than the control,
    ''' when its bottom edge is above the control's bottom; for example, Height 300, TotalHeight 500
    ''' and Position -250 give 250 &lt; 300.
    ''' </summary>
    Private Function IsOutOfBounds() As Boolean
        If Not (GetPosition() = 0) Then
            If GetPosition() > 0 Then
                Return True
            ElseIf GetTotalHeight() > Height Then
                Dim y = GetPosition() + GetTotalHeight()
                If y < Height Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function

    Private Sub DoAutomaticMotion()
        If Not MouseIsDown Then
            ' Decay is applied twice per tick: 0.95 * 0.95 = 0.9025 in range and 0.95 * 0.5 =
            ' 0.475 past an edge.
            Velocity *= DeaccelerationFactor
            If IsOutOfBounds() Then
                Velocity *= RapidDeaccelerationFactor
            Else
                Velocity *= DeaccelerationFactor
            End If
            ' t = 50 / 1000 = 0.05, so each tick moves Velocity / 20 pixels; for example, 1000
            ' decays to 902.5 and moves 45 pixels, and motion ends once the decayed speed is below
            ' 20.
            Dim t As Single = AnimationTimer.Interval / MaxVelocity
            Dim dy As Single = t * Velocity

            ' Below one pixel per tick, motion stops and gives way to snapping back.
            If Math.Abs(dy) >= 1 Then
                ScrollItems(CInt(dy))
            Else
                Velocity = 0
                If Not (GetPosition() = 0) Then
                    If (GetPosition() > 0) Then
                        ' Closes 20% of a top overshoot per tick, at least one pixel; for example,
                        ' a Position of 30 moves by -6.
                        ScrollItems(-Math.Max(1, CInt(SnapBackFactor * GetPosition())))
                    ElseIf GetTotalHeight() > Height Then
                        Dim y = GetPosition() + GetTotalHeight()
                        If y < Height Then
                            ' Closes 20% of a bottom gap per tick; for example, Height 300 and y
                            ' 250 move by +10.
                            ScrollItems(Math.Max(1, CInt((SnapBackFactor * (Height - y)))))
                        End If
                    Else
                        ' Content no taller than the control that is scrolled below zero returns
                        ' toward zero; for example, Position -40 moves by +8, and -3 moves by 1.
                        ScrollItems(Math.Max(1, -CInt(SnapBackFactor * GetPosition())))
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Subclasses add offset to their position, with zero meaning the top; snap-back relies on a
    ''' negative offset lowering a positive position.
    ''' </summary>
    Protected MustOverride Sub ScrollItems(ByVal offset As Integer)
    Protected MustOverride Function GetPosition() As Integer
    Protected MustOverride Function GetTotalHeight() As Integer
End Class
