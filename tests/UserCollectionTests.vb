' The jobs of the user collection page, through HTTP as the browser sends them, against the running
' site and its database (run.sh test loads it fresh).
Public Class UserCollectionTests
    Private Const Page As String = "/Collection/UserCollection.aspx"
    ''' <summary>
    ''' The invariant culture keeps the day/month order and separators fixed whatever the machine's
    ''' culture.
    ''' </summary>
    Private Shared ReadOnly Today As String = Date.Today.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
    ''' <summary>
    ''' This is the page's date text for today at midnight, since 12-hour time shows midnight as 12
    ''' AM.
    ''' </summary>
    Private Shared ReadOnly Midnight As String = Today & " 12:00:00 AM"

    ' Fills the entry row and presses its tick; a value of Nothing is not sent.
    Private Shared Function AddRow(ByVal b As Browser, ByVal day As String, ByVal userCode As String, ByVal userName As String, ByVal amount As String, Optional ByVal remarks As String = "") As String
        ' This finds the entry row's control name prefix, such as "rptCollection$ctl01$", from the
        ' first txtTo on the page.
        Dim footer As String = Regex.Match(b.Html, "name=""(rptCollection\$ctl\d+\$)txtTo""").Groups(1).Value
        ' The user fields imitate what picking a name sets. The .x and .y pair is how a browser
        ' posts a click on an image button.
        Return b.Post(footer & "txtTo", day, footer & "txtUserName", userName, footer & "hidUserName", userName, footer & "hdnUserCode", userCode,
                      footer & "txtAmount", amount, footer & "txtRemarks", remarks, footer & "btnAdd.x", "1", footer & "btnAdd.y", "1")
    End Function

    ' Saves a new entry of one row and returns its serial number.
    Private Shared Function SaveEntry(ByVal b As Browser, ByVal userCode As String, ByVal userName As String, ByVal amount As String) As String
        b.Open(Page)
        AddRow(b, Midnight, userCode, userName, amount)
        ' Posting btSave with its caption is the click on the save button.
        b.Post("btSave", "Save [Alt+S]")
        ' After saving, the page leaves the new serial number in hdnPrintSlno.
        Return b.Value("hdnPrintSlno")
    End Function

    Private Shared Function Scalar(ByVal sql As String) As Object
        ' Connects to the database directly, apart from the site, to seed rows and to check what
        ' was stored.
        Using con As New Npgsql.NpgsqlConnection("Host=127.0.0.1;Database=cas;Username=cas;Password=cas"), cmd As New Npgsql.NpgsqlCommand(sql, con)
            con.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub OpeningThePageSignsInFirstThenShowsANewEntry()
        Dim b As New Browser
        ' Without a session the page redirects to the sign-in, carrying the page address in
        ' ReturnUrl.
        b.Open(Page)
        Assert.Contains("/SignIn.aspx?ReturnUrl=", b.Url)
        ' The sign-in form's own field is posted together with the hidden ReturnUrl, which leads
        ' back to the page.
        b.Post("UserCode", "CASHIER")
        Assert.EndsWith(Page, b.Url)
        Assert.Equal("City General Hospital", b.Value("txtHospital"))
        Assert.Equal("Anita Cashier", b.Value("txtReqUSer"))
        ' hdnDecimal carries the hospital's decimal places, which the loaded database holds as 2.
        Assert.Equal("2", b.Value("hdnDecimal"))
        Assert.Matches("^\d+$", b.Value("txtDocNO"))
        Assert.Matches("^\d\d/\d\d/\d{4} \d\d:\d\d:\d\d [AP]M$", b.Value("txtDate"))
    End Sub

    <Fact>
    Public Sub AddingARowListsItAndHidesTheEntryRow()
        Dim b As Browser = Browser.SignedIn("CASHIER")
        b.Open(Page)
        ' GetUsers answers JSON pairs of code and name, and the prefix "ra" matches Ravi Counter.
        Assert.Contains("""CLERK1"":""Ravi Counter""", b.PageMethod("GetUsers", "{""name"":""ra""}"))
        AddRow(b, Midnight, "CLERK1", "Ravi Counter", "250", "morning")
        Assert.Equal("250.00", b.Value("hdnAmount"))
        Assert.Equal(Midnight, b.Value("hdnDate"))
        ' Once a row is listed, the page hides the entry row's buttons through a startup script.
        Assert.Contains("$('.btnHide').hide();", b.Html)
    End Sub

    <Fact>
    Public Sub AddRowRefusesNoDateNoUserAFutureDateAndNoAmount()
        Dim b As Browser = Browser.SignedIn("CASHIER")
        b.Open(Page)
        ' Each refused AddRow posts on the same page, so the next check starts from the previous
        ' answer.
        AddRow(b, "", "CLERK1", "Ravi Counter", "10")
        Assert.Contains("ShowError('Warning','Enter Date');", b.Html)
        AddRow(b, Midnight, "", "", "10")
        Assert.Contains("ShowError('Warning','Select any user');", b.Html)
        ' This is tomorrow at midnight in the page's format.
        AddRow(b, Date.Today.AddDays(1).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture) & " 12:00:00 AM", "CLERK1", "Ravi Counter", "10")
        Assert.Contains("ShowError('Warning','Cannot enter Future date ');", b.Html)
        AddRow(b, Midnight, "CLERK1", "Ravi Counter", "0")
        Assert.Contains("ShowError('Warning','Amount Should be greater than Zero');", b.Html)
        ' None of the four attempts listed a row.
        Assert.DoesNotContain("hdnAmount", b.Html)
    End Sub

    <Fact>
    Public Sub TheDailyCheckFindsTheUsersEntryOfThatDay()
        Dim b As Browser = Browser.SignedIn("CASHIER")
        ' The saved entry of CLERK2 for today is what the daily check then finds.
        SaveEntry(b, "CLERK2", "Meena Counter", "75")
        ' DailyCheck=Y turns on the check that allows one entry per user per day.
        b.Open(Page & "?DailyCheck=Y")
        AddRow(b, Midnight, "CLERK2", "Meena Counter", "80")
        Assert.Contains("ShowError('Warning','Already entered...');", b.Html)
        Assert.DoesNotContain("hdnAmount", b.Html)
    End Sub

    <Fact>
    Public Sub EditPutsTheRowBackInTheEntryRow()
        Dim b As Browser = Browser.SignedIn("CASHIER")
        b.Open(Page)
        AddRow(b, Midnight, "CLERK1", "Ravi Counter", "300", "till one")
        ' ctl01 is the first listed row. Its edit image button moves its values back into the
        ' entry row, which then has the ctl02 prefix, as the hdnUserCode id shows.
        b.Post("rptCollection$ctl01$DietListingimgEdit.x", "1", "rptCollection$ctl01$DietListingimgEdit.y", "1")
        Assert.Equal(Midnight, b.Value("txtTo"))
        Assert.Equal("Ravi Counter", b.Value("txtUserName"))
        Assert.Equal("CLERK1", b.Value("ctl02_hdnUserCode"))
        Assert.Equal("300.00", b.Value("txtAmount"))
        ' The remarks are in a textarea, so they are checked in the markup rather than through
        ' Value.
        Assert.Contains(">till one</textarea>", b.Html)
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheEntryRowAndTheClearButtonStartsANewEntry()
        Dim b As Browser = Browser.SignedIn("CASHIER")
        b.Open(Page)
        ' With no listed row the entry row is ctl01, and its clear button empties what was typed.
        b.Post("rptCollection$ctl01$txtTo", Midnight, "rptCollection$ctl01$txtAmount", "5", "rptCollection$ctl01$btnClear.x", "1", "rptCollection$ctl01$btnClear.y", "1")
        Assert.Equal("", b.Value("txtTo"))
        Assert.Equal("", b.Value("txtAmount"))
        AddRow(b, Midnight, "CLERK1", "Ravi Counter", "5")
        ' Setting __EVENTTARGET posts as a script postback from the btnClear control. That control
        ' is not the entry row's clear button, and it resets the whole entry.
        b.Post("__EVENTTARGET", "btnClear")
        Assert.DoesNotContain("hdnAmount", b.Html)
        Assert.Contains("$('.btnHide').show();", b.Html)
    End Sub

    <Fact>
    Public Sub SaveStoresTheRowsAndAdvancesTheDocumentNumber()
        Dim b As Browser = Browser.SignedIn("CASHIER")
        b.Open(Page)
        ' Saving with no row listed is refused with a warning.
        b.Post("btSave", "Save [Alt+S]")
        Assert.Contains("ShowError('Warning','Please add user details..');", b.Html)
        Dim docNo As Integer = CInt(b.Value("txtDocNO"))
        AddRow(b, Midnight, "CLERK1", "Ravi Counter", "410")
        b.Post("btSave", "Save [Alt+S]")
        Assert.Contains("ShowError('Info','Data Saved Successfully..');", b.Html)
        Assert.Contains("UserMsgBox('Do you want to print ?','Print Confirmation')", b.Html)
        ' A successful save moves the page to a new entry with the next document number.
        Assert.Equal(docNo + 1, CInt(b.Value("txtDocNO")))
        Dim slno As String = b.Value("hdnPrintSlno")
        AddRow(b, Midnight, "CLERK2", "Meena Counter", "20")
        b.Post("btSave", "Save [Alt+S]")
        ' The next save is expected to get the next serial, so no other insert may happen between
        ' the two saves.
        Assert.Equal((CInt(slno) + 1).ToString(), b.Value("hdnPrintSlno"))
        ' Opening by serial loads the saved entry with its document number and its amount in two
        ' decimals.
        b.Open(Page & "?Slno=" & slno)
        Assert.Equal("410.00", b.Value("hdnAmount"))
        Assert.Equal(docNo.ToString(), b.Value("txtDocNO"))
    End Sub

    <Fact>
    Public Sub ASavedEntryPrintsReadOnlyInReceiptMode()
        Dim b As Browser = Browser.SignedIn("CASHIER")
        Dim slno As String = SaveEntry(b, "CLERK1", "Ravi Counter", "120")
        ' Receipt mode shows the entry without the save and search buttons.
        b.Open(Page & "?mode=Receipt&Slno=" & slno)
        Assert.Equal("120.00", b.Value("hdnAmount"))
        Assert.DoesNotContain("id=""btSave""", b.Html)
        Assert.DoesNotContain("id=""btnView""", b.Html)
        Assert.Contains("$('.hide').hide();", b.Html)
    End Sub

    <Fact>
    Public Sub SearchListsTheCollectionsAndOpensOne()
        Dim b As Browser = Browser.SignedIn("CASHIER")
        Dim slno As String = SaveEntry(b, "CLERK1", "Ravi Counter", "130")
        b.Open(Page & "?DtlReq=T")
        ' Search redirects to the collection list, carrying DtlReq, and Send follows the redirect.
        b.Post("btnView", "Search [Alt+R]")
        Assert.EndsWith("/Collection/userCollectionView.aspx?DtlReq=T", b.Url)
        ' The list links each entry with an entity-encoded &, which is decoded before the link is
        ' opened.
        Dim link As String = Regex.Match(b.Html, "href=""(UserCollection\.aspx\?Slno=" & slno & "&amp;DtlReq=T)""").Groups(1).Value
        b.Open("/Collection/" & WebUtility.HtmlDecode(link))
        Assert.Equal("130.00", b.Value("hdnAmount"))
    End Sub

    <Fact>
    Public Sub AnOpenedEntryOffersSaveAndCancelByMenuRightsUnlessPosted()
        Dim b As Browser = Browser.SignedIn("CASHIER")
        Dim slno As String = SaveEntry(b, "CLERK1", "Ravi Counter", "140")
        b.Open(Page & "?Slno=" & slno)
        Assert.Equal("Anita Cashier", b.Value("txtReqUSer"))
        Assert.Contains("id=""btSave""", b.Html)
        Assert.Contains("id=""btnDelete""", b.Html)
        ' CLERK1 is expected to lack the rights for save and cancel, so the same entry opens
        ' without those buttons.
        Dim clerk As Browser = Browser.SignedIn("CLERK1")
        clerk.Open(Page & "?Slno=" & slno)
        Assert.Equal("140.00", clerk.Value("hdnAmount"))
        Assert.DoesNotContain("id=""btSave""", clerk.Html)
        Assert.DoesNotContain("id=""btnDelete""", clerk.Html)
        ' Entry 1 is expected to be posted in the loaded data, which blocks editing.
        b.Open(Page & "?Slno=1")
        Assert.Contains("ShowError('Warning','Posting already done.Cannot be editable....');", b.Html)
        Assert.DoesNotContain("id=""btSave""", b.Html)
    End Sub

    <Fact>
    Public Sub SavingAnOpenedEntryChangesItAndKeepsItsBeforeValue()
        Dim b As Browser = Browser.SignedIn("CASHIER")
        Dim slno As String = SaveEntry(b, "CLERK1", "Ravi Counter", "500")
        b.Open(Page & "?Slno=" & slno)
        ' Edit moves the row into the entry row before it is changed.
        b.Post("rptCollection$ctl01$DietListingimgEdit.x", "1", "rptCollection$ctl01$DietListingimgEdit.y", "1")
        ' Nothing for the day leaves txtTo out of the post. The remarks include & to check that
        ' the text is stored raw and shown encoded.
        AddRow(b, Nothing, "CLERK1", "Ravi Counter", "550", "recounted &notes")
        b.Post("btSave", "Save [Alt+S]")
        Assert.Contains("ShowError('Info','Data Saved Successfully..');", b.Html)
        Assert.Equal(550D, CDec(Scalar("SELECT col_amt FROM user_collection WHERE col_slno = " & slno)))
        Assert.Equal("recounted &notes", Scalar("SELECT col_remarks FROM user_collection WHERE col_slno = " & slno))
        ' col_before keeps the old date and amount in this text form.
        Assert.Equal("Date :" & Midnight & ": Amount : 500.00", Scalar("SELECT col_before FROM user_collection WHERE col_slno = " & slno))
        b.Open(Page & "?Slno=" & slno)
        Assert.Contains(">recounted &amp;notes</textarea>", b.Html)
    End Sub

    <Fact>
    Public Sub CancellingAnOpenedEntryMarksItCancelled()
        Dim b As Browser = Browser.SignedIn("CASHIER")
        Dim slno As String = SaveEntry(b, "CLERK1", "Ravi Counter", "160")
        b.Open(Page & "?Slno=" & slno)
        ' Posting btnCancel clicks the cancel button of an opened entry.
        b.Post("btnCancel", "Cancel")
        Assert.Contains("ShowError('Info','Cancellation Completed Successfully..');", b.Html)
        b.Open(Page & "?Slno=" & slno)
        ' A cancelled entry opens with a warning and cannot be saved again.
        Assert.Contains("ShowError('Warning','Cancelled Entry..');", b.Html)
        Assert.DoesNotContain("id=""btSave""", b.Html)
    End Sub

    <Fact>
    Public Sub PrintingAnOpenedEntryReturnsToANewEntry()
        Dim b As Browser = Browser.SignedIn("CASHIER")
        Dim slno As String = SaveEntry(b, "CLERK1", "Ravi Counter", "170")
        b.Open(Page & "?Slno=" & slno)
        Assert.Contains("id=""btnPrint""", b.Html)
        b.Post("btnPrint", "Print [Alt+P]")
        ' An empty hdnDUS_SLNO and no listed row mean the page is back to a new entry.
        Assert.Equal("", b.Value("hdnDUS_SLNO"))
        Assert.DoesNotContain("hdnAmount", b.Html)
        Assert.Contains("id=""btSave""", b.Html)
    End Sub

    <Fact>
    Public Sub DetailModeLocksTheEntryRowAndSumsTheDaysBillsPerType()
        Dim b As Browser = Browser.SignedIn("CASHIER")
        b.Open(Page & "?DtlReq=T")
        ' DtlReq=T turns on detail mode, shown in hdnDCDetailRequired, and disables typing a user
        ' name.
        Assert.Equal("true", b.Value("hdnDCDetailRequired"))
        Assert.Contains("$('#rptCollection_txtUserName').prop('disabled', true);", b.Html)
        Dim request As String = "{""ddate"":""" & Today & """,""uscode"":""CLERK1""}"
        ' Page methods answer JSON with the result under "d". 1500.00 is the total the loaded
        ' bills give CLERK1 for today.
        Assert.Equal("{""d"":""1500.00""}", b.PageMethod("GetCollectedAmount", request))
        Dim history As String = b.PageMethod("GetHistory", request)
        ' The pattern expects per-type rows, OP Bill with 2 bills and 1000.00 and then Pharmacy
        ' Bill, followed by a total of 3 bills and 1500.00. They must come in that order, with
        ' anything between, and (.|\n) spans line breaks.
        Assert.Matches("OP Bill(.|\n)*2(.|\n)*1000\.00(.|\n)*Pharmacy Bill(.|\n)*Total(.|\n)*3(.|\n)*1500\.00(.|\n)*250\.00", history)
        ' CLERK2 has no bills today in the loaded data.
        Assert.Contains("No History Found", b.PageMethod("GetHistory", "{""ddate"":""" & Today & """,""uscode"":""CLERK2""}"))
    End Sub

    <Fact>
    Public Sub TheCashCloseLoadsUntilItsCollectionIsSaved()
        ' This adds an unverified cash close of 40 for CLERK1 today. The test expects it to get
        ' serial 1, so the loaded data must hold no other cash close.
        Scalar("INSERT INTO cash_close (cmc_mhcode, cmc_uscode, cmc_date, cdn_cash) VALUES ('H1', 'CLERK1', current_date, 40)")
        Dim b As Browser = Browser.SignedIn("CASHIER")
        b.Open(Page & "?DtlReq=T")
        ' These fields post the date and user into the entry row and raise btnGetCashClose as a
        ' script postback.
        Dim loadCashClose() As String = {"rptCollection$ctl01$txtTo", Today, "rptCollection$ctl01$hdnUserCode", "CLERK1", "__EVENTTARGET", "btnGetCashClose"}
        b.Post(loadCashClose)
        ' The actual amount is the bills' total, and the loaded close's serial goes to hdnCmcSlno.
        Assert.Equal("1500.00", b.Value("hdnActAmt"))
        Assert.Equal("1", b.Value("hdnCmcSlno"))
        ' The oversized second amount is expected to make the save fail.
        b.Post("rptCollection$ctl01$txtItemAmount", "1490", "rptCollection$ctl02$txtItemAmount", "4000000000000", "btSave", "Save [Alt+S]")
        Assert.Contains("ShowError('Warning','Saving Failed..');", b.Html)
        ' The failed save left the close unverified.
        Assert.Equal("N", Scalar("SELECT cmc_verified FROM cash_close WHERE cmc_slno = 1"))
        b.Post("rptCollection$ctl01$txtItemAmount", "1490", "rptCollection$ctl01$txtItemRemarks", "short by 10", "rptCollection$ctl02$txtItemAmount", "40", "btSave", "Save [Alt+S]")
        Assert.Contains("ShowError('Info','Data Saved Successfully..');", b.Html)
        ' The successful save marks the close verified through UpdateVerification.
        Assert.Equal("Y", Scalar("SELECT cmc_verified FROM cash_close WHERE cmc_slno = 1"))
        b.Open(Page & "?DtlReq=T")
        b.Post(loadCashClose)
        ' A verified close is no longer loaded, as GetUserCashCloseDetails lists only unverified
        ' ones.
        Assert.Contains("ShowError('Warning','Cash close not found for the selected user.');", b.Html)
    End Sub

    <Fact>
    Public Sub ACaughtExceptionIsLoggedAndThePageStillAnswers()
        ' The path climbs from the test's output folder to the site's App_Data, where the site is
        ' expected to write its log.
        Dim log As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../site/App_Data/UserCollection.log")
        ' The size before the request lets the check read only what this test appended, and it is
        ' 0 if the file does not yet exist.
        Dim before As Long = If(File.Exists(log), New FileInfo(log).Length, 0)
        Dim b As Browser = Browser.SignedIn("CASHIER")
        ' No entry has this serial, which is expected to raise an error that the page catches.
        b.Open(Page & "?Slno=999999")
        Assert.Equal("City General Hospital", b.Value("txtHospital"))
        ' Substring skips any text that was logged before this test.
        Assert.Contains("Method : LoadPageInitData", File.ReadAllText(log).Substring(CInt(before)))
    End Sub
End Class
