Imports System.IO
Imports PelraRex

''' <summary>
''' Shares the "program" collection with ApiTests, so the two classes never touch MyCredentials at
''' the same time.
''' </summary>
<Collection("program")>
Public Class ProgramTests

    <Fact>
    Public Sub Start_OpensTheLoginForm()
        ' Deleting any saved credentials first keeps a settings file left by another test from
        ' changing how the form starts.
        MyCredentials.DeleteCredentials()
        Using frm As New Login
            frm.Show()
            Assert.Equal("Log in", frm.navigation.Text)
            Assert.Equal("Exit", frm.navigation.BackButtonText)
            Assert.True(frm.txtPassword.IsPwd)
            Assert.False(frm.txtUserName.IsPwd)
            Assert.True(frm.CheckBox1.Checked)
            Assert.True(frm.btnOk.Visible)
            ' The menu must hold exactly these two items, in this order.
            Assert.Equal({"Exit", "About"}, frm.MainMenu1.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text))
        End Using
    End Sub

    <Fact>
    Public Sub RememberMe_SavesTheCredentialsEncryptedAndLoadsThemBack()
        MyCredentials.UserName = "anna"
        MyCredentials.Password = "s3cret"
        ' Save writes Constants.SETTINGSFILE. The user name appears there as a plain XML element,
        ' but the password never appears as plain text.
        MyCredentials.Save()
        Assert.True(MyCredentials.HasCredentials)
        Dim saved As String = File.ReadAllText(Constants.SETTINGSFILE)
        Assert.Contains("<username>anna</username>", saved)
        Assert.DoesNotContain("s3cret", saved)

        ' Blanking both values before loading proves that LoadCredentials reads them back from the
        ' file, not from memory.
        MyCredentials.UserName = ""
        MyCredentials.Password = ""
        MyCredentials.LoadCredentials()
        Assert.Equal("anna", MyCredentials.UserName)
        Assert.Equal("s3cret", MyCredentials.Password)
    End Sub

    <Fact>
    Public Sub LogOut_DeleteCredentialsLeavesNone()
        MyCredentials.UserName = "anna"
        MyCredentials.Password = "s3cret"
        MyCredentials.Save()
        ' DeleteCredentials removes the settings file itself, not just its contents.
        MyCredentials.DeleteCredentials()
        Assert.False(MyCredentials.HasCredentials)
        Assert.False(File.Exists(Constants.SETTINGSFILE))
    End Sub

    <Fact>
    Public Sub About_ShowsItsLinkAndBackClosesIt()
        Using frm As New About
            Assert.True(Ui.Modal(frm, Sub()
                                          Assert.Equal("About", frm.navi.Text)
                                          Assert.Equal("Back", frm.navi.BackButtonText)
                                          Assert.StartsWith("https://", frm.LinkLabel1.Text)
                                          ' Nothing in act calls Close, so this press and release
                                          ' on the bar must close the form themselves. Otherwise
                                          ' the ten-second timer closes it and Modal returns
                                          ' False.
                                          Ui.Down(frm.navi, 5, 5)
                                          Ui.Up(frm.navi, 5, 5)
                                      End Sub))
        End Using
    End Sub

    <Fact>
    Public Sub DrawnControls_PaintAndDisposeUnsizedAndSurviveCollapsing()
        ' Painting onto a bitmap's Graphics runs each control's OnPaint without showing a window.
        Using bmp As New Bitmap(300, 120), g = Graphics.FromImage(bmp)
            Using t As New NiceTextbox, a As New LoadingAnimation, nb As New NavBar(False, "Balance")
                Ui.PaintOn(t, g)
                Ui.PaintOn(a, g)
                Assert.Equal("Balance", nb.Text)
            End Using
        End Using
        ' Collapsed to nothing, as when a docked parent is minimized.
        Using t As New NiceTextbox, nb As New NavBar, bar As New ThinProgressBar With {.Size = New Size(100, 4)}
            ' Nothing is asserted here; the test passes as long as resizing to zero throws no
            ' exception.
            t.Width = 0
            nb.Height = 0
            bar.Width = 0
        End Using
    End Sub

    <Fact>
    Public Sub NumberComparator_MatchesLocalAndInternationalForms()
        Dim c As New NumberComparator
        ' A local number with its leading 0 matches the +32 form. 0032 counts the same as +32,
        ' "(0)" is ignored, and a missing leading 0 still matches.
        Assert.True(c.Equals("011123456", "+3211123456"))
        Assert.True(c.Equals("0032 11 123456", "+32 (0)11 123456"))
        Assert.True(c.Equals("11123456", "011 12 34 56"))
        ' Both international: the country codes must agree too.
        Assert.False(c.Equals("+3211123456", "+3111123456"))
        ' When only one side is international, no country code is compared, so +31 still matches a
        ' local 011 number.
        Assert.True(c.Equals("+3111123456", "011123456"))
        Assert.False(c.Equals("011123456", "011123457"))
    End Sub

    <Fact>
    Public Sub SimpleContactStore_PairsCallNumbersWithAddressBookNames()
        Dim book As String = Path.GetTempFileName()
        File.WriteAllText(book, "<contacts>" &
            "<contact FirstName='Anna' LastName='Peeters' MobileTelephoneNumber='0475 12 34 56' HomeTelephoneNumber='011 22 33 44' />" &
            "<contact FirstName='Bart' LastName='Maes' HomeTelephoneNumber='+32 (0)11 99 88 77' CarTelephoneNumber='0499 00 00 00' />" &
            "<contact FirstName='Web' LastName='Access' MobileTelephoneNumber='web.be' />" &
            "<contact FirstName='Nobody' LastName='Here' MobileTelephoneNumber='0400 00 00 00' />" &
            "</contacts>")
        Environment.SetEnvironmentVariable("POCKETOUTLOOK_CONTACTS", book)
        Try
            SimpleContactStore.Load(New List(Of CallHistoryItem) From {
                Call_("+32475123456"), Call_("+32475123456"), Call_("011998877"), Call_("0499000000"), Call_("web.be")})
            Dim found = SimpleContactStore.SimpleContacts
            Assert.Equal(2, found.Count)
            ' Anna's mobile matches before her home number is tried.
            Assert.Equal("0475 12 34 56", found(0).number)
            Assert.Equal("Anna Peeters", found(0).name)
            ' Bart is listed once, under his home number, though his car number matches too.
            Assert.Equal("+32 (0)11 99 88 77", found(1).number)
            Assert.Equal("Bart Maes", found(1).name)
        Finally
            Environment.SetEnvironmentVariable("POCKETOUTLOOK_CONTACTS", Nothing)
            File.Delete(book)
        End Try
        ' With the variable cleared there is no address book, and Load leaves SimpleContacts
        ' empty. Load replaces the earlier result rather than adding to it.
        SimpleContactStore.Load(New List(Of CallHistoryItem) From {Call_("+32475123456")})
        Assert.Empty(SimpleContactStore.SimpleContacts)
    End Sub

    ''' <summary>
    ''' Builds a call from a dict element whose fields are all fixed except the to number.
    ''' </summary>
    Private Function Call_(ByVal number As String) As CallHistoryItem
        Return New CallHistoryItem(XElement.Parse("<dict><is_data>False</is_data><is_voice>True</is_voice><is_mms>False</is_mms>" &
            "<is_sms>False</is_sms><is_incoming>True</is_incoming><price>0.10</price><start_timestamp>2026-12-10T10:00:00</start_timestamp>" &
            "<end_timestamp>2026-12-10T10:01:00</end_timestamp><duration>60</duration><duration_connection>0</duration_connection>" &
            "<to>" & number & "</to></dict>"))
    End Function

    <Fact>
    Public Sub DatePicker_UntilCountsTheWholeDayAndTheOtherEndFollows()
        Using dat As New DatePicker
            Dim d As Date = Date.Today.AddDays(10)
            dat.cal.SetDate(d)
            Assert.Equal(d, dat.From)
            ' Until is the day after From, so the whole picked day lies inside the range.
            Assert.Equal(d.AddDays(1), dat.Until)
            Assert.Equal(d.ToString(Constants.DATEFORMAT), dat.txtUntil.Text)

            ' Once txtUntil has focus, picks set the end of the range.
            Ui.Raise(dat.txtUntil, "OnGotFocus", EventArgs.Empty)
            ' A pick before From moves From to that day and Until to the day after it.
            dat.cal.SetDate(d.AddDays(-3))
            Assert.Equal(d.AddDays(-3), dat.From)
            Assert.Equal(d.AddDays(-2), dat.Until)
            ' A pick after From keeps From and sets Until to the day after the pick.
            dat.cal.SetDate(d.AddDays(4))
            Assert.Equal(d.AddDays(-3), dat.From)
            Assert.Equal(d.AddDays(5), dat.Until)
        End Using
    End Sub

    <Fact>
    Public Sub Helpers_ConvertDateBothWaysAndDuration()
        Dim d As New Date(2026, 3, 5, 7, 8, 9)
        Assert.Equal("2026-03-05T07:08:09", PelraRex.Helpers.ConvertDate(d))
        Assert.Equal(d, PelraRex.Helpers.ConvertDate("2026-03-05T07:08:09"))
        ' An unparseable string gives Date.MinValue instead of throwing.
        Assert.Equal(Date.MinValue, PelraRex.Helpers.ConvertDate("yesterday"))
        ' 125 seconds is 2 minutes 5 seconds, with the seconds padded to two digits.
        Assert.Equal("2:05", PelraRex.Helpers.GetDurationString(125))
        Assert.Equal("0:00", PelraRex.Helpers.GetDurationString(0))
    End Sub
End Class
