''' <summary>
''' Drives the main form the way a user would, by setting control values, clicking buttons and
''' raising control events, then checks the messages, grids and lists it shows against rows read
''' back from the database with parameterized queries. Each test first gets its own group name from
''' a helper and filters every query by that name, so rows left by other tests do not change its
''' counts. The Program collection makes xUnit run these tests one after another with the rest of
''' that collection, never in parallel.
''' </summary>
<Collection("Program")>
Public Class ContactTests

    <Fact>
    Public Sub AddGroupSavesTheNameWithTheNextIdAndAsksForAMissingName()
        Dim form As frmElmeVex = Open()
        Dim name As String = Unique("Friends")
        ' The id is read before the save, because the saved row must carry the id the form showed
        ' beforehand.
        Dim id As String = form.txtGroupID.Text
        form.txtGroupName.Text = name
        Click(form.BtnGroupSave)
        Assert.Equal("Saved", form.lblMessage.Text)
        Dim saved As DataTable = Query("select Groupid, userid from GroupDetail where GroupName = @p0", name)
        Assert.Equal(id, saved.Rows(0)("Groupid").ToString())
        Assert.Equal("ElmeVex Demo", saved.Rows(0)("userid"))
        Assert.Contains(name, form.cboGroupName.Items.Cast(Of String)())
        ' With the name emptied, the same button gives the prompt instead of a save.
        form.txtGroupName.Text = ""
        Click(form.BtnGroupSave)
        Assert.Equal("Please Enter the GroupName", form.lblMessage.Text)
    End Sub

    <Fact>
    Public Sub AddContactSavesItAndARowPickedInTheViewIsSavedInItsPlace()
        Dim form As frmElmeVex = Open()
        Dim group As String = NewGroup()
        form.TCSMS.SelectedTab = form.TPAddContact
        Dim groupBox As ComboBox = Find(Of ComboBox)(form, "cboAddGroupName")
        Dim name As TextBox = Find(Of TextBox)(form, "txtContactName")
        form.ClearForm()
        groupBox.Text = group
        name.Text = "Arun"
        Find(Of TextBox)(form, "txtAreaName").Text = "Anna Nagar"
        Find(Of TextBox)(form, "txtContactNo1").Text = "9000000001"
        form.chkDOB.Checked = True
        form.DtpDob.Value = #5/4/1990#
        Click(form.BtnContactSave)
        Assert.Equal("Saved", form.lblMessage.Text)
        Const Saved As String = "select c.Contactid, c.ContactName, c.AreaName, c.ContactNo, c.chkDob, c.Dob, c.chkAnnv from ContactDetail c " &
                                "join GroupDetail g on g.Groupid = c.Groupid where g.GroupName = @p0"
        Dim rows As DataTable = Query(Saved, group)
        Assert.Equal(1, rows.Rows.Count)
        ' chkDob is "Y" because the birth-date box was checked, and chkAnnv is "N" because the
        ' anniversary box was left alone.
        Assert.Equal({"Arun", "Anna Nagar", "9000000001", "Y", "N"}, {rows.Rows(0)("ContactName"), rows.Rows(0)("AreaName"), rows.Rows(0)("ContactNo"), rows.Rows(0)("chkDob"), rows.Rows(0)("chkAnnv")})
        Assert.Equal(#5/4/1990#, rows.Rows(0)("Dob"))

        groupBox.Text = group
        Click(form.btnViewCon)
        Assert.Equal({"Arun"}, Column(form.dgConView, "contactname"))
        form.dgConView.CurrentCell = form.dgConView.Rows(0).Cells("contactname")
        ' Column 1 of row 0 is clicked, which must load that contact back into the entry fields,
        ' the date box included.
        Raise(form.dgConView, "OnCellClick", New DataGridViewCellEventArgs(1, 0))
        Assert.Equal("Arun", name.Text)
        Assert.Equal("9000000001", Find(Of TextBox)(form, "txtContactNo1").Text)
        Assert.True(form.chkDOB.Checked)
        Assert.Equal(#5/4/1990#, form.DtpDob.Value.Date)
        name.Text = "Arun Kumar"
        ' Saving after the row was picked must update that contact in place: the query below still
        ' finds one row, with the same Contactid and the new name.
        groupBox.Text = group
        Click(form.BtnContactSave)
        Dim edited As DataTable = Query(Saved, group)
        Assert.Equal(1, edited.Rows.Count)
        Assert.Equal(rows.Rows(0)("Contactid"), edited.Rows(0)("Contactid"))
        Assert.Equal("Arun Kumar", edited.Rows(0)("ContactName"))

        name.Text = ""
        Click(form.BtnContactSave)
        Assert.Equal("Please Enter the Contact Name", form.lblMessage.Text)
    End Sub

    <Fact>
    Public Sub ViewListsTheGroupsContactsAndDeleteRemovesThePickedOne()
        Dim form As frmElmeVex = Open()
        Dim group As String = NewGroup({"Bala", "9000000011"}, {"Chitra", "9000000012"})
        form.TCSMS.SelectedTab = form.TPAddContact
        Find(Of ComboBox)(form, "cboAddGroupName").Text = group
        Click(form.btnViewCon)
        Assert.Equal({"Bala", "Chitra"}, Column(form.dgConView, "contactname"))
        form.dgConView.CurrentCell = form.dgConView.Rows(0).Cells("contactname")
        ' Delete acts on the row of the current cell (Bala). The grid is refilled without it, and
        ' one row stays in the database.
        Click(form.btnDelete)
        Assert.Equal("Deleted", form.lblMessage.Text)
        Assert.Equal({"Chitra"}, Column(form.dgConView, "contactname"))
        Assert.Equal(1, Query("select c.ContactName from ContactDetail c join GroupDetail g on g.Groupid = c.Groupid where g.GroupName = @p0", group).Rows.Count)
    End Sub

    <Fact>
    Public Sub BirthdayAndAnniversaryViewsListTheContactsOfThePickedDayAndMonth()
        Dim form As frmElmeVex = Open()
        ' The third value is a birth date and the fourth an anniversary, with Nothing for none.
        ' Deepa and Fathima fall on 27 February, Ezhil one day later, and Ganesh on the same day
        ' of a different month.
        NewGroup({"Deepa", "9000000021", #2/27/1990#}, {"Ezhil", "9000000022", #2/28/1990#},
                 {"Fathima", "9000000023", Nothing, #2/27/2012#}, {"Ganesh", "9000000024", Nothing, #3/27/2012#})
        form.TCSMS.SelectedTab = form.TPAddContact
        form.DtpDob.Value = #2/27/2026#
        ' With 27/02/2026 picked, only Deepa is listed, although she was born in 1990, so only the
        ' day and month are compared. Ezhil, born a day later, is left out.
        Click(form.BtnBirthDayview)
        Assert.Equal({"Deepa"}, Column(form.dgConView, "contactname"))
        ' The grid shows the date day-first.
        Assert.Equal({"27/02/1990"}, Column(form.dgConView, "DateofBirth"))
        Raise(form.dgConView, "OnCellClick", New DataGridViewCellEventArgs(1, 0))
        ' Clicking a row of this view loads no contact name; it fills the SMS text with a template
        ' that keeps the [CONTACTNAME] placeholder.
        Assert.Equal("", Find(Of TextBox)(form, "txtContactName").Text)
        Assert.Equal("ElmeVex Demo Mr./Mrs. [CONTACTNAME] Wish you a Many More Happy Return of the Day", Find(Of TextBox)(form, "txtContactSMSDet").Text)
        form.DtpAnnv.Value = #2/27/2026#
        Click(form.BtnAnniView)
        ' Ganesh shares the day but not the month, so only Fathima matches.
        Assert.Equal({"Fathima"}, Column(form.dgConView, "contactname"))
        Assert.Equal("ElmeVex Demo Mr./Mrs. [CONTACTNAME] Wish you a Happy Anniversay", Find(Of TextBox)(form, "txtContactSMSDet").Text)
    End Sub

    <Fact>
    Public Sub LeavingTheGroupBoxListsItsNumbersAndClearEmptiesTheLists()
        Dim form As frmElmeVex = Open()
        Dim group As String = NewGroup({"Gita", "9000000031"}, {"Hari", "9000000032"})
        form.TCSMS.SelectedTab = form.TPBulkSMS
        form.cboGroupName.Text = group
        Raise(form.cboGroupName, "OnLostFocus", EventArgs.Empty)
        ' The list items are number~name. They are sorted before the compare because the order
        ' they come back in is not checked.
        Assert.Equal({"9000000031~Gita", "9000000032~Hari"}, Items(form.ChkLstMobileNo).OrderBy(Function(item) item).ToArray())
        form.ChkAllMobileNo.Checked = True
        Assert.Equal(2, form.ChkLstMobileNo.CheckedItems.Count)
        form.txtBulkMobileNo.Text = "9000000033"
        Raise(form.txtBulkMobileNo, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        form.txtBulkMobileNo.Text = "12345"
        ' The five-digit entry is not added, so only the first typed number ends up in the list.
        Raise(form.txtBulkMobileNo, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal({"9000000033"}, Items(form.lstMobileNo))
        Click(form.BtnClear)
        Assert.Empty(Items(form.ChkLstMobileNo))
        Assert.Empty(Items(form.lstMobileNo))

        ' The same checks are run on the reminder tab, whose clear button is Button2.
        form.TCSMS.SelectedTab = form.TabPage1
        form.cboremgroup.Text = group
        Raise(form.cboremgroup, "OnLostFocus", EventArgs.Empty)
        Assert.Equal({"9000000031~Gita", "9000000032~Hari"}, Items(form.chkremdgroup).OrderBy(Function(item) item).ToArray())
        form.txtremphone.Text = "9000000034"
        Raise(form.txtremphone, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Click(form.Button2)
        Assert.Empty(Items(form.chkremdgroup))
        Assert.Empty(Items(form.listremphone))
    End Sub

    <Fact>
    Public Sub RemindersWriteARowPerRepeatForCheckedAndTypedNumbersAndNeedAMessage()
        Dim form As frmElmeVex = Open()
        Dim group As String = NewGroup({"Indira", "9000000041"})
        form.TCSMS.SelectedTab = form.TabPage1
        form.cboremgroup.Text = group
        Raise(form.cboremgroup, "OnLostFocus", EventArgs.Empty)
        ' The group's only number is checked, so its reminders are written alongside those for the
        ' typed numbers.
        form.chkremdgroup.SetItemChecked(0, True)
        ' Types the number into the phone list, fills the form and saves; returns the boxes shown.
        Dim save = Function(number As String, message As String, [option] As String, repeat As String)
                       form.txtremphone.Text = number
                       Raise(form.txtremphone, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                       form.txtremmsg.Text = message
                       form.cboremoption.Text = [option]
                       form.cboremrepet.Text = repeat
                       Return Boxes(form.btnremsave)
                   End Function
        Const Saved As String = "select RemOption, BeforeDate from Reminder where MobileNo = @p0 order by BeforeDate"
        Dim options = Function(number As String) Query(Saved, number).Rows.Cast(Of DataRow)().Select(Function(row) row("RemOption").ToString())
        ' DAILY with repeat 3 gives three "D" rows for the checked number as well as for the typed
        ' one, and the last of the typed number's rows is dated three days from today.
        Assert.Equal({" Saved"}, save("9000000042", "Renew the policy", "DAILY", "3"))
        Assert.Equal({"D", "D", "D"}, options("9000000041"))
        Assert.Equal(Date.Today.AddDays(3), Query(Saved, "9000000042").Rows(2)("BeforeDate"))
        ' A successful save empties the typed-number list.
        Assert.Empty(Items(form.listremphone))

        ' The row counts differ from DAILY: QUARTELY with repeat 2 gives three rows, and HALFLY
        ' with repeat 1 gives two.
        Assert.Equal({" Saved"}, save("9000000043", "Service the car", "QUARTELY", "2"))
        Assert.Equal({"Q", "Q", "Q"}, options("9000000043"))
        Assert.Equal({" Saved"}, save("9000000044", "Pay the premium", "HALFLY", "1"))
        Assert.Equal({"H", "H"}, options("9000000044"))

        ' Under a day-first culture the dates still go in as the server reads them.
        form.dtprem.Value = #3/29/2026#
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            Assert.Equal({" Saved"}, save("9000000045", "Pay the rent", "MONTHLY", "1"))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        ' MONTHLY from 29 March gives 29 April. A date written day-first and read month-first
        ' would not come back as this value.
        Assert.Equal(Of Object)(#4/29/2026#, Query(Saved, "9000000045").Rows(0)("BeforeDate"))

        ' A missing repeat count stops the save, and the typed number stays in the list.
        Assert.Equal({"Select the Option and Repeat"}, save("9000000046", "Water the plants", "DAILY", ""))
        Assert.Equal({"9000000046"}, Items(form.listremphone))

        form.txtremmsg.Text = ""
        ' An empty message is refused before anything else is checked.
        Assert.Equal({"Enter Detail Here"}, Boxes(form.btnremsave))
    End Sub

End Class
