Imports System.Threading
Public Class Credit
    Protected Class LoadBalanceThread
        ''' <summary>
        ''' The form that receives the result; each worker only calls Invoke on it, so the handlers
        ''' run on the form's UI thread rather than on this worker thread.
        ''' </summary>
        Private frm As Credit

        Public Sub New(ByVal frm As Credit)
            Me.frm = frm
        End Sub

        Public Sub Run()

            ' Runs on the worker thread started by Credit_Load or btnBalance_Click, so the UI
            ' stays responsive while the API call is in flight.
            Dim MyInfo As BalanceInfo = APIMethods.GetBalance()

            ' A Nothing result is treated as a failure, and OnError closes the whole form whatever
            ' view is showing.
            If Not MyInfo Is Nothing Then 'Invoke callback
                frm.Invoke(frm.OnDone, MyInfo)
            Else
                frm.Invoke(frm.OnError)
            End If
        End Sub
    End Class

    Protected Class LoadTopUpThread
        Private frm As Credit

        Public Sub New(ByVal frm As Credit)
            Me.frm = frm
        End Sub

        Public Sub Run()

            ' Unlike the call history, the top-up request takes no user-chosen date range; the
            ' form passes fixed arguments each time.
            Dim MyTopups As List(Of TopupItem) = APIMethods.GetTopUpHistory(Date.MinValue, Date.MinValue, -1, -1)

            If Not MyTopups Is Nothing Then 'Invoke callback
                frm.Invoke(frm.OnTopUpDone, MyTopups)
            Else
                frm.Invoke(frm.OnError)
            End If
        End Sub
    End Class

    Protected Class LoadCallHistoryThread
        Private frm As Credit
        Private fromd As Date
        Private tod As Date

        ''' <summary>
        ''' The dates are copied at construction on the UI thread, so later changes to the date
        ''' picker do not affect a load already started.
        ''' </summary>
        Public Sub New(ByVal frm As Credit, ByVal fromdate As Date, ByVal todate As Date)
            fromd = fromdate
            tod = todate
            Me.frm = frm
        End Sub

        Public Sub Run()

            Dim MyHistoryList As List(Of CallHistoryItem) = APIMethods.GetCallHistory(fromd, tod, -1, 100)


            ' The list is stored in SimpleContactStore on the worker thread before the UI is asked
            ' to display it.
            If Not MyHistoryList Is Nothing Then
                'save in memory:
                SimpleContactStore.Load(MyHistoryList)
                'Display: 
                frm.Invoke(frm.OnHistoryDone, MyHistoryList)

            Else
                frm.Invoke(frm.OnError)
            End If
        End Sub
    End Class


    Private buffer As Bitmap
    ''' <summary>
    ''' True when the form is small enough for the half-size layout; it also selects the smaller
    ''' logo in OnPaintBackground.
    ''' </summary>
    Private h As Boolean
    Private buttonRowHeight As Integer = 100
    ''' <summary>
    ''' Names the view the user last asked for. Each done handler compares against it and drops
    ''' results for a view that is no longer shown. It starts as bal to match the balance load
    ''' started in Credit_Load.
    ''' </summary>
    Private LastRequest As RequestTypes = RequestTypes.bal
    ''' <summary>
    ''' Strings come from the PelraRex.Strings resources in the assembly that contains About.
    ''' </summary>
    Private lang As Resources.ResourceManager = New Resources.ResourceManager("PelraRex.Strings", GetType(About).Assembly)

    Public Delegate Sub Done(ByVal MyInfo As BalanceInfo)
    Public Delegate Sub IsError()
    Public Delegate Sub HistoryDone(ByVal tu As List(Of CallHistoryItem))
    Public Delegate Sub TopUpDone(ByVal tu As List(Of TopupItem))
    ''' <summary>
    ''' These delegate fields are public so the nested worker classes can pass them to
    ''' Control.Invoke.
    ''' </summary>
    Public OnError As New IsError(AddressOf ErrorHandler)
    Public OnDone As New Done(AddressOf DoneHandler)
    Public OnHistoryDone As New HistoryDone(AddressOf HistoryDoneHandler)
    Public OnTopUpDone As New TopUpDone(AddressOf TopUpDoneHandler)

    Private Enum RequestTypes
        bal = 0
        his = 1
        top = 2
    End Enum


    Private Sub Credit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' For example, a 240×320 form has a smaller side of 240 and gets the half-size layout,
        ' while 480×640 keeps the full size.
        If Math.Min(Me.Width, Me.Height) <= 240 Then
            h = True
            NavBar1.Halfsize = True
            btnAbout.Halfsize = True
            btnBalance.Halfsize = True
            btnHistory.Halfsize = True
            btnTopups.Halfsize = True
            dat.Halfsize = True
            buttonRowHeight = 50
        End If

        NavBar1.Text = lang.GetString("balance")

        NavBar1.BackButtonText = lang.GetString("logout")
        Dim MyLoadThread As Threading.Thread = New Threading.Thread(New ThreadStart(AddressOf (New LoadBalanceThread(Me)).Run))
        MyLoadThread.Start()
    End Sub

    Private Sub ErrorHandler()
        MsgBox(lang.GetString("error1"))
        ' Abort is also the result set on logout, so the caller sees a failed load and a logout
        ' the same way.
        DialogResult = Windows.Forms.DialogResult.Abort
        Me.Close()
    End Sub

    Private Sub DoneHandler(ByVal MyInfo As BalanceInfo)
        If LastRequest <> RequestTypes.bal Then Exit Sub
        'Update UI:
        pnlInfo.Visible = True
        ' Two decimals are always shown; 5.5 gives "€ 5.50".
        lblEuros.Text = "€ " & MyInfo.Euros.ToString("0.00")

        If Not MyInfo.IsValid Then
            pnlExpired.Visible = True
        Else
            pnlExpired.Visible = False
            lblSMS.Text = MyInfo.AantSms
            ' Bytes are shown as MB; 5242880 bytes gives "5.00 MB".
            lblData.Text = (MyInfo.DataBytes / (1024 ^ 2)).ToString("0.00") & " MB"
            lblDate.Text = MyInfo.ValidityDate.ToString("dd/MM/yyy")
            'zet de balken op de prog bars
            pbData.SetValue(MyInfo.DataBytes / (1024 ^ 3))
            ' 250 messages give 0.25.
            pbSMS.SetValue(MyInfo.AantSms / 1000)
            ' The value is the number of whole days left divided by 31: 15 days gives about 0.48,
            ' and a date already past gives a negative value.
            pbValid.SetValue((MyInfo.ValidityDate - Date.Now).Days / 31)
        End If

        ' The animation is hidden only when a result is accepted; a result discarded by the check
        ' above leaves it running for the current request.
        LoadingAnimation1.StopAnim()
        LoadingAnimation1.Visible = False

    End Sub

    Private Sub HistoryDoneHandler(ByVal tu As List(Of CallHistoryItem))

        ' A history result that arrives after the user has left the history view is discarded; one
        ' that arrives in it replaces the list, so two loads in a row do not show both.
        If LastRequest <> RequestTypes.his Then Exit Sub
        lst.Clear()

        For Each MyItem As CallHistoryItem In tu
            lst.AddItem(New CallHistoryListItem(MyItem))
        Next

        LoadingAnimation1.StopAnim()
        LoadingAnimation1.Visible = False

    End Sub

    Private Sub TopUpDoneHandler(ByVal tu As List(Of TopupItem))

        ' A top-up result that arrives after the user has left the top-up view is discarded; one
        ' that arrives in it replaces the list.
        If LastRequest <> RequestTypes.top Then Exit Sub
        lst.Clear()

        For Each MyItem As TopupItem In tu
            lst.AddItem(New TopUpListItem(MyItem))

        Next

        LoadingAnimation1.StopAnim()
        LoadingAnimation1.Visible = False


    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The background is composed in an off-screen bitmap and copied to the screen with a
        ' single draw; a new bitmap sized to the current form is made on every paint.
        buffer = New Bitmap(Me.Width, Me.Height)
        Dim bG As Graphics = Graphics.FromImage(buffer)
        Dim img As Image = My.Resources.Resources.logo
        If h Then img = My.Resources.Resources.logo_h
        Dim MyB As New SolidBrush(Color.FromArgb(236, 236, 236))
        bG.FillRectangle(MyB, 0, 0, Me.Width, Me.Height)
        MyB.Dispose()

        ' The logo is centred horizontally and placed at 90% of the vertical free space left after
        ' reserving the height of the button row. For example, width 480 with a 200-pixel logo gives
        ' x = 140. Height 640, a 100-pixel logo and buttonRowHeight = 100 give y = 396.
        bG.DrawImage(img, CInt((Me.Width - img.Width) / 2), CInt(0.9 * (Me.Height - img.Height - buttonRowHeight)))
        img.Dispose()

        bG.Dispose()

        e.Graphics.DrawImage(buffer, 0, 0)
        buffer.Dispose()
    End Sub


    Private Sub btnBalance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBalance.Click
        dat.Visible = False
        lst.Visible = False
        LoadingAnimation1.Visible = True
        LoadingAnimation1.ResumeAnim()
        NavBar1.Text = lang.GetString("balance")
        ' This is set before the thread starts, so the balance result is accepted and any history
        ' or top-up result still in flight is dropped.
        LastRequest = RequestTypes.bal

        Dim MyLoadThread As Threading.Thread = New Threading.Thread(New ThreadStart(AddressOf (New LoadBalanceThread(Me)).Run))
        MyLoadThread.Start()

    End Sub

    ''' <summary>
    ''' No load starts here. The call history is fetched only after the user confirms a date range
    ''' in dat, which raises dat.Done.
    ''' </summary>
    Private Sub btnHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHistory.Click
        dat.Visible = True
        dat.BringToFront()
        NavBar1.Text = lang.GetString("callhistory")
        lst.Visible = True
        lst.Clear()

        LastRequest = RequestTypes.his

    End Sub

    ''' <summary>
    ''' Fires when the date picker is confirmed. It hides the picker and shows the loading animation
    ''' while the history loads.
    ''' </summary>
    Private Sub dat_Done() Handles dat.Done

        dat.Visible = False
        LoadingAnimation1.Visible = True
        LoadingAnimation1.BringToFront()
        LoadingAnimation1.ResumeAnim()

        ' dat.From and dat.Until are read here on the UI thread and handed to the worker.
        Dim MyLoadThread As Threading.Thread = New Threading.Thread(New ThreadStart(AddressOf (New LoadCallHistoryThread(Me, dat.From, dat.Until)).Run))
        MyLoadThread.Start()

    End Sub

    Private Sub btnTopups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTopups.Click
        dat.Visible = False
        NavBar1.Text = lang.GetString("topuphistory")
        lst.Visible = True
        ' The old list is cleared immediately, so the previous view's items do not show while the
        ' top-ups load.
        lst.Clear()
        LastRequest = RequestTypes.top

        LoadingAnimation1.Visible = True
        LoadingAnimation1.BringToFront()
        LoadingAnimation1.ResumeAnim()

        Dim MyLoadThread As Threading.Thread = New Threading.Thread(New ThreadStart(AddressOf (New LoadTopUpThread(Me)).Run))
        MyLoadThread.Start()

    End Sub

    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        Dim MyAbout As New About
        MyAbout.ShowDialog()
    End Sub

    Private Sub NavBar1_Back() Handles NavBar1.Back
        ' Only a Yes answer logs out. The stored credentials are deleted and the form closes with
        ' Abort; any other answer leaves everything unchanged.
        If MsgBox(lang.GetString("error2"), MsgBoxStyle.YesNo, lang.GetString("error2title")) = MsgBoxResult.Yes Then
            MyCredentials.DeleteCredentials()
            DialogResult = Windows.Forms.DialogResult.Abort
            Me.Close()

        End If
    End Sub
End Class
