Imports ScrollUI.Controls
Imports ResourceControl.Management

Public Class ScrollUIControlsTests

    Private Class Row
        Inherits ListItem
        Public Paints, Downs, Ups As Integer
        Public Overrides Sub Init(ByVal r As ResourceManager)
            Height = 50
        End Sub
        Public Overrides Sub Paint(ByVal g As Graphics, ByVal r As ResourceManager)
            Paints += 1
        End Sub
        Public Overrides Sub MouseDown(ByVal x As Integer, ByVal y As Integer)
            Downs += 1
        End Sub
        Public Overrides Sub MouseMove(ByVal x As Integer, ByVal y As Integer)
        End Sub
        Public Overrides Sub MouseUp()
            Ups += 1
        End Sub
        Public Overrides Sub Update(ByVal r As ResourceManager)
        End Sub
    End Class

    ''' <summary>
    ''' Opens the protected scrolling state to the tests.
    ''' </summary>
    Private Class Panel
        Inherits ScrollPanel
        Public ReadOnly Property Total() As Integer
            Get
                Return GetTotalHeight()
            End Get
        End Property
    End Class

    Private Function NewList(ByVal count As Integer, ByRef rows As List(Of Row)) As KineticListBox
        Dim lst As New KineticListBox With {.Size = New Size(240, 200)}
        rows = New List(Of Row)
        For i = 1 To count
            rows.Add(New Row())
            lst.AddItem(rows.Last)
        Next
        Return lst
    End Function

    <Fact>
    Public Sub KineticListBox_StacksScrollsAndPaintsVisibleRowsOnly()
        Dim rows As List(Of Row) = Nothing
        Dim lst = NewList(10, rows)
        Assert.Equal({0, 50, 100, 150, 200, 250, 300, 350, 400, 450}, rows.Select(Function(r) r.Location))
        Assert.Equal(Enumerable.Range(0, 10), rows.Select(Function(r) r.Index))
        Assert.All(rows, Sub(r) Assert.Same(lst, r.Parent))

        Ui.Drag(lst, 20, 180, 80)
        Assert.Equal(-100, rows(0).Location)
        Assert.Equal(250, rows(7).Location)
        ' The press and the release reach the row under the finger, once each.
        Assert.Equal(1, rows(3).Downs)
        Assert.Equal(1, rows(3).Ups)

        Using bmp As New Bitmap(240, 200), g = Graphics.FromImage(bmp)
            Ui.PaintOn(lst, g)
        End Using
        ' Rows 2 to 5 (top -100 to 150 down to 150 to 200) are on screen.
        Assert.Equal({0, 0, 1, 1, 1, 1, 0, 0, 0, 0}, rows.Select(Function(r) r.Paints))

        lst.Clear()
        lst.AddItem(rows(0))
        Assert.Equal(0, rows(0).Location)
    End Sub

    <Fact>
    Public Sub KineticListBox_FlickGlidesOnAfterRelease()
        Dim rows As List(Of Row) = Nothing
        Dim lst = NewList(20, rows)
        Dim first = rows(0)
        Ui.Flick(lst, 20, 150, 130)
        Assert.Equal(-20, first.Location)
        Assert.True(Ui.Pump(Function() first.Location < -60))
    End Sub

    <Fact>
    Public Sub KineticListBox_OverscrollResistsAndSnapsBack()
        Dim rows As List(Of Row) = Nothing
        Dim lst = NewList(10, rows)
        Dim first = rows(0)
        ' Pulled down past the top: the first pixel moves fully, later ones by half.
        Ui.Down(lst, 20, 10)
        Ui.Move(lst, 20, 20)
        Ui.Move(lst, 20, 40)
        Assert.Equal(20, first.Location)
        Threading.Thread.Sleep(300)
        Ui.Up(lst, 20, 40)
        Assert.True(Ui.Pump(Function() first.Location = 0))

        ' Pushed up past the bottom: 500 pixels of rows in 200 leave 300 to scroll.
        Ui.Drag(lst, 20, 190, 0)
        Ui.Drag(lst, 20, 190, 0)
        Assert.True(first.Location < -300)
        Assert.True(Ui.Pump(Function() first.Location = -300))
    End Sub

    <Fact>
    Public Sub Scrollable_TapRaisesOnPressOnlyWithinFingerTolerance()
        Dim rows As List(Of Row) = Nothing
        Dim lst = NewList(10, rows)
        Dim presses As Integer
        AddHandler lst.OnPress, Sub(s, e) presses += 1
        Ui.Down(lst, 100, 100)
        Ui.Up(lst, 110, 110)
        Assert.Equal(1, presses)
        ' At 96 DPI the tolerance is 19 pixels: 20 away is a drag, not a tap.
        Ui.Drag(lst, 100, 100, 120)
        Assert.Equal(1, presses)

        ' A press that stops a glide is not a tap.
        Ui.Flick(lst, 100, 150, 100)
        Ui.Down(lst, 100, 100)
        Ui.Up(lst, 100, 100)
        Assert.Equal(1, presses)
        ' Nor is one that stops a glide and drags on, but the next tap is.
        Ui.Flick(lst, 100, 150, 100)
        Ui.Drag(lst, 100, 100, 150)
        Ui.Down(lst, 100, 100)
        Ui.Up(lst, 100, 100)
        Assert.Equal(2, presses)
        ' A glide that has come to rest leaves nothing to stop: the next tap counts.
        Ui.Flick(lst, 100, 150, 100)
        Dim seen As Integer = Integer.MinValue, stillSince As Date = Now
        Assert.True(Ui.Pump(Function()
                                If rows(0).Location <> seen Then seen = rows(0).Location : stillSince = Now
                                Return Now > stillSince.AddMilliseconds(500)
                            End Function))
        Ui.Down(lst, 100, 100)
        Ui.Up(lst, 100, 100)
        Assert.Equal(3, presses)

        lst.StopScrolling()
        Ui.Down(lst, 100, 100)
        Ui.Up(lst, 100, 100)
        Assert.Equal(3, presses)
    End Sub

    <Fact>
    Public Sub ScrollPanel_ScrollsAddedControlsAndPaintsOnItsPanel()
        Dim pnl As New Panel With {.Size = New Size(240, 200)}
        Dim labels As New List(Of Label)
        For i = 0 To 9
            labels.Add(New Label With {.Size = New Size(200, 30)})
            pnl.AddControl(labels(i), New Point(10, i * 40))
        Next
        Assert.Same(pnl.PanelControls.Owner, labels(0).Parent)
        ' The content ends at the lowest control plus the margin: 360 + 30 + 10.
        Assert.Equal(400, pnl.Total)

        Ui.Drag(labels(4), 5, 20, 5)
        Assert.Equal(-15, pnl.ScrollPosition)
        Ui.Drag(labels(4), 5, 5, 20)
        Assert.Equal(0, pnl.ScrollPosition)

        pnl.StopScrolling()
        Ui.Drag(labels(4), 5, 20, 5)
        Assert.Equal(0, pnl.ScrollPosition)
        pnl.ResumeScrolling()
        Ui.Drag(labels(4), 5, 20, 5)
        Assert.Equal(-15, pnl.ScrollPosition)

        Dim painted As Boolean
        AddHandler pnl.DoPaint, Sub(g, r)
                                    g.FillRectangle(Brushes.Red, 0, 0, 5, 5)
                                    painted = r IsNot Nothing
                                End Sub
        Assert.True(Ui.Pump(Function() painted))

        Dim pressedOnPanel As Integer
        AddHandler pnl.PanelMouseDown, Sub(s, e) pressedOnPanel += 1
        Ui.Down(labels(0), 5, 5)
        Ui.Down(pnl.PanelControls.Owner, 5, 5)
        Assert.Equal(1, pressedOnPanel)
    End Sub

    <Fact>
    Public Sub ScrollPanel_TotalHeightOnlyGrowsAndShortContentStaysAtTheTop()
        Dim pnl As New Panel With {.Size = New Size(240, 200)}
        Dim low As New Label With {.Size = New Size(100, 40)}
        pnl.AddControl(low, New Point(0, 100))
        ' Shorter content still counts the panel's full height.
        Assert.Equal(200, pnl.Total)
        Ui.Drag(low, 5, 30, 5)
        Assert.Equal(0, pnl.ScrollPosition)

        pnl.AddControl(New Label With {.Size = New Size(100, 40)}, New Point(0, 300))
        Assert.Equal(350, pnl.Total)
        pnl.AddControl(New Label With {.Size = New Size(100, 40)}, New Point(0, 10))
        Assert.Equal(350, pnl.Total)

        ' Scrolled up, then made taller than its content: it snaps back to the top.
        Ui.Drag(low, 5, 30, 5)
        Assert.Equal(-25, pnl.ScrollPosition)
        pnl.Height = 400
        Assert.True(Ui.Pump(Function() pnl.ScrollPosition = 0))
    End Sub
End Class
