''' <summary>
''' Drives the single, bulk, birthday and pending-resend paths of the form and checks the SendSMS
''' and SendDetail rows they leave behind. Each send uses a Unique message text, so the Sent query
''' picks out only that send's rows even though every test shares one database. Numbers come back
''' sorted, which lets the assertions compare fixed arrays.
''' </summary>
<Collection("Program")>
Public Class SendTests

    Private Const Sent As String = "select MobileNo, Msgdet, senddate, Credit, DelStatus from SendSMS where userid = 'ElmeVex Demo' and Msgdet = @p0 order by MobileNo"

    <Fact>
    Public Sub SendSmsGoesThroughTheGatewayScheduleSendsTheTimeAndLongMsgQueues()
        Dim form As frmElmeVex = Open()
        form.txtMobileNo.Text = "9111111111"
        ' A six-character suffix after "Hello " gives 12 characters, plus 160 dots makes 172, so
        ' the send is charged 2 credits.
        Dim text As String = Unique("Hello") & New String("."c, 160)
        form.txtMessage.Text = text
        Click(form.BtnSend)
        ' The label shows the gateway's reply, which must be True.
        Assert.Equal("True", form.lblMessage.Text)
        Dim rows As DataTable = Query(Sent, text)
        Assert.Equal({"9111111111"}, Numbers(rows))
        Assert.Equal({2, 0}, {CInt(rows.Rows(0)("Credit")), CInt(rows.Rows(0)("DelStatus"))})

        form.chkSchedule.Checked = True
        form.dtpSchDate.Value = #1/2/2027 3:30:00 PM#
        ' The schedule picker is formatted as year-month-day with a 24-hour time.
        Assert.Equal("2027-01-02 15:30:00", form.dtpSchDate.Text)
        ' Ampersand, hash, plus and an accented letter all carry meaning in request text, and the
        ' stored message must still match exactly.
        text = Unique("Tea & coffee #1 + café at")
        form.txtMessage.Text = text
        Click(form.BtnSend)
        ' A scheduled send is stored with the scheduled moment as its senddate, not the time of
        ' sending.
        Assert.Equal(#1/2/2027 3:30:00 PM#, Query(Sent, text).Rows(0)("senddate"))

        form.chkSchedule.Checked = False
        form.chkLongMessage.Checked = True
        text = Unique("Long")
        form.txtMessage.Text = text
        Click(form.BtnSend)
        ' A long message is queued in SendDetail instead of being written to SendSMS.
        Assert.Empty(Query(Sent, text).Rows)
        Assert.Equal({"9111111111"}, Numbers(Query("select MobileNo from SendDetail where userid = 'ElmeVex Demo' and MsgDet = @p0", text)))
    End Sub

    <Fact>
    Public Sub BulkSendsTheCheckedGroupNumbersAndTheTypedOnes()
        Dim group As String = NewGroup({"A", "9222222201"}, {"B", "9222222202"}, {"C", "9222222203"}, {"D", "9222222204"}, {"E", "9222222205"}, {"F", "9222222206"})
        Dim form As frmElmeVex = Open()
        form.TCSMS.SelectedTab = form.TPBulkSMS
        form.cboGroupName.Text = group
        ' The group's numbers load into the checked list when the group box loses focus.
        Raise(form.cboGroupName, "OnLostFocus", EventArgs.Empty)
        form.ChkAllMobileNo.Checked = True
        ' Index 5 is contact F, so five group numbers stay checked.
        form.ChkLstMobileNo.SetItemChecked(5, False)
        form.txtBulkMobileNo.Text = "9222222207"
        ' Enter adds the typed number as a sixth recipient.
        Raise(form.txtBulkMobileNo, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Dim text As String = Unique("Offer")
        form.txtGroupMsg.Text = text
        Click(form.BtnBulkSMS)
        Dim reached() As String = Numbers(Query(Sent, text))
        Assert.Equal(6, reached.Length)
        Assert.Contains("9222222207", reached)
        Assert.Equal(5, reached.Count(Function(number) number.StartsWith("922222220") And number <> "9222222207"))
    End Sub

    <Fact>
    Public Sub BirthdaySendGivesEachListedContactItsOwnGreeting()
        ' Two birthdays share the same day and month in different years, and the third falls one
        ' day later.
        NewGroup({"Jaya", "9333333301", #3/29/1991#}, {"Kala", "9333333302", #3/29/1988#}, {"Leela", "9333333303", #3/30/1988#})
        Dim form As frmElmeVex = Open()
        form.TCSMS.SelectedTab = form.TPAddContact
        ' The view matches on day and month only, so the year here differs from every birth year.
        form.DtpDob.Value = #3/29/2026#
        Click(form.BtnBirthDayview)
        Click(form.BtndobSms)
        Assert.Equal({"9333333301"}, Numbers(Query(Sent, "ElmeVex Demo Mr./Mrs. Jaya Wish you a Many More Happy Return of the Day")))
        Assert.Equal({"9333333302"}, Numbers(Query(Sent, "ElmeVex Demo Mr./Mrs. Kala Wish you a Many More Happy Return of the Day")))
        Assert.Empty(Query(Sent, "ElmeVex Demo Mr./Mrs. Leela Wish you a Many More Happy Return of the Day").Rows)
    End Sub

    <Fact>
    Public Sub PendingReSendSendsTheDueTenDigitNumbersAndDeletesOnlyThose()
        Dim form As frmElmeVex = Open()
        Dim text As String = Unique("Queued")
        Const Queue As String = "insert into SendDetail(userid, MobileNo, MsgDet, SMSDate, SMSTime) values ('ElmeVex Demo', @p0, @p1, @p2, @p3)"
        ' Due yesterday at 01:00 and ten digits long, so it is sent and removed from the queue.
        Execute(Queue, "9444444401", text, Date.Today.AddDays(-1), "01:00")
        ' This number has twelve digits, so it is neither sent nor deleted, although it is due.
        Execute(Queue, "944444440299", text, Date.Today.AddDays(-1), "01:00")
        ' A 23:59 time on a past date is still due.
        Execute(Queue, "9444444404", text, Date.Today.AddDays(-1), "23:59")
        ' Dated tomorrow, so it stays in the queue.
        Execute(Queue, "9444444403", text, Date.Today.AddDays(1), "01:00")
        form.TCSMS.SelectedTab = form.TpReport
        Click(form.BtnPendingResend)
        Assert.Equal({"9444444401", "9444444404"}, Numbers(Query(Sent, text)))
        Assert.Equal({"944444440299", "9444444403"}, Numbers(Query("select MobileNo from SendDetail where MsgDet = @p0 order by MobileNo", text)))
    End Sub

End Class
