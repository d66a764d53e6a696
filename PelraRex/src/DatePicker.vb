' A date-range picker control with two text fields, a calendar and an OK button. Whichever field
' last got focus (it is highlighted beige) decides whether a calendar pick sets the start or the
' end date. Each pick also keeps the start no later than the end, then both fields are redrawn.
' After a start date is picked, focus is moved to the until field. OK raises Done, and the caller
' then reads From and Until.
Imports System.Windows.Forms

Public Class DatePicker
    Private Enum fields
        from_
        until
    End Enum

    Public Event Done()

    ''' <summary>
    ''' Backing value for Halfsize; the constructor pushes its default False to the child controls.
    ''' </summary>
    Private h As Boolean = False
    Private selectedfield As fields = fields.from_
    Private fromdate As Date = Date.Today
    Private untildate As Date = Date.Today

    Private Sub DispDates()
        txtFrom.Text = fromdate.ToString(Constants.DATEFORMAT)
        txtUntil.Text = untildate.ToString(Constants.DATEFORMAT)
    End Sub

    Public Sub New()

        InitializeComponent()

        Dim rm As Resources.ResourceManager = New Resources.ResourceManager("PelraRex.Strings", GetType(About).Assembly)

        txtFrom.Halfsize = h
        txtUntil.Halfsize = h
        btnOk.Halfsize = h

        txtFrom.Info = rm.GetString("datepicker_from")
        txtFrom.LongestText = rm.GetString("datepicker_longest")
        txtUntil.Info = rm.GetString("datepicker_until")
        txtUntil.LongestText = rm.GetString("datepicker_longest")

        cal.TodayDate = Date.Today
        cal.SelectionStart = Date.Today
        cal.SelectionEnd = Date.Today

        selectedfield = fields.from_
        txtFrom.BackColor = Color.Beige
        txtUntil.BackColor = Color.White

        DispDates()

    End Sub

    Public ReadOnly Property From() As Date
        Get
            Return fromdate
        End Get
    End Property

    Public ReadOnly Property Until() As Date
        Get
            ' Returns the day after the chosen end, so the range is exclusive at the top: an end
            ' of 5 March yields 6 March, and a "< Until" test covers all of 5 March.
            Return untildate.AddDays(1)
        End Get
    End Property

    Public Property Halfsize() As Boolean
        Get
            Return h
        End Get
        Set(ByVal Value As Boolean)
            ' Child controls are only resized when the value really changes.
            If h <> Value Then
                h = Value

                txtFrom.Halfsize = h
                txtUntil.Halfsize = h
                btnOk.Halfsize = h
            End If
        End Set
    End Property

    Private Sub txtFrom_Click() Handles txtFrom.MyGotFocus
        selectedfield = fields.from_
        txtFrom.BackColor = Color.Beige
        txtUntil.BackColor = Color.White
    End Sub

    Private Sub txtUntil_Click() Handles txtUntil.MyGotFocus
        selectedfield = fields.until
        txtFrom.BackColor = Color.White
        txtUntil.BackColor = Color.Beige
    End Sub

    Private Sub cal_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles cal.DateChanged
        Select Case selectedfield
            Case fields.from_
                fromdate = cal.SelectionStart
                ' Pushes the end forward if needed: picking a start of 10th while the end is 8th
                ' makes the end the 10th too.
                If untildate.ToFileTime < fromdate.ToFileTime Then untildate = fromdate
                ' Moves input to the end field, so the next calendar pick fills in the range's
                ' end.
                txtUntil.Focus()
            Case fields.until
                untildate = cal.SelectionEnd
                ' Mirror of the start case: an end earlier than the start drags the start back to
                ' it.
                If untildate.ToFileTime < fromdate.ToFileTime Then fromdate = untildate
        End Select

        DispDates()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        RaiseEvent Done()
    End Sub
End Class
