Imports System.IO
Imports System.Reflection
Imports PelraRex

''' <summary>
''' Sharing the "program" collection with ProgramTests keeps xUnit from running the two classes at
''' the same time. Both classes write the shared MyCredentials values.
''' </summary>
<Collection("program")>
Public Class ApiTests

    ''' <summary>
    ''' Sets the credentials straight on MyCredentials, skipping the Login form, so every API call
    ''' and form that follows in the test uses this account.
    ''' </summary>
    Private Sub LogIn(ByVal user As String, ByVal password As String)
        MyCredentials.UserName = user
        MyCredentials.Password = password
    End Sub

    ''' <summary>
    ''' The rows are read from the list's non-public Items field by reflection. Renaming or retyping
    ''' that field breaks these tests at run time, not at compile time.
    ''' </summary>
    Private Function Rows(ByVal lst As ScrollUI.Controls.KineticListBox) As List(Of ScrollUI.Controls.ListItem)
        Return CType(GetType(ScrollUI.Controls.KineticListBox).GetField("Items", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(lst), List(Of ScrollUI.Controls.ListItem))
    End Function

    ''' <summary>
    ''' Pumps messages for up to ten seconds until the loading animation is hidden. True means the
    ''' load finished; False means it was still running when time ran out.
    ''' </summary>
    Private Function Loaded(ByVal frm As Credit) As Boolean
        Return Ui.Pump(Function() Not frm.LoadingAnimation1.Visible)
    End Function

    <Fact>
    Public Sub LogIn_CreditFormShowsTheBalanceAndTheBalanceButtonLoadsItAgain()
        LogIn("demo", "demo123")
        Using frm As New Credit
            Assert.True(Ui.Modal(frm, Sub()
                                          Assert.True(Loaded(frm))
                                          Assert.True(frm.pnlInfo.Visible)
                                          Assert.False(frm.pnlExpired.Visible)
                                          ' The expected texts are built with ToString, so the
                                          ' decimal separator follows the current culture, as the
                                          ' form's labels do.
                                          Assert.Equal("€ " & (12.35).ToString("0.00"), frm.lblEuros.Text)
                                          Assert.Equal("240", frm.lblSMS.Text)
                                          Assert.Equal((150.0).ToString("0.00") & " MB", frm.lblData.Text)
                                          ' The "yyy" pattern gives the year with at least three
                                          ' digits, here 2027. It must match the form's own format
                                          ' for the texts to be equal.
                                          Assert.Equal(New Date(2027, 3, 31).ToString("dd/MM/yyy"), frm.lblDate.Text)

                                          ' Blanking the label first proves that the text checked
                                          ' after the click comes from a fresh load, not from the
                                          ' first one.
                                          frm.lblEuros.Text = ""
                                          Ui.Raise(frm.btnBalance, "OnClick", EventArgs.Empty)
                                          ' The animation is already visible when the click
                                          ' handler returns, before the reload completes, so this
                                          ' check has to come before Loaded.
                                          Assert.True(frm.LoadingAnimation1.Visible)
                                          Assert.True(Loaded(frm))
                                          Assert.Equal("€ " & (12.35).ToString("0.00"), frm.lblEuros.Text)
                                          ' Closing inside the action ends ShowDialog, so Modal
                                          ' returns True. A form left open is closed by Modal's
                                          ' ten-second timer instead, and the outer assert fails.
                                          frm.Close()
                                      End Sub))
        End Using
    End Sub

    <Fact>
    Public Sub CallHistory_PickedRangeFillsTheListWithNamedRows()
        Dim book As String = Path.GetTempFileName()
        File.WriteAllText(book, "<contacts><contact FirstName='Anna' LastName='Peeters' MobileTelephoneNumber='0475 12 34 56' /></contacts>")
        ' Points the contact lookup at the temporary address book, so the caller's number can be
        ' shown with a name.
        Environment.SetEnvironmentVariable("POCKETOUTLOOK_CONTACTS", book)
        LogIn("demo", "demo123")
        Try
            Using frm As New Credit
                Assert.True(Ui.Modal(frm, Sub()
                                              Assert.True(Loaded(frm))
                                              Ui.Raise(frm.btnHistory, "OnClick", EventArgs.Empty)
                                              Assert.True(frm.dat.Visible)
                                              ' The first pick sets From to the 12th. Focusing
                                              ' txtUntil makes the next pick set the end, and
                                              ' Until becomes the day after the 14th.
                                              frm.dat.cal.SetDate(New Date(2026, 12, 12))
                                              Ui.Raise(frm.dat.txtUntil, "OnGotFocus", EventArgs.Empty)
                                              frm.dat.cal.SetDate(New Date(2026, 12, 14))
                                              Ui.Raise(frm.dat.btnOk, "OnClick", EventArgs.Empty)
                                              Assert.True(Loaded(frm))
                                              Assert.False(frm.dat.Visible)
                                              ' The 14th to the 12th, the whole last day included: names from the address
                                              ' book, else voicemail or the number itself.
                                              Dim names = Rows(frm.lst).Select(Function(r) CStr(r.GetType().GetField("fot", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(r))).ToList()
                                              ' Every call is its own row, so a number called
                                              ' twice appears twice.
                                              Assert.Equal({"02 123 45 67", "Anna Peeters", "voicemail", "+32486000111", "+3211223344", "web.be", "+32486000111"}, names)
                                              frm.Close()
                                          End Sub))
            End Using
        Finally
            ' Runs even when an assertion fails, so later tests see neither the variable nor the
            ' file.
            Environment.SetEnvironmentVariable("POCKETOUTLOOK_CONTACTS", Nothing)
            File.Delete(book)
        End Try
    End Sub

    <Fact>
    Public Sub TopUps_FillTheList()
        LogIn("demo", "demo123")
        Using frm As New Credit
            Assert.True(Ui.Modal(frm, Sub()
                                          Assert.True(Loaded(frm))
                                          Ui.Raise(frm.btnTopups, "OnClick", EventArgs.Empty)
                                          Assert.True(Loaded(frm))
                                          ' The demo account has three top-ups, the same three
                                          ' that TopUps_AreReadWithTheirFields reads field by
                                          ' field.
                                          Assert.Equal(3, Rows(frm.lst).Count)
                                          frm.Close()
                                      End Sub))
        End Using
    End Sub

    <Fact>
    Public Sub Balance_ValidAndExpired()
        LogIn("demo", "demo123")
        Dim bal = APIMethods.GetBalance()
        Assert.True(bal.IsValid)
        ' 157286400 bytes is 150 × 1024 × 1024, the "150.00 MB" the form shows in the first test.
        Assert.Equal(157286400L, bal.DataBytes)
        ' An expired account still gets a balance object, but it is marked invalid with zero
        ' euros. This differs from a wrong password, which gives Nothing.
        LogIn("expired", "expired123")
        bal = APIMethods.GetBalance()
        Assert.False(bal.IsValid)
        Assert.Equal(0.0F, bal.Euros)
    End Sub

    <Fact>
    Public Sub WrongPassword_GivesNothingEverywhere()
        LogIn("demo", "wrong")
        ' A failed login makes all three calls return Nothing rather than an empty result.
        Assert.Null(APIMethods.GetBalance())
        Assert.Null(APIMethods.GetCallHistory(Nothing, Nothing, -1, 100))
        Assert.Null(APIMethods.GetTopUpHistory(Date.MinValue, Date.MinValue, -1, -1))
    End Sub

    <Fact>
    Public Sub CallHistory_KeepsTheRangeAndThePageSize()
        LogIn("demo", "demo123")
        ' This one-day range returns the two calls made on the 13th, newest first.
        Dim day = APIMethods.GetCallHistory(New Date(2026, 12, 13), New Date(2026, 12, 14))
        Assert.Equal({New Date(2026, 12, 13, 22, 5, 0), New Date(2026, 12, 13, 14, 45, 0)}, day.Select(Function(c) c.StartTime))
        Assert.Equal(CallHistoryItem.Types.MMS, day(1).Type)
        Assert.True(day(1).Incoming)
        Assert.Equal(12, APIMethods.GetCallHistory().Count)
        ' The fourth argument caps the count: 5 returns five of the twelve calls the default call
        ' gives.
        Assert.Equal(5, APIMethods.GetCallHistory(Nothing, Nothing, -1, 5).Count)
    End Sub

    <Fact>
    Public Sub TopUps_AreReadWithTheirFields()
        LogIn("demo", "demo123")
        Dim topups = APIMethods.GetTopUpHistory()
        Assert.Equal(3, topups.Count)
        Assert.Equal("Failed", topups(2).Status)
        Assert.Equal("Voucher", topups(1).Method)
        ' The first top-up is the 15.00 one from 1 December at 10:12.
        Assert.Equal(15.0F, topups(0).Amount)
        Assert.Equal(New Date(2026, 12, 1, 10, 12, 0), topups(0).DateTime)
    End Sub
End Class
