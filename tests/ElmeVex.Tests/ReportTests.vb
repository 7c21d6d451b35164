''' <summary>
''' Checks the report tab against rows written straight into the SendSMS, SendDetail and SMSTRAN
''' tables, so every expected value can be traced to the test's own inserts. The detail, count and
''' day-wise views all read the same three SendSMS records. The pending test keeps two queued rows
''' and checks that deleting a grid row also deletes it in the database. The balance test adds
''' received and issued credit rows and works out the sent credits itself. Other tests share the
''' database, so counts come from queries, not from fixed numbers.
''' </summary>
<Collection("Program")>
Public Class ReportTests

    ''' <summary>
    ''' Each record carries its own time of day, which the detail view splits into SendDate and
    ''' SendTime, and DelStatus 0, which the view shows as Sent.
    ''' </summary>
    Private Shared Sub Record(ByVal number As String, ByVal sent As Date, ByVal credit As Integer)
        Execute("insert into SendSMS(userid, MobileNo, Msgdet, senddate, Credit, DelStatus) values ('ElmeVex Demo', @p0, 'Report', @p1, @p2, 0)", number, sent, credit)
    End Sub

    <Fact>
    Public Sub DetailCountingAndDayWiseViewsShowTheSendsBetweenTheDates()
        Record("9555555501", #5/10/2031 9:15:00 AM#, 1)
        Record("9555555502", #5/11/2031 2:20:00 PM#, 2)
        ' This record falls after the To date, so the detail view leaves it out, but the day-wise
        ' view still lists it.
        Record("9555555503", #6/1/2031 8:00:00 AM#, 1)
        Dim form As frmElmeVex = Open()
        form.TCSMS.SelectedTab = form.TpReport
        form.DtpFromDate.Value = #5/10/2031#
        form.DtpToDate.Value = #5/11/2031#
        form.OptDetView.Checked = True
        Click(form.BtnView)
        Assert.Equal("Detail View", form.lblMessage.Text)
        ' Newest first: dates show as day/month/year, and a one-digit hour keeps a leading space.
        Assert.Equal({"9555555502", "9555555501"}, Column(form.DGView, "MobileNo"))
        Assert.Equal({"11/05/2031", "10/05/2031"}, Column(form.DGView, "SendDate"))
        Assert.Equal("SendDate", form.DGView.Columns("SendDate").HeaderText)
        Assert.Equal({" 2:20PM", " 9:15AM"}, Column(form.DGView, "SendTime"))
        Assert.Equal({"Sent", "Sent"}, Column(form.DGView, "DelStatus"))

        form.OptCountView.Checked = True
        Click(form.BtnView)
        ' 3 equals the credits of the two sends in the range, 1 + 2, not their row count of 2.
        Assert.Equal({"3"}, Column(form.DGView, "Total_SMS"))

        Click(form.BtnDayWiseDeli)
        Dim days() As String = Column(form.DGView, "SendDAte")
        Assert.Equal("SendDAte", form.DGView.Columns("SendDAte").HeaderText)
        ' These records lie in a later year than any other test writes, so in ascending day order
        ' they are the last three rows. Each day shows 1 even where the credit was 2, so SendSms
        ' counts rows.
        Assert.Equal({"10/05/2031", "11/05/2031", "01/06/2031"}, days.Skip(days.Length - 3).ToArray())
        Assert.Equal({"1", "1", "1"}, Column(form.DGView, "SendSms").Skip(days.Length - 3).ToArray())
    End Sub

    <Fact>
    Public Sub PendingViewsListAndCountTheQueueAndTheDeleteKeyRemovesARow()
        Const Queue As String = "insert into SendDetail(userid, MobileNo, MsgDet, SMSDate, SMSTime) values ('ElmeVex Demo', @p0, 'Pending', @p1, '01:00')"
        Execute(Queue, "9666666601", Date.Today.AddDays(-2))
        Execute(Queue, "9666666602", Date.Today.AddDays(-2))
        Dim form As frmElmeVex = Open()
        form.TCSMS.SelectedTab = form.TpReport
        form.OptPendingView.Checked = True
        ' Other tests may leave due rows in the queue, so the expected count is queried as every
        ' row dated before tomorrow.
        form.OptMobile.Checked = True
        Click(form.BtnView)
        Const Due As String = "select count(*) as N from SendDetail where userid = 'ElmeVex Demo' and SMSDate < @p0"
        Dim count As Integer = Column(form.DGView, "MobileNo").Length
        Assert.Equal(CInt(Query(Due, Date.Today.AddDays(1)).Rows(0)("N")), count)
        Assert.Equal("Pending View - Pending SMS - " & count, form.lblMessage.Text)
        ' Padding removes the difference between " 1:00AM" and "01:00AM", so only the AM/PM form
        ' of the 01:00 time is compared.
        Assert.Equal({"01:00AM"}, Column(form.DGView, "SendTime").Distinct().Select(Function(time) time.Trim().PadLeft(7, "0"c)).Take(1).ToArray())

        form.DGView.CurrentCell = form.DGView.Rows(0).Cells("MobileNo")
        ' The Delete key must remove the current row from the grid and from SendDetail, so both
        ' counts drop by one.
        Raise(form.DGView, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Assert.Equal(count - 1, Column(form.DGView, "MobileNo").Length)
        Assert.Equal(count - 1, CInt(Query(Due, Date.Today.AddDays(1)).Rows(0)("N")))

        form.OptInterNet.Checked = True
        Click(form.BtnView)
        ' The Internet option counts all of the user's queued rows, not only the due ones, and its
        ' label text uses "is".
        Assert.Equal("Pending View - Pending SMS is " & Query("select count(*) as N from SendDetail where userid = 'ElmeVex Demo'").Rows(0)("N").ToString(), form.lblMessage.Text)
    End Sub

    <Fact>
    Public Sub WapSmsDetailShowsTheCreditsReceivedLessIssuedLessUsed()
        Execute("insert into SMSTRAN(USERID, IssRec, Noofsms) values ('ElmeVex Demo', 'R', 500)")
        Execute("insert into SMSTRAN(USERID, IssRec, Noofsms) values ('ElmeVex Demo', 'I', 20)")
        Dim form As frmElmeVex = Open()
        Dim used As Integer = CInt(Query("select isnull(sum(Credit), 0) as Used from SendSMS where userid = 'ElmeVex Demo'").Rows(0)("Used"))
        form.TCSMS.SelectedTab = form.TpReport
        Click(form.BtnWapView)
        ' 500 received less 20 issued gives 480, and the credits already used are taken off that.
        Assert.Equal("Your Balance SMS is " & (480 - used), form.lblMessage.Text)
    End Sub

End Class
