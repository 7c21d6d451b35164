Imports System.IO

<Collection("Program")>
Public Class ExcelTests

    Private ReadOnly Book As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Book.xlsx")

    ''' <summary>
    ''' Numbers ordered by MobileNo, so assertions can list them in sorted order whatever order they
    ''' were sent in.
    ''' </summary>
    Private Shared Function SentTo(ByVal text As String) As String()
        Return Numbers(Query("select MobileNo from SendSMS where Msgdet = @p0 order by MobileNo", text))
    End Function

    <Fact>
    Public Sub ImportSheetsListsTheWorkbooksSheets()
        Dim form As frmElmeVex = Open()
        form.ImportSheets(Book)
        Assert.Equal({"Numbers", "Contacts"}, Items(form.chkLstExcelSheet))
    End Sub

    <Fact>
    Public Sub FromExcelListsColumnsAndNumbersSendsToTheCheckedOnesAndLoadsContent()
        Dim form As frmElmeVex = Open()
        form.TCSMS.SelectedTab = form.TPExcel
        ' Without accept, the open-file dialog is only closed, so no file is taken and the text
        ' box stays empty.
        Boxes(form.BtnBrowse)
        Assert.Equal("", form.txtExcelFile.Text)
        form.OpenFileDialog1.FileName = Book
        Boxes(form.BtnBrowse, accept:=True)
        Assert.Equal(Book, form.txtExcelFile.Text)
        Assert.Equal({"Numbers", "Contacts"}, Items(form.chkLstExcelSheet))
        form.chkLstExcelSheet.SetItemChecked(0, True)
        Click(form.BtnSheetNameLoad)
        Assert.Equal({"Mobile", "Name", "City"}, Items(form.ChkLstExcelCol))
        Assert.Equal({"Mobile", "Name", "City"}, Items(form.chkLstContentCol))

        form.ChkLstExcelCol.SetItemChecked(0, True)
        form.chkRemoveDup.Checked = False
        Click(form.BtnColLoad)
        ' With duplicate removal off, 9876543210 shows twice, once for each sheet row that holds
        ' it.
        Assert.Equal({"9876543210", "9876543211", "9876543210", "12345"}, Items(form.chkLstExcelMobile))
        form.chkRemoveDup.Checked = True
        Click(form.BtnColLoad)
        Assert.Equal({"9876543210", "9876543211", "12345"}, Items(form.chkLstExcelMobile))
        form.chkSelectAll.Checked = True
        Assert.Equal(3, form.chkLstExcelMobile.CheckedItems.Count)

        ' Unchecks "12345", so only the two ten-digit numbers should get SendSMS rows.
        form.chkLstExcelMobile.SetItemChecked(2, False)
        Dim text As String = Unique("From Excel")
        form.txtExcelMsg.Text = text
        Click(form.BtnExcelSend)
        Assert.Equal({"9876543210", "9876543211"}, SentTo(text))

        form.chkLstContentCol.SetItemChecked(1, True)
        Click(form.BtnContentLoad)
        Assert.Equal({"Ravi", "Mala", "Ravi", "Short", "Nila"}, Items(form.chkLstContentVal))
    End Sub

    <Fact>
    Public Sub AutoSendSendsEachRowsHeaderValueTextToItsTenDigitNumber()
        Dim form As frmElmeVex = Open()
        form.txtExcelFile.Text = Book
        form.ImportSheets(Book)
        Click(form.BtnAutoSend)
        ' Each text is the row's headers and values, each followed by a space; Ravi's text goes
        ' twice because two rows carry it with the same number.
        Assert.Equal({"9876543211"}, SentTo("Name Mala City Madurai "))
        Assert.Equal({"9876543210", "9876543210"}, SentTo("Name Ravi City Chennai "))
        ' The "Short" row has a number of fewer than ten digits, so auto-send skips it.
        Assert.Empty(SentTo("Name Short City Salem "))
    End Sub

    <Fact>
    Public Sub ImportExcelShowsTheHighlightedSheetAndSaveMakesGroupsAndContactsAfterAnyAllDataDelete()
        ' A group made beforehand shows whether saving keeps other groups (kept after the first
        ' save, gone once All Delete is checked).
        Dim old As String = NewGroup({"Old", "9000000099"})
        Dim form As frmElmeVex = Open()
        form.TCSMS.SelectedTab = form.TabPage2
        Boxes(form.btnbrws)
        Assert.Empty(Items(form.chkexecsheet))
        form.OpenFileDialog1.FileName = Book
        Boxes(form.btnbrws, accept:=True)
        Assert.Equal({"Numbers", "Contacts"}, Items(form.chkexecsheet))
        form.chkexecsheet.SelectedIndex = 1
        Click(form.btnload)
        Assert.Equal({"Arun", "Bala", "Chitra"}, Column(form.dgcontact, "contactname"))
        Const Contacts As String = "select g.GroupName, c.ContactName, c.ContactNo from ContactDetail c join GroupDetail g on g.Groupid = c.Groupid " &
                                   "where c.userid = 'ElmeVex Demo' and g.GroupName like 'Excel %' order by c.ContactName"
        Click(form.btnsave)
        Assert.Equal("Saved", form.lblMessage.Text)
        Dim saved As DataTable = Query(Contacts)
        Assert.Equal({"Excel Friends Arun 9000000001", "Excel Family Bala 9000000002", "Excel Friends Chitra 9000000003"},
                     saved.Rows.Cast(Of DataRow)().Select(Function(row) row(0).ToString() & " " & row(1).ToString() & " " & row(2).ToString()).ToArray())
        Assert.Equal(1, Query("select Groupid from GroupDetail where GroupName = @p0", old).Rows.Count)

        form.chkexecsheet.SelectedIndex = 1
        Click(form.btnload)
        form.chkAllDelete.Checked = True
        Click(form.btnsave)
        Assert.Empty(Query("select Groupid from GroupDetail where GroupName = @p0", old).Rows)
        ' After All Delete, the user is left with only the three Excel contacts in two groups.
        Assert.Equal(3, Query("select ContactName from ContactDetail where userid = 'ElmeVex Demo'").Rows.Count)
        Assert.Equal(2, Query("select GroupName from GroupDetail where userid = 'ElmeVex Demo'").Rows.Count)
    End Sub

End Class
